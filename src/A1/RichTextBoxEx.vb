' Subclasses the WinForms RichTextBox so each instance turns on the Rich Edit dual-font language
' option when built. It reads the control's current language options and writes them back with
' that bit added, using user32 SendMessage.
Option Strict On
Imports A0
Imports System.Runtime.InteropServices

Namespace Global.A1
Friend Class RichTextBoxEx
    Inherits System.Windows.Forms.RichTextBox

    Private Const IMF_DUALFONT As Integer = 128
    Private Const WM_USER As Integer = 1024
    Private Const EM_SETLANGOPTIONS As Integer = &H478
    Private Const EM_GETLANGOPTIONS As Integer = &H479

    <DllImport("user32.dll", _
        CharSet:=CharSet.Auto, _
        SetLastError:=True)> _
    Private Shared Function SendMessage( _
            ByVal hWnd As IntPtr, _
            ByVal msg As Integer, _
            ByVal wParam As Integer, _
            ByVal lParam As Integer) _
                As Integer
    End Function

    Friend Sub New()
        MyBase.New()

        ' The get message returns the language options; the set message takes them, with
        ' IMF_DUALFONT added, as its lParam.
        Dim langOptions As Integer
        ' Reading Me.Handle forces the window handle to be created inside the constructor, so both
        ' messages go to a live control.
        langOptions = SendMessage(Me.Handle, EM_GETLANGOPTIONS, 0, 0)
        langOptions = langOptions Or RichTextBoxEx.IMF_DUALFONT
        SendMessage(Me.Handle, EM_SETLANGOPTIONS, 0, langOptions)
    End Sub
End Class
End Namespace
