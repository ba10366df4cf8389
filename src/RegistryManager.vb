' Returns HKEY_LOCAL_MACHINE, taking the 64-bit view on a 64-bit OS so a 32-bit process is not
' redirected to the 32-bit view; a 32-bit OS has only one.
Imports Microsoft.Win32
Imports System.Management

Public Class RegistryManager

	''' <summary>
	''' OS及びアプリケーションの基本構成に応じたHKEY_LOCAL_MACHINEキーを取得します。
	''' </summary>
	''' <returns>HKEY_LOCAL_MACHINEキー</returns>
	''' <remarks></remarks>
	Public Shared Function LocalMachineKey() As RegistryKey
		Dim baseKey As RegistryKey

		If Environment.Is64BitOperatingSystem Then
			baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
		Else
			baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Default)
		End If

		Return baseKey
	End Function

End Class
