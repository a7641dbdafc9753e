' Stand-in for the DevExpress WinForms controls used by this program, built on Windows Forms.
' The data editors: each wraps a Windows Forms control and keeps the value the program reads
' through Text / EditValue. Tooltips are accepted and not shown.

Namespace DevExpress.XtraEditors

    ''' <summary>
    ''' Each editor puts one Windows Forms control inside itself through Attach and registers itself
    ''' as OwnerEdit of its Properties item, so a change there calls OnPropertiesChanged, which
    ''' copies the settings onto the inner control or rebuilds its list. Values come in through
    ''' EditValue or Text, and IsEmpty reads Nothing and DBNull alike as empty.
    ''' </summary>
    Public Class BaseEdit
        Inherits UserControl

        Public Sub New()
            Size = New Size(100, 20)
        End Sub

        Public Property ToolTip As String
        Public Property ToolTipTitle As String
        Public Property ToolTipIconType As ToolTipIconType
        Public Property MenuManager As Object

        ''' <summary>Called by the editor's Properties when one of them changes.</summary>
        Friend Overridable Sub OnPropertiesChanged()
        End Sub

        ''' <summary>Puts the Windows Forms control that does the work inside the editor.</summary>
        Protected Sub Attach(inner As Control)
            inner.Dock = DockStyle.Fill
            Controls.Add(inner)
            AddHandler inner.KeyDown, Sub(s, e) OnKeyDown(e)
        End Sub

        Protected Shared Function IsEmpty(value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function
    End Class

    Public Class TextEdit
        Inherits BaseEdit

        Protected ReadOnly Box As New TextBox()
        Private ReadOnly _properties As RepositoryItemTextEdit

        Public Sub New()
            Me.New(New RepositoryItemTextEdit())
        End Sub

        Protected Sub New(properties As RepositoryItemTextEdit)
            _properties = properties
            properties.OwnerEdit = Me
            Attach(Box)
            AddHandler Box.TextChanged, Sub(s, e) OnTextChanged(e)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return _properties
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                Return Box.Text
            End Get
            Set(value As String)
                Box.Text = value
            End Set
        End Property

        Public Property EditValue As Object
            Get
                ' EditValue reads back the box text, so an Integer set here comes back as a String
                ' and Nothing comes back as "". In DevExpress, EditValue keeps the object that was
                ' set until the user edits it.
                Return Box.Text
            End Get
            Set(value As Object)
                Box.Text = If(IsEmpty(value), "", value.ToString())
            End Set
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            Box.ReadOnly = _properties.ReadOnly
            Box.PasswordChar = _properties.PasswordChar
            Box.CharacterCasing = _properties.CharacterCasing
        End Sub
    End Class

    Public Class MemoEdit
        Inherits TextEdit

        Public Sub New()
            MyBase.New(New RepositoryItemMemoEdit())
            Box.Multiline = True
            Box.ScrollBars = ScrollBars.Both
            ' Lines never wrap here, and there is no Properties.WordWrap to turn wrapping on; a
            ' DevExpress MemoEdit wraps words by default.
            Box.WordWrap = False
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return CType(MyBase.Properties, RepositoryItemMemoEdit)
            End Get
        End Property
    End Class

    Public Class ComboBoxEdit
        Inherits BaseEdit

        Private ReadOnly Combo As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDown}

        Public Sub New()
            Properties.OwnerEdit = Me
            Attach(Combo)
        End Sub

        Public ReadOnly Property Properties As New RepositoryItemComboBox()

        Public Overrides Property Text As String
            Get
                Return Combo.Text
            End Get
            Set(value As String)
                Combo.Text = value
            End Set
        End Property

        ''' <summary>Index in Properties.Items of the current text; -1 clears the text.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return Properties.Items.IndexOf(Combo.Text)
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Properties.Items.Count Then
                    Combo.Text = ""
                Else
                    Combo.Text = Properties.Items(value).ToString()
                End If
            End Set
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            Dim text = Combo.Text
            Combo.BeginUpdate()
            Combo.Items.Clear()
            Combo.Sorted = Properties.Sorted
            For Each item In Properties.Items
                Combo.Items.Add(item)
            Next
            Combo.MaxDropDownItems = Math.Max(1, Math.Min(100, Properties.DropDownRows))
            Combo.EndUpdate()
            Combo.Text = text
        End Sub
    End Class

    Public Class SpinEdit
        Inherits BaseEdit

        ''' <summary>
        ''' Values are clamped to this fixed range whatever the Properties say.
        ''' Properties.IsFloatValue is never read, so fractions are kept even when it is False,
        ''' while a DevExpress SpinEdit then takes whole numbers only.
        ''' </summary>
        Private ReadOnly Spin As New NumericUpDown() With {.Minimum = -1000000000D, .Maximum = 1000000000D}
        Private _value As Decimal

        Public Event ValueChanged As EventHandler

        Public Sub New()
            Properties.OwnerEdit = Me
            Attach(Spin)
            AddHandler Spin.ValueChanged, Sub(s, e) EditValue = Spin.Value
        End Sub

        Public ReadOnly Property Properties As New RepositoryItemSpinEdit()

        ''' <summary>Always a Decimal; ValueChanged is raised when it changes.</summary>
        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                Dim d As Decimal
                If Not IsEmpty(value) AndAlso Not Decimal.TryParse(value.ToString(), d) Then d = Convert.ToDecimal(value)
                d = Math.Max(Spin.Minimum, Math.Min(Spin.Maximum, d))
                If d = _value Then Return
                _value = d
                If Spin.Value <> d Then Spin.Value = d
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return _value.ToString()
            End Get
            Set(value As String)
                Dim d As Decimal
                Decimal.TryParse(value, d)
                EditValue = d
            End Set
        End Property
    End Class

    Public Class LookUpEdit
        Inherits BaseEdit

        Private ReadOnly Combo As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDown}
        Private ReadOnly Values As New List(Of Object)
        Private _value As Object
        Private _filling As Boolean

        Public Sub New()
            Properties.OwnerEdit = Me
            Attach(Combo)
            ' The text box part only shows the choice; choosing is done in the drop-down list.
            AddHandler Combo.KeyPress, Sub(s, e) e.Handled = True
            AddHandler Combo.SelectedIndexChanged, AddressOf ComboSelectedIndexChanged
        End Sub

        Public ReadOnly Property Properties As New RepositoryItemLookUpEdit()

        ''' <summary>The chosen row's ValueMember value, Nothing while nothing is chosen.</summary>
        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                ShowChoice()
            End Set
        End Property

        ''' <summary>The chosen row's DisplayMember value, or Properties.NullText.</summary>
        Public Overrides Property Text As String
            Get
                Dim i = IndexOfValue()
                Return If(i >= 0, Combo.Items(i).ToString(), Properties.NullText)
            End Get
            Set(value As String)
                Dim i = Combo.Items.IndexOf(value)
                EditValue = If(i >= 0, Values(i), Nothing)
            End Set
        End Property

        Private Sub ComboSelectedIndexChanged(sender As Object, e As EventArgs)
            If _filling OrElse Combo.SelectedIndex < 0 Then Return
            _value = Values(Combo.SelectedIndex)
        End Sub

        Private Function IndexOfValue() As Integer
            If IsEmpty(_value) Then Return -1
            For i = 0 To Values.Count - 1
                If Object.Equals(Values(i), _value) OrElse (Values(i) IsNot Nothing AndAlso Values(i).ToString() = _value.ToString()) Then Return i
            Next
            Return -1
        End Function

        Private Sub ShowChoice()
            _filling = True
            Try
                Dim i = IndexOfValue()
                If Combo.SelectedIndex <> i Then Combo.SelectedIndex = i
                If i < 0 Then Combo.Text = Properties.NullText
            Finally
                _filling = False
            End Try
        End Sub

        Private Shared Function Field(row As Object, member As String) As Object
            If String.IsNullOrEmpty(member) Then Return row
            Dim prop = TypeDescriptor.GetProperties(row).Find(member, True)
            Return If(prop Is Nothing, Nothing, prop.GetValue(row))
        End Function

        Friend Overrides Sub OnPropertiesChanged()
            _filling = True
            Try
                Combo.BeginUpdate()
                Combo.Items.Clear()
                Values.Clear()
                Dim source = Properties.DataSource
                If TypeOf source Is DataTable Then source = CType(source, DataTable).DefaultView
                Dim rows = TryCast(source, IEnumerable)
                If rows IsNot Nothing Then
                    Dim display = If(Properties.DisplayMember <> "", Properties.DisplayMember, Properties.ValueMember)
                    For Each row In rows
                        Values.Add(Field(row, Properties.ValueMember))
                        Combo.Items.Add(If(Field(row, display), "").ToString())
                    Next
                End If
                Combo.EndUpdate()
            Finally
                _filling = False
            End Try
            ShowChoice()
        End Sub
    End Class

    Public Class CheckEdit
        Inherits BaseEdit

        Private ReadOnly Box As New CheckBox() With {.AutoCheck = False}

        Public Sub New()
            Properties.OwnerEdit = Me
            Attach(Box)
            Box.Text = Properties.Caption
            AddHandler Box.Click, AddressOf BoxClick
        End Sub

        Public ReadOnly Property Properties As New RepositoryItemCheckEdit()

        ' Click is raised while Checked still holds the state before the click, then the box toggles.
        Private Sub BoxClick(sender As Object, e As EventArgs)
            OnClick(e)
            Checked = Not Checked
        End Sub

        Public Property Checked As Boolean
            Get
                Return Box.Checked
            End Get
            Set(value As Boolean)
                Box.Checked = value
            End Set
        End Property

        ''' <summary>Properties.ValueChecked or ValueUnchecked (True/False unless set, e.g. "Y"/"N").</summary>
        Public Property EditValue As Object
            Get
                Return If(Checked, Properties.ValueChecked, Properties.ValueUnchecked)
            End Get
            Set(value As Object)
                Checked = Properties.IsCheckedValue(value)
            End Set
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            Box.Text = Properties.Caption
            Width = Width
        End Sub

        ' Never narrower than its caption, so the caption is not cut off.
        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            If Box IsNot Nothing Then width = Math.Max(width, Box.PreferredSize.Width)
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub
    End Class

    Public Class RadioGroup
        Inherits BaseEdit

        Private ReadOnly Buttons As New List(Of RadioButton)
        Private _index As Integer = -1
        Private _value As Object

        Public Sub New()
            Properties.OwnerEdit = Me
        End Sub

        Public ReadOnly Property Properties As New RepositoryItemRadioGroup()

        ''' <summary>Index of the checked item, -1 for none.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return _index
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Properties.Items.Count Then
                    _index = -1
                    _value = Nothing
                Else
                    _index = value
                    _value = Properties.Items(value).Value
                End If
                ShowChecked()
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                _index = -1
                For i = 0 To Properties.Items.Count - 1
                    Dim itemValue = Properties.Items(i).Value
                    If Object.Equals(itemValue, value) OrElse (Not IsEmpty(value) AndAlso itemValue IsNot Nothing AndAlso itemValue.ToString() = value.ToString()) Then
                        _index = i
                        Exit For
                    End If
                Next
                ShowChecked()
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return If(IsEmpty(_value), "", _value.ToString())
            End Get
            Set(value As String)
                EditValue = value
            End Set
        End Property

        Private Sub ShowChecked()
            For i = 0 To Buttons.Count - 1
                If i <> _index Then Buttons(i).Checked = False
            Next
            If _index >= 0 AndAlso _index < Buttons.Count Then Buttons(_index).Checked = True
        End Sub

        Friend Overrides Sub OnPropertiesChanged()
            If Buttons.Count <> Properties.Items.Count OrElse Not Buttons.Select(Function(b) b.Text).SequenceEqual(Properties.Items.Select(Function(item) item.Description)) Then
                For Each b In Buttons
                    Controls.Remove(b)
                    b.Dispose()
                Next
                Buttons.Clear()
                For i = 0 To Properties.Items.Count - 1
                    Dim index = i
                    Dim b As New RadioButton() With {.Text = Properties.Items(i).Description, .AutoCheck = False}
                    AddHandler b.Click, Sub(s, e)
                                            If Not Properties.ReadOnly Then SelectedIndex = index
                                        End Sub
                    Buttons.Add(b)
                    Controls.Add(b)
                Next
                ShowChecked()
            End If
            PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' Layout can run from the base constructor, before the fields here are set.
            If Buttons Is Nothing OrElse Buttons.Count = 0 Then Return
            Dim columns = If(Properties.Columns > 0, Math.Min(Properties.Columns, Buttons.Count), Buttons.Count)
            Dim rows = (Buttons.Count + columns - 1) \ columns
            Dim w = ClientSize.Width \ columns, h = ClientSize.Height \ rows
            For i = 0 To Buttons.Count - 1
                Buttons(i).SetBounds((i Mod columns) * w + 2, (i \ columns) * h, w - 2, h)
            Next
        End Sub
    End Class

    Public Class ProgressBarControl
        Inherits BaseEdit

        Private _position As Integer

        Public Sub New()
            Properties.OwnerEdit = Me
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            Height = 18
        End Sub

        Public ReadOnly Property Properties As New RepositoryItemProgressBar()

        ''' <summary>Kept between 0 and Properties.Maximum; going past either end is not an error.</summary>
        Public Property Position As Integer
            Get
                Return _position
            End Get
            Set(value As Integer)
                _position = Math.Max(0, Math.Min(Properties.Maximum, value))
                Invalidate()
            End Set
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            Position = _position
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Dim r = ClientRectangle
            g.FillRectangle(SystemBrushes.Window, r)
            Dim fraction = If(Properties.Maximum > 0, _position / Properties.Maximum, 0)
            g.FillRectangle(SystemBrushes.Highlight, 1, 1, CInt((r.Width - 2) * fraction), r.Height - 2)
            ControlPaint.DrawBorder(g, r, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            If Properties.ShowTitle Then
                TextRenderer.DrawText(g, CInt(fraction * 100) & "%", Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub
    End Class

End Namespace
