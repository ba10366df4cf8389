Imports System.Runtime.InteropServices
Imports System.Windows

''' <summary>
''' Registers a system-wide hot key for a window; pressing it sends the window WM_HOTKEY.
''' </summary>
Public Class GlobalHotkeys
    Public Const MOD_NONE As Modifiers = Modifiers.MOD_NONE
    ''' <summary>
    ''' The Windows WM_HOTKEY message number, which a window hook compares against msg.
    ''' </summary>
    Public Const WM_HOTKEY As Integer = &H312

    Private ReadOnly WindowHandle As IntPtr
    ''' <summary>
    ''' Id of the latest registration. UnregisterGlobalHotKey releases only that id, so each
    ''' Register needs its Unregister before the next one.
    ''' </summary>
    Private HotKeyId As Integer

    Public Sub New(window As Window)
        ' EnsureHandle creates the handle if the window has none yet, so the hot key can target a
        ' window that is not yet shown.
        WindowHandle = New Interop.WindowInteropHelper(window).EnsureHandle()
    End Sub

    Public Sub RegisterGlobalHotKey(key As Forms.Keys, modifiers As Modifiers, id As Integer)
        HotKeyId = id
        RegisterHotKey(WindowHandle, id, modifiers, key)
    End Sub

    Public Sub UnregisterGlobalHotKey()
        UnregisterHotKey(WindowHandle, HotKeyId)
    End Sub

    <DllImport("user32.dll")>
    Private Shared Function RegisterHotKey(hWnd As IntPtr, id As Integer, fsModifiers As UInteger, vk As UInteger) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function UnregisterHotKey(hWnd As IntPtr, id As Integer) As Boolean
    End Function
End Class
