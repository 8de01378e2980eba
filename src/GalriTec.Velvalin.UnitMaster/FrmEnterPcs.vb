''' <summary>
''' Asks for a piece count. OK returns DialogResult.OK and UserInput holds the typed text (the
''' caller converts it to a number and refuses zero or text that is not a number); Cancel returns
''' Cancel.
''' </summary>
Public Class FrmEnterPcs

    ''' <summary>
    ''' The piece count as typed.
    ''' </summary>
    Public ReadOnly Property UserInput As String
        Get
            Return txtPcs.Text.Trim()
        End Get
    End Property

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
