' Dialog that collects one value in txtLotQty and closes with OK only when the validator finds it
' non-blank. A caller can seed UserInput before showing it and read UserInput afterward, while
' OnLoad wires the validator so its ControlValidated event keeps btnOk enabled in step.
Imports DevExpress.XtraEditors
Imports RenleTro
Imports RenleTro.Windows.Forms

Public Class FrmInput

    Private m_Validator As FormValidator
    Private m_Input As String
    Private ReadOnly m_NumericKeypad As OnScreenKeyboardButton

    Public Property UserInput As String
        Get
            Return m_Input
        End Get
        Set(value As String)
            ' Also pushes the value into the text box so the dialog opens prefilled.
            m_Input = value
            txtLotQty.Text = m_Input
        End Set
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Validate that the incoming text is not blank.
        m_Validator = New FormValidator
        AddHandler m_Validator.ControlValidated, AddressOf m_Validator_ControlValidated

        m_Validator.AddNotBlank(txtLotQty, m_Input)

        ' Show the on screen numeric keypad.
        m_NumericKeypad.ShowKeyboard()

        ' Sets the textfield focus
        txtLotQty.Focus()
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        m_NumericKeypad.HideKeyboard()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If m_Validator.AllControlsAreValid Then
            ' Text is copied back only on a valid OK, so after Cancel UserInput still returns the
            ' seeded value.
            m_Input = txtLotQty.Text
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub m_Validator_ControlValidated(c As Control, isValid As Boolean)
        ' Checks every registered control, not just c.
        btnOk.Enabled = m_Validator.AllControlsAreValid
    End Sub
End Class
