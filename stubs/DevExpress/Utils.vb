' Stand-in for the DevExpress.Utils and DevExpress.LookAndFeel parts the forms use:
' DefaultBoolean, HorzAlignment, VertAlignment, appearance objects and LookAndFeel.
Imports System.Drawing

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    ''' <summary>Which appearance values the owner should use (kept as set).</summary>
    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Friend Owner As AppearanceObject
        Private _h As HorzAlignment

        Public Property HAlignment As HorzAlignment
            Get
                Return _h
            End Get
            Set(value As HorzAlignment)
                _h = value
                Owner?.OnChanged()
            End Set
        End Property
    End Class

    ''' <summary>Colours, font and text alignment of a part; raises Changed when one is set.
    ''' A value that was set (not Empty/Nothing) is the one the owner shows.</summary>
    Public Class AppearanceObject
        Private _back As Color = Color.Empty
        Private _fore As Color = Color.Empty
        Private _font As Font

        Public Event Changed As EventHandler

        Public Sub New()
            TextOptions = New TextOptions With {.Owner = Me}
        End Sub

        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As TextOptions

        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                _back = value
                OnChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value
                OnChanged()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                OnChanged()
            End Set
        End Property

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    ''' <summary>Skin settings; only the flag the designer sets, kept.</summary>
    Public Class UserLookAndFeel
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class

End Namespace
