' Stand-in for OneNote 2013's quick-filing dialog: a small window that lists the store's pages or
' notebooks and reports the chosen one's ID to the callback when it closes.

Public Interface IQuickFilingDialogCallback
    Sub OnDialogClosed(dialog As IQuickFilingDialog)
End Interface

Public Interface IQuickFilingDialog
    Property Title As String
    ReadOnly Property SelectedItem As String
    Sub AddButton(text As String, listed As HierarchyElement, otherElement As HierarchyElement, otherFlag As Boolean)
    Sub Run(callback As IQuickFilingDialogCallback)
End Interface

Friend Class QuickFilingDialog
    Inherits Form
    Implements IQuickFilingDialog

    Private ReadOnly store As XmlDocument
    Private ReadOnly items As New ListBox With {.Dock = DockStyle.Fill}
    Private ReadOnly ids As New List(Of String)
    Private chosen As String = ""

    Friend Sub New(store As XmlDocument)
        Me.store = store
        Controls.Add(items)
    End Sub

    Public Property Title As String Implements IQuickFilingDialog.Title
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    Public ReadOnly Property SelectedItem As String Implements IQuickFilingDialog.SelectedItem
        Get
            Return chosen
        End Get
    End Property

    ''' <summary>Lists pages when listed is hePages, else notebooks.</summary>
    Public Sub AddButton(text As String, listed As HierarchyElement, otherElement As HierarchyElement, otherFlag As Boolean) Implements IQuickFilingDialog.AddButton
        ' The otherElement and otherFlag arguments are ignored, and each call appends the store's
        ' pages or notebooks to the list again.
        Dim kind = If(listed = HierarchyElement.hePages, "Page", "Notebook")
        For Each el As XmlElement In store.GetElementsByTagName(kind, Application.ns)
            ids.Add(el.GetAttribute("ID"))
            items.Items.Add(el.GetAttribute("name"))
        Next
        Dim button As New Button With {.Text = text, .Dock = DockStyle.Bottom}
        AddHandler button.Click, Sub()
                                     If items.SelectedIndex >= 0 Then chosen = ids(items.SelectedIndex)
                                     Close()
                                 End Sub
        Controls.Add(button)
    End Sub

    Public Sub Run(callback As IQuickFilingDialogCallback) Implements IQuickFilingDialog.Run
        AddHandler FormClosed, Sub() callback.OnDialogClosed(Me)
        Show()
    End Sub
End Class
