' Stand-in for the DevExpress WinForms controls used by this program, built on Windows Forms.
' Appearance, look-and-feel and skin settings are accepted; only a label's or button's font and
' fore colour are passed on to the Windows Forms control. Enums list only the values the program uses.

Namespace DevExpress.Utils

    ''' <summary>
    ''' Enum and appearance types only hold values. NotifyingCollection calls Changed after each
    ''' insert, set, remove or clear, but only once for a whole AddRange.
    ''' </summary>
    Public Enum ToolTipIconType
        Hand
    End Enum

    Public Enum HorzAlignment
        [Default]
    End Enum

    Public Enum VertAlignment
        [Default]
    End Enum

    Public Enum HKeyPrefix
        [Default]
    End Enum

    Public Enum Trimming
        [Default]
    End Enum

    Public Enum WordWrap
        [Default]
    End Enum

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseFont As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property VAlignment As VertAlignment
        Public Property HotkeyPrefix As HKeyPrefix
        Public Property Trimming As Trimming
        Public Property WordWrap As WordWrap
    End Class

    Public Class AppearanceObject
        Private ReadOnly _owner As Control
        Private _font As Font
        Private _foreColor As Color

        Public Sub New()
        End Sub

        ' An appearance with an owner passes Font and ForeColor on to it.
        Friend Sub New(owner As Control)
            _owner = owner
        End Sub

        Public ReadOnly Property Options As New AppearanceOptions()
        Public ReadOnly Property TextOptions As New TextOptions()
        Public Property GradientMode As Drawing2D.LinearGradientMode
        Public Property BackColor As Color

        Public Property Font As Font
            Get
                Return If(_font, If(_owner IsNot Nothing, _owner.Font, Control.DefaultFont))
            End Get
            Set(value As Font)
                _font = value
                If _owner IsNot Nothing AndAlso value IsNot Nothing Then _owner.Font = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                If _owner IsNot Nothing AndAlso Not value.IsEmpty Then _owner.ForeColor = value
            End Set
        End Property
    End Class

    ''' <summary>Plumbing of the stand-in: a collection with AddRange that tells its owner of changes.</summary>
    Public Class NotifyingCollection(Of T)
        Inherits Collection(Of T)

        Friend Changed As Action
        Private _batch As Boolean

        Public Sub AddRange(items As T())
            _batch = True
            Try
                For Each entry In items
                    Add(entry)
                Next
            Finally
                _batch = False
            End Try
            Notify()
        End Sub

        Private Sub Notify()
            If Not _batch AndAlso Changed IsNot Nothing Then Changed()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Notify()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Notify()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Notify()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Notify()
        End Sub
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    Public Enum LookAndFeelStyle
        Skin
    End Enum

    Public Class UserLookAndFeel
        Public Property SkinName As String
        Public Property Style As LookAndFeelStyle
    End Class

    Public NotInheritable Class LookAndFeelHelper
        Private Sub New()
        End Sub

        Public Shared Sub ForceDefaultLookAndFeelChanged()
        End Sub
    End Class

End Namespace

Namespace DevExpress.Skins

    Public NotInheritable Class SkinManager
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Does nothing here, whereas in DevExpress it makes forms draw skinned title bars and
        ''' borders.
        ''' </summary>
        Public Shared Sub EnableFormSkins()
        End Sub
    End Class

End Namespace

Namespace DevExpress.UserSkins

    Public NotInheritable Class BonusSkins
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Registers no skins here, so a bonus skin name set on a look and feel changes nothing.
        ''' </summary>
        Public Shared Sub Register()
        End Sub
    End Class

End Namespace
