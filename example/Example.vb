' A program that hosts one FileSystemTree; when its window is closed, it writes the path selected.
Module Example

    <STAThread()> Sub Main()
        Dim tree As New FileSystemTree.FileSystemTree
        Dim form As New Form
        form.Controls.Add(tree)
        Application.Run(form)
        Console.WriteLine(tree.pathSelected)
    End Sub

End Module
