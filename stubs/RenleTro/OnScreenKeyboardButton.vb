' Stand-in for the maker's on-screen keyboard button (RenleTro.OnScreenKeyboardButton). The
' real one opens the operating system's touch keyboard, a host program; this stand-in opens
' nothing: ShowKeyboard and HideKeyboard do nothing.
Imports System.Windows.Forms

Namespace RenleTro

    Public Class OnScreenKeyboardButton
        Inherits Button

        ''' <summary>The control that gets the focus when the button is clicked.</summary>
        Public Property FocusControl As Control

        Public Sub ShowKeyboard()
        End Sub

        Public Sub HideKeyboard()
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If FocusControl IsNot Nothing Then FocusControl.Focus()
            ShowKeyboard()
        End Sub
    End Class

End Namespace
