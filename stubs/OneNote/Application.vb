' Stand-in for OneNote 2013's COM interface, which cannot run here. Every Application in a process
' shares one store of notebooks, sections and pages in OneNote's XML form, read at first use from the
' file that the environment variable ONENOTE_NOTEBOOKS names (else empty).
Imports System.Runtime.InteropServices

Public Enum HierarchyScope
    hsPages
End Enum

Public Enum XMLSchema
    xs2013
End Enum

Public Enum NewPageStyle
    npsDefault
End Enum

Public Enum PageInfo
    piAll
End Enum

Public Enum CreateFileType
    cftNone
End Enum

Public Enum HierarchyElement
    heNotebooks
    hePages
End Enum

Public Class Application
    Friend Const ns As String = "http://schemas.microsoft.com/office/onenote/2013/onenote"
    Private Shared store As XmlDocument

    Public Sub New()
        If store IsNot Nothing Then Return
        store = New XmlDocument
        Dim path = Environment.GetEnvironmentVariable("ONENOTE_NOTEBOOKS")
        If String.IsNullOrEmpty(path) Then
            store.LoadXml("<one:Notebooks xmlns:one=""" & ns & """/>")
        Else
            store.Load(path)
        End If
    End Sub

    ''' <summary>One window, on the first notebook, while there is a notebook.</summary>
    Public ReadOnly Property Windows As Windows
        Get
            Dim open As New Windows
            Dim notebook = store.GetElementsByTagName("Notebook", ns)
            If notebook.Count > 0 Then open.Add(New Window(Me, CType(notebook(0), XmlElement).GetAttribute("ID")))
            Return open
        End Get
    End Property

    Public ReadOnly Property QuickFiling As IQuickFilingDialog
        Get
            Return New QuickFilingDialog(store)
        End Get
    End Property

    Private Function Lookup(id As String) As XmlElement
        If id = "" Then Return Nothing
        For Each el As XmlElement In store.GetElementsByTagName("*")
            If el.GetAttribute("ID") = id Then Return el
        Next
        Return Nothing
    End Function

    ''' <summary>The element with this ID, which must be of the kind given, if one is.</summary>
    Private Function Find(id As String, Optional kind As String = "") As XmlElement
        Dim el = Lookup(id)
        If el Is Nothing Then Throw New COMException("No object with the ID " & id)
        If kind <> "" AndAlso el.LocalName <> kind Then
            Throw New COMException(id & " is a " & el.LocalName & ", not a " & kind)
        End If
        Return el
    End Function

    Private Function Copy(el As XmlElement) As XmlDocument
        Dim doc As New XmlDocument
        doc.AppendChild(doc.ImportNode(el, True))
        Return doc
    End Function

    ''' <summary>
    ''' The scope and schema arguments are ignored here; the whole subtree under startId comes back
    ''' with each page's children dropped.
    ''' </summary>
    Public Sub GetHierarchy(startId As String, scope As HierarchyScope, ByRef xml As String, Optional schema As XMLSchema = XMLSchema.xs2013)
        Dim doc = Copy(If(startId = "", store.DocumentElement, Find(startId)))
        For Each page As XmlElement In doc.GetElementsByTagName("Page", ns)
            page.IsEmpty = True
        Next
        xml = doc.OuterXml
    End Sub

    Public Sub OpenHierarchy(path As String, relativeToId As String, ByRef objectId As String, Optional fileType As CreateFileType = CreateFileType.cftNone)
        Dim doc As New XmlDocument
        doc.Load(path)
        objectId = doc.DocumentElement.GetAttribute("ID")
        If Lookup(objectId) Is Nothing Then store.DocumentElement.AppendChild(store.ImportNode(doc.DocumentElement, True))
    End Sub

    Public Sub GetPageContent(pageId As String, ByRef xml As String, Optional info As PageInfo = PageInfo.piAll, Optional schema As XMLSchema = XMLSchema.xs2013)
        xml = Copy(Find(pageId, "Page")).OuterXml
    End Sub

    ''' <summary>
    ''' Here expectedLastModified and force are ignored, so the sent page always replaces the stored
    ''' one. OneNote instead refuses the update when the page changed after expectedLastModified.
    ''' </summary>
    Public Sub UpdatePageContent(xml As String, Optional expectedLastModified As Date = Nothing, Optional schema As XMLSchema = XMLSchema.xs2013, Optional force As Boolean = False)
        Dim doc As New XmlDocument
        doc.LoadXml(xml)
        Dim page = Find(doc.DocumentElement.GetAttribute("ID"), "Page")
        page.ParentNode.ReplaceChild(store.ImportNode(doc.DocumentElement, True), page)
    End Sub

    Public Sub CreateNewPage(sectionId As String, ByRef pageId As String, Optional style As NewPageStyle = NewPageStyle.npsDefault)
        Dim section = Find(sectionId, "Section")
        Dim page = store.CreateElement("one", "Page", ns)
        pageId = Guid.NewGuid().ToString("B").ToUpper()
        page.SetAttribute("ID", pageId)
        page.SetAttribute("name", "Untitled page")
        section.AppendChild(page)
    End Sub

    ''' <summary>
    ''' The permanently argument is ignored and the element is always removed from the store.
    ''' OneNote moves a deleted object to its recycle bin unless permanently is True.
    ''' </summary>
    Public Sub DeleteHierarchy(objectId As String, Optional expectedLastModified As Date = Nothing, Optional permanently As Boolean = False)
        Dim el = Find(objectId)
        el.ParentNode.RemoveChild(el)
    End Sub

    Public Sub DeletePageContent(pageId As String, objectId As String, Optional expectedLastModified As Date = Nothing, Optional force As Boolean = False)
        For Each el As XmlElement In Find(pageId, "Page").GetElementsByTagName("*")
            If el.GetAttribute("objectID") = objectId Then
                el.ParentNode.RemoveChild(el)
                Return
            End If
        Next
        Throw New COMException("No object with the objectID " & objectId & " on page " & pageId)
    End Sub
End Class

Public Class Windows
    Inherits List(Of Window)
End Class

Public Class Window
    Public ReadOnly Property Application As Application
    Public ReadOnly Property CurrentNotebookId As String

    Friend Sub New(app As Application, notebookId As String)
        Application = app
        CurrentNotebookId = notebookId
    End Sub
End Class
