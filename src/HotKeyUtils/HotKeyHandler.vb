Imports System.Runtime.InteropServices

''' <summary>
''' Registers one global hotkey on a window handle of its own (a hidden control's, which Mono can
''' also destroy) and raises HotKeyPressed each time the key is pressed, until Dispose unregisters it.
''' </summary>
Public Class HotKeyHandler
    Inherits Control

    Private Const WM_HOTKEY As Integer = &H312
    Private Const MOD_ALT As Integer = &H1
    Private Const MOD_CONTROL As Integer = &H2
    Private Const MOD_SHIFT As Integer = &H4
    Private Const MOD_WIN As Integer = &H8
    Private Const HOTKEY_ID As Integer = 1

    Public Event HotKeyPressed(ByVal sender As Object, ByVal e As EventArgs)

    <DllImport("user32.dll")> Private Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    End Function

    <DllImport("user32.dll")> Private Shared Function UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
    End Function

    Public Sub New(ByVal keyCode As Integer, ByVal alt As Boolean, ByVal ctrl As Boolean, ByVal shift As Boolean, ByVal windows As Boolean)
        Dim modifiers As Integer = 0
        If alt Then modifiers = modifiers Or MOD_ALT
        If ctrl Then modifiers = modifiers Or MOD_CONTROL
        If shift Then modifiers = modifiers Or MOD_SHIFT
        If windows Then modifiers = modifiers Or MOD_WIN
        RegisterHotKey(Me.Handle, HOTKEY_ID, modifiers, keyCode)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_HOTKEY Then
            RaiseEvent HotKeyPressed(Me, EventArgs.Empty)
        End If
        MyBase.WndProc(m)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then UnregisterHotKey(Me.Handle, HOTKEY_ID)
        MyBase.Dispose(disposing)
    End Sub

End Class
