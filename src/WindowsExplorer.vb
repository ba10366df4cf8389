Public Class WindowsExplorer
    Public Shared Sub OpenFilePath(fileName As String)
        Dim info As New ProcessStartInfo("explorer.exe")
        ' "/e," opens Explorer with the folder tree, and "/select," highlights the file in its
        ' folder.
        info.Arguments = "/e,/select," & fileName
        Process.Start(info)
    End Sub

    Public Shared Sub OpenFolderPath(folderName As String)
        Dim info As New ProcessStartInfo("explorer.exe")
        ' Explorer opens the given folder.
        info.Arguments = folderName
        Process.Start(info)
    End Sub
End Class
