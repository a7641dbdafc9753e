' Stand-in for the DevExpress WinForms controls used by this program, built on Windows Forms.
' The editors' Properties objects (repository items) and the small item types they hold. A change
' to a repository item is passed on to the editor that owns it.

Namespace DevExpress.XtraEditors.Controls

    ''' <summary>
    ''' Repository items hold editor settings. The setters that call OnChanged, and the collections
    ''' passed through Watch, reach the owning editor's OnPropertiesChanged once that editor's
    ''' constructor has set OwnerEdit; the other settings are only stored.
    ''' </summary>
    Public Enum ButtonPredefines
        Combo
    End Enum

    Public Class EditorButton
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The kind is ignored, and Buttons is not watched, so no editor button is ever drawn;
        ''' DevExpress shows a button of the given kind on the editor.
        ''' </summary>
        Public Sub New(kind As ButtonPredefines)
        End Sub
    End Class

    Public Class EditorButtonCollection
        Inherits NotifyingCollection(Of EditorButton)
    End Class

    Public Class RadioGroupItem
        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub

        Public Property Value As Object
        Public Property Description As String
    End Class

    Public Class RadioGroupItemCollection
        Inherits NotifyingCollection(Of RadioGroupItem)
    End Class

    Public Class LookUpColumnInfo
        ''' <summary>
        ''' Field name and caption are dropped, and the drop-down shows only the DisplayMember text;
        ''' DevExpress shows these columns in the lookup's popup.
        ''' </summary>
        Public Sub New(fieldName As String, caption As String)
        End Sub
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits NotifyingCollection(Of LookUpColumnInfo)
    End Class

    Public Class ComboBoxItemCollection
        Inherits NotifyingCollection(Of Object)
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Mask

    Public Class MaskProperties
        ''' <summary>
        ''' The mask is stored but never applied to what is typed into a TextEdit, unlike
        ''' DevExpress, which enforces EditMask.
        ''' </summary>
        Public Property EditMask As String
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Private _readOnly As Boolean

        ''' <summary>The editor these properties belong to, told of each change.</summary>
        Friend OwnerEdit As BaseEdit

        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        Public ReadOnly Property Appearance As New AppearanceObject()

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                OnChanged()
            End Set
        End Property

        Protected Friend Sub OnChanged()
            If OwnerEdit IsNot Nothing Then OwnerEdit.OnPropertiesChanged()
        End Sub

        Protected Function Watch(Of T)(items As NotifyingCollection(Of T)) As NotifyingCollection(Of T)
            items.Changed = AddressOf OnChanged
            Return items
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemCollection
        Inherits NotifyingCollection(Of RepositoryItem)
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Private _passwordChar As Char
        Private _casing As CharacterCasing

        Public ReadOnly Property Mask As New Global.DevExpress.XtraEditors.Mask.MaskProperties()

        Public Property PasswordChar As Char
            Get
                Return _passwordChar
            End Get
            Set(value As Char)
                _passwordChar = value
                OnChanged()
            End Set
        End Property

        Public Property CharacterCasing As CharacterCasing
            Get
                Return _casing
            End Get
            Set(value As CharacterCasing)
                _casing = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Public ReadOnly Property Buttons As New EditorButtonCollection()
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit

        Private _sorted As Boolean
        Private _rows As Integer = 7
        Private ReadOnly _items As ComboBoxItemCollection

        Public Sub New()
            _items = CType(Watch(New ComboBoxItemCollection()), ComboBoxItemCollection)
        End Sub

        Public ReadOnly Property Items As ComboBoxItemCollection
            Get
                Return _items
            End Get
        End Property

        Public Property Sorted As Boolean
            Get
                Return _sorted
            End Get
            Set(value As Boolean)
                _sorted = value
                OnChanged()
            End Set
        End Property

        Public Property DropDownRows As Integer
            Get
                Return _rows
            End Get
            Set(value As Integer)
                _rows = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemButtonEdit

        Public Property IsFloatValue As Boolean = True
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit

        Private _dataSource As Object
        Private _displayMember As String = ""
        Private _valueMember As String = ""
        ''' <summary>
        ''' NullText starts empty, so a LookUpEdit with no choice shows blank; in DevExpress it
        ''' starts as "[EditValue is null]".
        ''' </summary>
        Private _nullText As String = ""

        Public ReadOnly Property Columns As New LookUpColumnInfoCollection()

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                OnChanged()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = If(value, "")
                OnChanged()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = If(value, "")
                OnChanged()
            End Set
        End Property

        Public Property NullText As String
            Get
                Return _nullText
            End Get
            Set(value As String)
                _nullText = If(value, "")
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _caption As String = "Check"

        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                OnChanged()
            End Set
        End Property

        ''' <summary>True when value stands for the checked state (equal to ValueChecked).</summary>
        Friend Function IsCheckedValue(value As Object) As Boolean
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse ValueChecked Is Nothing Then Return False
            Return Object.Equals(value, ValueChecked) OrElse String.Equals(value.ToString(), ValueChecked.ToString())
        End Function
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem

        Private _columns As Integer
        Private ReadOnly _items As RadioGroupItemCollection

        Public Sub New()
            _items = CType(Watch(New RadioGroupItemCollection()), RadioGroupItemCollection)
        End Sub

        Public ReadOnly Property Items As RadioGroupItemCollection
            Get
                Return _items
            End Get
        End Property

        Public Property Columns As Integer
            Get
                Return _columns
            End Get
            Set(value As Integer)
                _columns = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        Private _maximum As Integer = 100
        Private _showTitle As Boolean

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(value As Integer)
                _maximum = Math.Max(0, value)
                OnChanged()
            End Set
        End Property

        Public Property ShowTitle As Boolean
            Get
                Return _showTitle
            End Get
            Set(value As Boolean)
                _showTitle = value
                OnChanged()
            End Set
        End Property
    End Class

End Namespace
