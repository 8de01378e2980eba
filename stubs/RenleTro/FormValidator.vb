' Stand-in for the maker's form input validator (RenleTro.Windows.Forms.FormValidator).
Imports System.Windows.Forms

Namespace RenleTro.Windows.Forms

    ''' <summary>Watches controls' text and reports each change as valid or not.</summary>
    Public Class FormValidator
        Public Event ControlValidated(c As Control, isValid As Boolean)

        Private ReadOnly _notBlank As New List(Of Control)

        ''' <summary>
        ''' Watches the control: valid while its text is not blank. ControlValidated is raised now
        ''' and on every change of its text. The description is not shown by the stand-in.
        ''' </summary>
        Public Sub AddNotBlank(control As Control, description As String)
            _notBlank.Add(control)
            AddHandler control.TextChanged, Sub(sender, e) Validate(control)
            Validate(control)
        End Sub

        Public ReadOnly Property AllControlsAreValid As Boolean
            Get
                Return _notBlank.TrueForAll(Function(c) IsNotBlank(c))
            End Get
        End Property

        Private Sub Validate(control As Control)
            RaiseEvent ControlValidated(control, IsNotBlank(control))
        End Sub

        Private Shared Function IsNotBlank(control As Control) As Boolean
            Return Not String.IsNullOrWhiteSpace(control.Text)
        End Function
    End Class

End Namespace
