' Stand-in for Windows Explorer, a host program that is not here: "explorer FOLDER" opens a window
' titled with the folder that lists its entries, as Explorer shows a folder.
Imports System.IO
Imports System.Windows.Forms

Module Explorer
    Sub Main(args As String())
        Dim folder As String = String.Join(" ", args)
        Dim list As New ListBox With {.Dock = DockStyle.Fill}
        If Directory.Exists(folder) Then
            For Each entry As String In Directory.GetFileSystemEntries(folder)
                list.Items.Add(Path.GetFileName(entry))
            Next
        End If
        Dim window As New Form With {.Text = folder}
        window.Controls.Add(list)
        Application.Run(window)
    End Sub
End Module
