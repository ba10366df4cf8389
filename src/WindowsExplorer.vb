Public Class WindowsExplorer
    Public Shared Sub OpenFilePath(fileName As String)
        Dim info As New ProcessStartInfo("explorer.exe")
        ' "/e," opens Explorer with the folder tree, and "/select," highlights the file in its
        ' folder. The path is quoted, as Explorer splits its arguments at commas.
        info.Arguments = "/e,/select,""" & fileName & """"
        Process.Start(info)
    End Sub

    Public Shared Sub OpenFolderPath(folderName As String)
        Dim info As New ProcessStartInfo("explorer.exe")
        ' Explorer opens the given folder; quoted for the same reason as above.
        info.Arguments = """" & folderName & """"
        Process.Start(info)
    End Sub
End Class
