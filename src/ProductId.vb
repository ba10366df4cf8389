' Reads the Windows ProductId from the local machine registry and returns it as text; login sends
' it as the client_uuid.
Option Strict On

Imports Microsoft
Imports Microsoft.Win32

Public Class ProductId
    Public Shared Function Value() As String
        Dim LocalKey As RegistryKey = RegistryManager.LocalMachineKey()

        Dim Key As RegistryKey = LocalKey.OpenSubKey("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion")
        Return Key.GetValue("ProductId").ToString()
    End Function
End Class
