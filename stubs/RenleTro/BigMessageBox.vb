' Stand-in for the maker's large-font message box (RenleTro.Windows.Forms.BigMessageBox).
' It is a real modal Form: a test can find it in Application.OpenForms (Name "BigMessageBox")
' and answer it with PerformClick on one of its buttons (btnOK, btnCancel, btnYes, btnNo,
' btnAbort, btnRetry, btnIgnore).
Imports System.Drawing
Imports System.Windows.Forms

Namespace RenleTro.Windows.Forms

    Public NotInheritable Class BigMessageBox
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Shows a modal message box and returns the button pressed. A caption that is not text
        ''' (0, Nothing, an enum value) shows no caption. A buttons value with MsgBoxStyle-style
        ''' icon or default-button bits (e.g. MsgBoxStyle.Exclamation) supplies them when the
        ''' icon / default button arguments do not.
        ''' </summary>
        Public Shared Function Show(text As String,
                                    caption As Object,
                                    buttons As MessageBoxButtons,
                                    Optional icon As MessageBoxIcon = MessageBoxIcon.None,
                                    Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1,
                                    Optional options As MessageBoxOptions = 0) As DialogResult
            Dim style As Integer = CInt(buttons)
            Dim realButtons As MessageBoxButtons = CType(style And &H7, MessageBoxButtons)
            If icon = MessageBoxIcon.None Then icon = CType(style And &H70, MessageBoxIcon)
            If defaultButton = MessageBoxDefaultButton.Button1 Then defaultButton = CType(style And &H300, MessageBoxDefaultButton)
            Dim title As String = If(TypeOf caption Is String, CStr(caption), String.Empty)

            Using dlg As New BigMessageBoxForm(text, title, realButtons, icon, defaultButton)
                Return dlg.ShowDialog()
            End Using
        End Function
    End Class

    ''' <summary>The dialog BigMessageBox.Show displays.</summary>
    Public Class BigMessageBoxForm
        Inherits Form

        Private ReadOnly _message As Label

        Public ReadOnly Property MessageText As String
            Get
                Return _message.Text
            End Get
        End Property

        Public Sub New(text As String, caption As String, buttons As MessageBoxButtons,
                       icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton)
            Name = "BigMessageBox"
            Me.Text = caption
            Font = New Font(FontFamily.GenericSansSerif, 16.0F)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ControlBox = False
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            TopMost = True

            ' Laid out by hand (measured text), which Mono and .NET size alike.
            Const pad As Integer = 24, gap As Integer = 16, buttonW As Integer = 140, buttonH As Integer = 52
            Dim sysIcon As Icon = IconFor(icon)
            Dim iconW As Integer = If(sysIcon Is Nothing, 0, 48 + gap)
            Dim textSize As Size = TextRenderer.MeasureText(If(text, String.Empty), Font, New Size(800, 0), TextFormatFlags.WordBreak)
            If sysIcon IsNot Nothing Then
                Controls.Add(New PictureBox With {.Image = sysIcon.ToBitmap(), .SizeMode = PictureBoxSizeMode.StretchImage, .Bounds = New Rectangle(pad, pad, 48, 48)})
            End If
            _message = New Label With {.Name = "lblMessage", .AutoSize = False, .Text = text, .Bounds = New Rectangle(pad + iconW, pad, textSize.Width + 8, textSize.Height + 8)}
            Controls.Add(_message)

            Dim results As DialogResult() = ResultsFor(buttons)
            Dim barW As Integer = results.Length * buttonW + (results.Length - 1) * gap
            Dim contentW As Integer = Math.Max(Math.Max(iconW + _message.Width, barW), 320)
            Dim top As Integer = pad + Math.Max(_message.Height, If(sysIcon Is Nothing, 0, 48)) + pad
            ClientSize = New Size(contentW + 2 * pad, top + buttonH + pad)
            Dim made As New List(Of Button)
            For i As Integer = 0 To results.Length - 1
                Dim b As New Button With {.Name = "btn" & results(i).ToString(), .Text = results(i).ToString(), .DialogResult = results(i),
                                          .Bounds = New Rectangle(pad + contentW - barW + i * (buttonW + gap), top, buttonW, buttonH)}
                Controls.Add(b)
                made.Add(b)
            Next

            Dim index As Integer = CInt(defaultButton) \ &H100
            If index >= made.Count Then index = 0
            AcceptButton = made(index)
            ActiveControl = made(index)
            ' Esc answers Cancel or No where offered, otherwise the only button.
            Dim cancel As Button = made.Find(Function(b) b.DialogResult = DialogResult.Cancel OrElse b.DialogResult = DialogResult.No)
            CancelButton = If(cancel, If(made.Count = 1, made(0), Nothing))
        End Sub

        Private Shared Function ResultsFor(buttons As MessageBoxButtons) As DialogResult()
            Select Case buttons
                Case MessageBoxButtons.OKCancel : Return {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : Return {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
                Case MessageBoxButtons.YesNoCancel : Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : Return {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.RetryCancel : Return {DialogResult.Retry, DialogResult.Cancel}
                Case Else : Return {DialogResult.OK}
            End Select
        End Function

        Private Shared Function IconFor(icon As MessageBoxIcon) As Icon
            Select Case icon
                Case MessageBoxIcon.Hand : Return SystemIcons.Error
                Case MessageBoxIcon.Question : Return SystemIcons.Question
                Case MessageBoxIcon.Exclamation : Return SystemIcons.Warning
                Case MessageBoxIcon.Asterisk : Return SystemIcons.Information
                Case Else : Return Nothing
            End Select
        End Function
    End Class

End Namespace
