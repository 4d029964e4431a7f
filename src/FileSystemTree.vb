' Shows the machine's drives, folders and files as a tree that fills itself in as nodes are
' opened, and exposes the picked path. Load adds one root node, then one child per logical disk
' returned by a WMI query, with an icon chosen by drive type. Opening a node lists the contents of
' each of its children, one level ahead, so folders can show an expand mark before they are
' opened. Selecting a node writes its path into the text box, which pathSelected reads back.
Imports System.Windows
Imports System.Management

Partial Public Class FileSystemTree

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Selecting the root gives "My Computer" rather than a path.
    ''' </summary>
    Public ReadOnly Property pathSelected() As String
        Get
            pathSelected = Me.TextBox1.Text
        End Get
    End Property

    ''' <summary>
    ''' Every drive type is returned, and the caller disposes the collection and its items.
    ''' </summary>
    Protected Function getDrives() As Object
        Dim searcher As New ManagementObjectSearcher("SELECT * From Win32_LogicalDisk ")
        Dim drives As ManagementObjectCollection = searcher.Get
        searcher.Dispose()
        getDrives = drives
    End Function

    Private Sub populateChildren(ByVal oNode As TreeNode)
        Dim oChild As TreeNode
        For Each oChild In oNode.Nodes
            getChildren(oChild)
        Next
    End Sub

    Private Sub getChildren(ByVal oNode As TreeNode)
        ' A node that already has children was filled earlier, so this check stops repeated
        ' openings from adding duplicates; an empty folder is scanned again each time.
        If oNode.Nodes.Count > 0 Then Exit Sub

        Dim mypath As String
        Dim nd As TreeNode
        ' Each node's Text already holds a full path, so removing the parent's FullPath plus the
        ' separator recovers it: "My Computer\C:\\C:\Windows" minus "My Computer\C:\\" leaves
        ' "C:\Windows".
        mypath = Replace(oNode.FullPath, oNode.Parent.FullPath & "\", "")

        ' A file path fails Exists, and any exception leaves the node with no children.
        Try
            If (IO.Directory.Exists(mypath) = True) Then
                Dim sdir() As String = IO.Directory.GetDirectories(mypath)
                Dim flist() As String = IO.Directory.GetFiles(mypath)

                Dim sPath As String

                ' Folders are added before files, in the order the directory calls return them.
                For Each sPath In sdir
                    nd = New TreeNode
                    nd.Text = sPath
                    nd.ImageIndex = 1
                    oNode.Nodes.Add(nd)
                Next
                For Each sPath In flist
                    nd = New TreeNode
                    nd.Text = sPath
                    nd.ImageIndex = 2
                    nd.SelectedImageIndex = 2
                    oNode.Nodes.Add(nd)
                Next
            End If
        Catch ex1 As IO.IOException
        Catch ex2 As UnauthorizedAccessException
        Catch ex3 As Exception
        End Try

        nd = Nothing
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Only the children are filled here, because the opening node was filled when its parent
        ' opened.
        populateChildren(e.Node)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim TBstring As String
        TBstring = e.Node.FullPath
        ' The root has no parent, so its text is kept whole.
        If Not (e.Node.Parent Is Nothing) Then TBstring = Replace(TBstring, e.Node.Parent.FullPath & "\", "")
        TextBox1.Text = TBstring
    End Sub

    Private Sub FileSystemTree_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        TreeView1.Nodes.Clear()
        TreeView1.Nodes.Add("My Computer")
        TreeView1.Nodes.Item(0).ImageIndex = 1
        TreeView1.Nodes.Item(0).SelectedImageIndex = 0
        With TreeView1.Nodes.Item(0).Nodes
            Dim oItem As Management.ManagementObject
            Dim oCol As ManagementObjectCollection = getDrives()
            Dim oNode As TreeNode
            Dim drivetype As String

            For Each oItem In oCol
                drivetype = oItem("DriveType").ToString
                oNode = New TreeNode
                ' Any DriveType value not listed falls back to the root node's icon pair.
                Select Case CInt(drivetype)
                    Case 2
                        oNode.ImageIndex = 3
                        oNode.SelectedImageIndex = 3
                    Case 3
                        oNode.ImageIndex = 4
                        oNode.SelectedImageIndex = 4
                    Case 4
                        oNode.ImageIndex = 6
                        oNode.SelectedImageIndex = 6
                    Case 5
                        oNode.ImageIndex = 5
                        oNode.SelectedImageIndex = 5
                    Case Else
                        oNode.ImageIndex = 1
                        oNode.SelectedImageIndex = 0
                End Select
                ' The added backslash turns a name such as "C:" into "C:\", a path that
                ' getChildren can list.
                oNode.Text = oItem("Name").ToString & "\"
                .Add(oNode)
                oItem.Dispose()
            Next
            oCol.Dispose()
            oNode = Nothing
        End With
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
End Class
