' Stand-in for the DevExpress TextEdit editor and its Properties the input form uses, written on
' System.Windows.Forms.TextBox. ReadOnly, the appearance font and horizontal alignment apply;
' AllowNullInput and the mask settings are kept as given (no masking).
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    Public Class TextEdit
        Inherits TextBox

        Public ReadOnly Property Properties As RepositoryItemTextEdit

        Public Sub New()
            Properties = New RepositoryItemTextEdit(Me)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Mask settings: each named value kept as given.</summary>
    Public Class MaskSettings
        Private ReadOnly _values As New Dictionary(Of String, Object)

        Public Sub [Set](name As String, value As Object)
            _values(If(name, "")) = value
        End Sub
    End Class

    ''' <summary>The settings of a TextEdit; applied to it as they are set and at EndInit.</summary>
    Public Class RepositoryItemTextEdit
        Implements ISupportInitialize

        Private ReadOnly _owner As TextBox
        Private _initializing As Boolean
        Private _readOnly As Boolean

        Public Property AllowNullInput As DefaultBoolean
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property MaskSettings As New MaskSettings

        Friend Sub New(owner As TextBox)
            _owner = owner
            AddHandler Appearance.Changed, Sub() Apply()
        End Sub

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                Apply()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Apply()
        End Sub

        Private Sub Apply()
            If _initializing Then Return
            _owner.ReadOnly = _readOnly
            If Appearance.Font IsNot Nothing Then _owner.Font = Appearance.Font
            If Not Appearance.BackColor.IsEmpty Then _owner.BackColor = Appearance.BackColor
            If Not Appearance.ForeColor.IsEmpty Then _owner.ForeColor = Appearance.ForeColor
            Select Case Appearance.TextOptions.HAlignment
                Case HorzAlignment.Center : _owner.TextAlign = HorizontalAlignment.Center
                Case HorzAlignment.Far : _owner.TextAlign = HorizontalAlignment.Right
                Case Else : _owner.TextAlign = HorizontalAlignment.Left
            End Select
        End Sub
    End Class

End Namespace
