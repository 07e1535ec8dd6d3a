Imports System.Reflection

''' <summary>
''' Each job of Form1, clicked as a user clicks it, against the OneNote stand-in on notebooks.xml.
''' All tests share the stand-in's store, so each works on elements of its own.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test gets a fresh Form1,
    ''' which Dispose closes afterwards.
    ''' </summary>
    Private ReadOnly form As New Form1

    Shared Sub New()
        Environment.SetEnvironmentVariable("ONENOTE_NOTEBOOKS", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "notebooks.xml"))
    End Sub

    Public Sub New()
        ' The form must be shown, because Button.PerformClick raises Click only when the button
        ' can be selected, and that needs a visible form.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private ReadOnly Property Tree As TreeView
        Get
            Return CType(form.Controls("TreeView1"), TreeView)
        End Get
    End Property

    Private ReadOnly Property Box As Control
        Get
            Return form.Controls("RichTextBox1")
        End Get
    End Property

    ''' <summary>
    ''' Searches depth-first in tree order and returns the first node with this text, or Nothing
    ''' when no node has it, so a duplicated name always resolves to its earliest occurrence.
    ''' </summary>
    Private Function Node(text As String, Optional nodes As TreeNodeCollection = Nothing) As TreeNode
        For Each n As TreeNode In If(nodes, Tree.Nodes)
            Dim found = If(n.Text = text, n, Node(text, n.Nodes))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Loads every notebook (从程序内载入) and selects the node with this text.</summary>
    Private Sub LoadAndSelect(text As String)
        Click("Button2")
        ' If no node has this text, SelectedNode becomes Nothing.
        Tree.SelectedNode = Node(text)
    End Sub

    Private Function Click(button As String, Optional answerWindow As Action(Of Form) = Nothing) As String
        Return Answer(Sub() CType(form.Controls(button), Button).PerformClick(), answerWindow)
    End Function

    ''' <summary>
    ''' Runs act and answers the first window that it opens: a message box is read and closed, any other
    ''' window goes to answerWindow. Gives the message box's text, or Nothing when none opened.
    ''' </summary>
    Private Shared Function Answer(act As Action, Optional answerWindow As Action(Of Form) = Nothing) As String
        Dim said As String = Nothing
        Dim before = Application.OpenForms.Cast(Of Form).ToList()
        ' This is a Windows Forms timer, which ticks only through the message loop. A modal window
        ' opened by act runs that loop, so the tick can find and close the window while act is
        ' still blocked inside it. If act opens no modal window, it returns before any tick, and
        ' the timer is disposed with said still Nothing.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' The snapshot taken before act marks as new only windows that
                                   ' act opened, so the test's own Form1 and earlier dialogs are
                                   ' skipped.
                                   Dim window = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not before.Contains(f))
                                   If window Is Nothing Then Return
                                   timer.Stop()
                                   ' A window whose type has a private instance field named
                                   ' msgbox_text counts as a message box. Any other new window is
                                   ' passed to answerWindow, which must then be given.
                                   Dim message = window.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                   If message Is Nothing Then
                                       answerWindow(window)
                                   Else
                                       said = message.GetValue(window)
                                       window.Close()
                                   End If
                               End Sub
        timer.Start()
        act()
        timer.Dispose()
        Return said
    End Function

    <Fact>
    Public Sub Opens_with_one_placeholder_image()
        ' A freshly opened form must hold exactly one image key in the tree's list, before any
        ' loading.
        Assert.Equal({"28torrent.ico"}, Tree.ImageList.Images.Keys.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Loads_the_current_notebook()
        Click("Button1")
        Dim notebook = Assert.Single(Tree.Nodes.Cast(Of TreeNode))
        Assert.Equal({"甲", "{N1}", "节一", "页一"}, {notebook.Text, notebook.ToolTipText, notebook.Nodes(0).Text, notebook.Nodes(0).Nodes(0).Text})
        Assert.StartsWith("<one:Notebook name=""甲""", Box.Text)
    End Sub

    <Fact>
    Public Sub Loads_every_notebook()
        Click("Button2")
        ' Only the first two nodes are checked, because Opens_a_section_file may already have
        ' appended the file's section to the shared store root.
        Assert.Equal({"甲", "乙"}, Tree.Nodes.Cast(Of TreeNode).Take(2).Select(Function(n) n.Text))
        Assert.Equal("{P2}", Node("页二").ToolTipText)
        Assert.StartsWith("<one:Notebooks", Box.Text)
    End Sub

    <Fact>
    Public Sub Opens_a_section_file()
        Click("Button3", Sub(dialog)
                             ' The file dialog is answered by typing the path into its combo box,
                             ' found by the text OpenFileDialog1, and then clicking its Open
                             ' button.
                             dialog.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "OpenFileDialog1").Text = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "section.one")
                             dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                         End Sub)
        Dim section = Assert.Single(Tree.Nodes.Cast(Of TreeNode))
        Assert.Equal({"文件节", "页九"}, {section.Text, section.Nodes(0).Text})
        ' Text that sits inside the file's page must not reach the box, because GetHierarchy drops
        ' each page's children.
        Assert.DoesNotContain("文件里的", Box.Text)
    End Sub

    <Fact>
    Public Sub Selecting_a_node_shows_its_ID()
        LoadAndSelect("节二")
        Assert.Equal("{S2}", form.Controls("Label_booksid").Text)
    End Sub

    <Fact>
    Public Sub Gets_page_content()
        LoadAndSelect("页一")
        Click("Button4")
        Assert.Contains("<one:T>留下的</one:T>", Box.Text)
    End Sub

    <Fact>
    Public Sub Creates_a_page()
        LoadAndSelect("节三")
        Assert.Equal("创建成功", Click("Button5"))
        ' Reloading rebuilds the tree from the store. The count of 1 holds only if 节三 starts with
        ' no pages in notebooks.xml.
        Click("Button2")
        Assert.Equal(1, Node("节三").Nodes.Count)
    End Sub

    <Fact>
    Public Sub Sets_page_content()
        LoadAndSelect("页二")
        Click("Button4")
        Box.Text = Box.Text.Replace("旧的", "新的")
        Assert.Equal("修改成功", Click("Button6"))
        ' The box is cleared first so that the later check can only pass on content fetched again
        ' from the store.
        Box.Text = ""
        Click("Button4")
        Assert.Contains("<one:T>新的</one:T>", Box.Text)
    End Sub

    <Fact>
    Public Sub Deletes_a_page()
        LoadAndSelect("页三")
        Assert.Equal("删除成功", Click("Button7"))
        Click("Button2")
        Assert.Null(Node("页三"))
    End Sub

    <Fact>
    Public Sub Deletes_an_object_in_a_page()
        LoadAndSelect("页一")
        ' This test shares page 页一 with Gets_page_content. Both tests expect 留下的 to survive, so
        ' their order does not matter.
        Assert.Equal("修改成功", Click("Button8"))
        Click("Button4")
        Assert.DoesNotContain("要删的", Box.Text)
        Assert.Contains("留下的", Box.Text)
    End Sub

    <Fact>
    Public Sub Quick_filing_reports_the_chosen_page()
        Click("Button9")
        ' Run shows the dialog without blocking, so Click returns with no window answered and the
        ' dialog is the last open form.
        Dim dialog = Application.OpenForms.Cast(Of Form).Last()
        Dim pages = dialog.Controls.OfType(Of ListBox).Single()
        Assert.Equal("ddd", dialog.Text)
        ' Notebook names must be absent, so only pages are listed.
        Assert.DoesNotContain("甲", pages.Items.Cast(Of String))
        pages.SelectedIndex = pages.Items.IndexOf("页二")
        ' Clicking the button closes the dialog, and its FormClosed handler calls back into Form1.
        ' Form1 must then show the selected page's ID in a message box, which Answer reads.
        Assert.Equal("{P2}", Answer(Sub() dialog.Controls.OfType(Of Button).Single().PerformClick()))
    End Sub

    <Fact>
    Public Sub Page_buttons_need_an_ID()
        Tree.SelectedNode = Node("节点2")
        ' With this node selected, each page button must refuse with the same message and open no
        ' other window.
        For Each button In {"Button4", "Button5", "Button7", "Button8"}
            Assert.Equal("页ID不能为空", Click(button))
        Next
    End Sub

    <Fact>
    Public Sub Setting_needs_content()
        ' A new form's box is empty, so Button6 must refuse before calling OneNote.
        Assert.Equal("要修改的内容不能为空,请先进行获取", Click("Button6"))
    End Sub

    <Fact>
    Public Sub OneNote_errors_are_shown()
        LoadAndSelect("页一")
        Assert.Equal("创建失败:{P1} is a Page, not a Section", Click("Button5"))
        Tree.SelectedNode = Node("节一")
        Assert.Equal("{S1} is a Section, not a Page", Click("Button4"))
    End Sub
End Class
