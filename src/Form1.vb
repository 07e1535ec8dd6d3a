' Windows Forms front end that drives the OneNote COM API, with each handler creating its own
' OneNote.Application. The listing buttons load hierarchy XML into ls_xml and RichTextBox1, then
' turn it into TreeView1 nodes by recursing through addtreenode. Each node keeps its OneNote ID in
' ToolTipText, and selecting a node copies that ID into Label_booksid, which the create and delete
' buttons and the page-content button read. Button4 pulls page XML into RichTextBox1, and Button6
' writes that text back, so the expected order is: list, select, fetch, edit, update.
Imports Microsoft.Office.Interop
Imports System.Xml

Public Class Form1

    ''' <summary>
    ''' Shared by all listing buttons; each LoadXml replaces its contents, so it only ever holds the
    ''' most recently fetched hierarchy.
    ''' </summary>
    Dim ls_xml As New System.Xml.XmlDocument
    ''' <summary>
    ''' With several OneNote windows open, the tree gets one root per window, but RichTextBox1 ends
    ''' up showing only the last window's XML.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        TreeView1.Nodes.Clear()
        Dim appObject As New OneNote.Application

        '获取页面列表
        For Each w As OneNote.Window In appObject.Windows
            Dim xmlHierarchy As String = ""

            ' get the heirarchy of open Pages from OneNote 
            appObject.GetHierarchy(w.CurrentNotebookId, OneNote.HierarchyScope.hsPages, xmlHierarchy, OneNote.XMLSchema.xs2013)
            ls_xml.LoadXml(xmlHierarchy)
            RichTextBox1.Text = xmlHierarchy

            Dim tmp_node As New TreeNode
            ' The root element gets its own node here because addtreenode only creates nodes for
            ' children of the element it is given.
            tmp_node.Text = ls_xml.DocumentElement.Attributes("name").Value
            tmp_node.ToolTipText = ls_xml.DocumentElement.Attributes("ID").Value
            TreeView1.Nodes.Add(tmp_node)
            addtreenode(ls_xml.DocumentElement, tmp_node)
        Next
    End Sub
    ''' <summary>
    ''' Depth-first walk that gives each child element a TreeNode and then recurses into it. A
    ''' Nothing parent puts the new nodes at the top level of TreeView1.
    ''' </summary>
    Public Sub addtreenode(ByVal el As XmlElement, ByVal el_node As TreeNode)
        For Each ele As XmlElement In el.ChildNodes
            Dim n As New TreeNode
            Try
                ' A child without a name or ID attribute makes Value throw; the Catch then skips
                ' that element and its whole subtree without adding a node.
                n.Text = ele.Attributes("name").Value
                n.ToolTipText = ele.Attributes("ID").Value
                If IsNothing(el_node) Then
                    TreeView1.Nodes.Add(n)
                Else
                    el_node.Nodes.Add(n)
                End If
                addtreenode(ele, n)
            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub TreeView1_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The ID was stored in ToolTipText when the tree was built, so this copies the selected
        ' item's OneNote ID.
        Label_booksid.Text = e.Node.ToolTipText
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

        If String.IsNullOrEmpty(Label_booksid.Text) Then
            MsgBox("页ID不能为空", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Try
            Dim appObject As New OneNote.Application
            Dim _newpageid As String = ""
            ' The selected node's ID is passed as the parent of the new page; the new page's ID
            ' returned in _newpageid is not used afterwards.
            appObject.CreateNewPage(Label_booksid.Text, _newpageid, OneNote.NewPageStyle.npsDefault)
            MsgBox("创建成功", MsgBoxStyle.OkOnly, "")
        Catch ex As Exception
            MsgBox("创建失败:" & ex.Message)
        End Try
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If String.IsNullOrEmpty(Label_booksid.Text) Then
            MsgBox("页ID不能为空", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Try
            Dim appObject As New OneNote.Application
            ' RichTextBox1.Text is a property passed ByRef, so VB copies the page XML back into
            ' the text box after the call returns.
            appObject.GetPageContent(Label_booksid.Text, RichTextBox1.Text, OneNote.PageInfo.piAll, OneNote.XMLSchema.xs2013)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        '获取笔记本列表
        TreeView1.Nodes.Clear()
        Dim appObject As New OneNote.Application
        Dim xmlHierarchy As String = ""

        ' get the heirarchy of open Pages from OneNote 
        appObject.GetHierarchy("", OneNote.HierarchyScope.hsPages, xmlHierarchy, OneNote.XMLSchema.xs2013)
        ls_xml.LoadXml(xmlHierarchy)
        RichTextBox1.Text = xmlHierarchy

        addtreenode(ls_xml.DocumentElement, Nothing)
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        If String.IsNullOrEmpty(RichTextBox1.Text) Then
            MsgBox("要修改的内容不能为空,请先进行获取", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Try
            Dim appObject As New OneNote.Application
            ' The XML must be page content in the 2013 schema, normally the text Button4 loaded
            ' and the user then edited.
            appObject.UpdatePageContent(RichTextBox1.Text, #1/1/1900#, OneNote.XMLSchema.xs2013, False)
            MsgBox("修改成功", MsgBoxStyle.OkOnly, "")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        OpenFileDialog1.InitialDirectory = 0
        OpenFileDialog1.Filter = "记事本|*.one"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TreeView1.Nodes.Clear()
            Dim appObject As New OneNote.Application
            Dim xmlHierarchy As String = ""
            ' xmlHierarchy first receives the ID of the opened file. The next call reads that ID
            ' as its start node and then overwrites the same variable with the hierarchy XML.
            appObject.OpenHierarchy(OpenFileDialog1.FileName, "", xmlHierarchy, OneNote.CreateFileType.cftNone)
            appObject.GetHierarchy(xmlHierarchy, OneNote.HierarchyScope.hsPages, xmlHierarchy, OneNote.XMLSchema.xs2013)
            ls_xml.LoadXml(xmlHierarchy)
            RichTextBox1.Text = xmlHierarchy

            Dim tmp_node As New TreeNode
            tmp_node.Text = ls_xml.DocumentElement.Attributes("name").Value
            tmp_node.ToolTipText = ls_xml.DocumentElement.Attributes("ID").Value
            TreeView1.Nodes.Add(tmp_node)
            addtreenode(ls_xml.DocumentElement, tmp_node)

        End If
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If String.IsNullOrEmpty(Label_booksid.Text) Then
            MsgBox("页ID不能为空", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Try
            Dim appObject As New OneNote.Application
            '删除页
            appObject.DeleteHierarchy(Label_booksid.Text, #1/1/1900#, False)
            MsgBox("删除成功", MsgBoxStyle.OkOnly, "")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        If String.IsNullOrEmpty(Label_booksid.Text) Then
            MsgBox("页ID不能为空", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        '在页面内必须指定页内对象ID，如下。{96BC908B-333B-4CBC-8C3B-6281BDE226CF}{15}{B0}
        '指定页可以在获取页面内容的时候获得，获取的时候每个页面的内容都是一个单个的DOC文档，包括页ID以及里面对象的ID
        Try
            Dim appObject As New OneNote.Application
            ' The object ID is a fixed literal, so this succeeds only on a page that contains an
            ' object with exactly that ID.
            appObject.DeletePageContent(Label_booksid.Text, "{96BC908B-333B-4CBC-8C3B-6281BDE226CF}{15}{B0}", #1/1/1900#, False)
            MsgBox("修改成功", MsgBoxStyle.OkOnly, "")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        Dim w As OneNote.Windows = (New OneNote.Application).Windows
        ' Item(0) needs at least one open OneNote window, otherwise indexing fails.
        Dim f As OneNote.IQuickFilingDialog = w.Item(0).Application.QuickFiling
        f.Title = "ddd"
        '第一个HierarchyElement可选项为HierarchyElement.hePages，则弹窗只能选择页面，否则只能选择笔记本
        f.AddButton("测试", OneNote.HierarchyElement.hePages, OneNote.HierarchyElement.heNotebooks, True)
        Dim call_back As New QuickFilingCallback
        f.Run(call_back)
    End Sub
    ''' <summary>
    ''' OneNote calls OnDialogClosed when the quick-filing dialog closes, and the handler shows the
    ''' ID of the chosen item.
    ''' </summary>
    Public Class QuickFilingCallback
        Implements OneNote.IQuickFilingDialogCallback
        Sub OnDialogClosed(dialog As OneNote.IQuickFilingDialog) Implements OneNote.IQuickFilingDialogCallback.OnDialogClosed
            MsgBox(dialog.SelectedItem)
        End Sub
    End Class
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Process.Start with a URL opens it through the shell, normally in the default browser.
        Process.Start("http://blog.example/author")
    End Sub
End Class
