' The control's three jobs, tried as a host program uses it: on a Form that is shown.
Public Class FileSystemTreeTests
    Implements IDisposable

    ''' <summary>
    ''' One test object owns one form, control and temporary folder, which Dispose removes after
    ''' each test.
    ''' </summary>
    Private ReadOnly form As New Form
    Private ReadOnly control As New FileSystemTree
    Private ReadOnly tree As TreeView
    ''' <summary>
    ''' The GUID keeps each instance's folder apart from other runs and other tests.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "fst" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        form.Controls.Add(control)
        form.Show()
        ' Single fails the test unless the control holds exactly one TreeView.
        tree = control.Controls.OfType(Of TreeView)().Single()
        Directory.CreateDirectory(Path.Combine(folder, "a"))
        Directory.CreateDirectory(Path.Combine(folder, "b"))
        ' Two folders and two files give the expected four children, folders a and b before files
        ' c.txt and d.txt.
        File.WriteAllText(Path.Combine(folder, "c.txt"), "")
        File.WriteAllText(Path.Combine(folder, "d.txt"), "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    ' Expands from the root down to the node of target, as a user would.
    Private Function Reach(ByVal target As String) As TreeNode
        Dim node As TreeNode = tree.Nodes(0)
        node.Expand()
        ' Drive nodes are matched by root, so a target such as C:\Temp\fstX picks the node whose
        ' text resolves to C:\; the loop then walks Temp and fstX.
        node = node.Nodes.Cast(Of TreeNode)().Single(Function(n) Path.GetFullPath(n.Text) = Path.GetPathRoot(target))
        For Each name As String In target.Substring(Path.GetPathRoot(target).Length).Split(Path.DirectorySeparatorChar)
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().Single(Function(n) Path.GetFileName(n.Text) = name)
        Next
        Return node
    End Function

    <Fact>
    Public Sub LoadShowsMyComputerWithANodeForEachDrive()
        Dim root As TreeNode = tree.Nodes.Cast(Of TreeNode)().Single()
        Assert.Equal("My Computer", root.Text)
        Dim disks As New List(Of String)
        For Each disk As System.Management.ManagementObject In New System.Management.ManagementObjectSearcher("SELECT * From Win32_LogicalDisk ").Get()
            ' Icons by DriveType 0 to 6: removable 3, local 4, network 6, compact disc 5, others the root's 1.
            disks.Add(disk("Name").ToString() & "\ " & New Integer() {1, 1, 3, 4, 6, 5, 1}(CInt(disk("DriveType"))))
        Next
        Assert.NotEmpty(disks)
        ' Order matters: drive nodes must follow the searcher's order, each shown as text, a
        ' space, then its image index.
        Assert.Equal(disks, root.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text & " " & n.ImageIndex))
    End Sub

    <Fact>
    Public Sub ExpandingListsFoldersBeforeFilesAndLoadsANodeOnce()
        Dim node As TreeNode = Reach(folder)
        Dim children As IEnumerable(Of TreeNode) = node.Nodes.Cast(Of TreeNode)()
        ' Sorting checks only the names and icons; the next line checks the order, folders first.
        Assert.Equal(New String() {"a 1", "b 1", "c.txt 2", "d.txt 2"}, children.Select(Function(n) Path.GetFileName(n.Text) & " " & n.ImageIndex).OrderBy(Function(s) s))
        Assert.Equal(New Integer() {1, 1, 2, 2}, children.Select(Function(n) n.ImageIndex))
        ' Collapsing and expanding the parent again must not add the four children a second time.
        node.Parent.Collapse()
        node.Parent.Expand()
        Assert.Equal(4, node.Nodes.Count)
    End Sub

    <Fact>
    Public Sub SelectingANodeShowsItsPath()
        Dim box As TextBox = control.Controls.OfType(Of TextBox)().Single()
        tree.SelectedNode = tree.Nodes(0)
        Assert.Equal("My Computer", box.Text)
        tree.SelectedNode = Reach(folder)
        ' GetFullPath makes the control's path comparable with the folder's.
        Assert.Equal(folder, Path.GetFullPath(control.pathSelected))
        Assert.Equal(control.pathSelected, box.Text)
    End Sub

End Class
