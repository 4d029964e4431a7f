Partial Public Class FileSystemTree
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents FSTimageList As System.Windows.Forms.ImageList
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FileSystemTree))
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.FSTimageList = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.ImageList = Me.FSTimageList
        Me.TreeView1.Location = New System.Drawing.Point(3, 29)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(289, 204)
        Me.TreeView1.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(3, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(289, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = ""
        '
        'FSTimageList
        '
        Me.FSTimageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.FSTimageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.FSTimageList.ImageStream = CType(resources.GetObject("FSTimageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.FSTimageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'FileSystemTree
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TextBox1, Me.TreeView1})
        Me.Name = "FileSystemTree"
        Me.Size = New System.Drawing.Size(296, 239)
        Me.ResumeLayout(False)

    End Sub

End Class
