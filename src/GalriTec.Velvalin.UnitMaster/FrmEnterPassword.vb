''' <summary>
''' Asks for the options password. OK returns DialogResult.OK and Password holds the typed text
''' (the caller hashes and compares it); Cancel returns Cancel.
''' </summary>
Public Class FrmEnterPassword

    ''' <summary>
    ''' The text typed in the password box.
    ''' </summary>
    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Text
        End Get
    End Property

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
