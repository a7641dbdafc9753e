' Stand-in for the DevExpress WinForms controls used by this program, built on Windows Forms.
' Bar items and the ribbon: the ribbon is a tab per page, a box per group and a button per linked
' BarButtonItem (its click raises ItemClick); a BarEditItem with a RepositoryItemCheckEdit is a
' check box whose state is its EditValue. The status bar is a plain panel of its linked items.

Namespace DevExpress.XtraBars

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    ''' <summary>
    ''' Carries no data in this stub; the DevExpress ItemClickEventArgs also gives the clicked Item
    ''' and Link, so handlers that read them will not compile against it.
    ''' </summary>
    Public Class ItemClickEventArgs
        Inherits EventArgs
    End Class

    Public Enum BarItemLinkAlignment
        [Default]
        Right
    End Enum

    Public Class BarItemAppearances
        Public ReadOnly Property Normal As New AppearanceObject()
        Public ReadOnly Property Disabled As New AppearanceObject()
    End Class

    Public Class BarItem
        Inherits Component

        Public Property Caption As String = ""
        Public Property Id As Integer
        Public Property Name As String
        Public Property Glyph As Image
        Public Property LargeGlyph As Image
        Public Property Alignment As BarItemLinkAlignment
        Public ReadOnly Property ItemAppearance As New BarItemAppearances()

        Public Event ItemClick As ItemClickEventHandler

        Public Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs())
        End Sub

        ''' <summary>Makes the Windows Forms control that shows this item in the ribbon or status bar.</summary>
        Friend Overridable Function CreateLinkControl() As Control
            Dim button As New Button() With {.Text = Caption.Replace("&&", "&"), .UseMnemonic = False,
                .Size = New Size(110, 72), .TextImageRelation = TextImageRelation.ImageAboveText}
            Dim image = If(LargeGlyph, Glyph)
            If image IsNot Nothing Then button.Image = New Bitmap(image, New Size(32, 32))
            AddHandler button.Click, Sub(s, e) PerformClick()
            Return button
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class BarEditItem
        Inherits BarItem

        Private _editValue As Object
        Private ReadOnly _boxes As New List(Of CheckBox)

        Public Property Edit As RepositoryItem

        Public Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                _editValue = value
                For Each box In _boxes
                    box.Checked = IsChecked()
                Next
            End Set
        End Property

        Private Function IsChecked() As Boolean
            Dim check = TryCast(Edit, RepositoryItemCheckEdit)
            Return check IsNot Nothing AndAlso check.IsCheckedValue(_editValue)
        End Function

        Friend Overrides Function CreateLinkControl() As Control
            Dim check = TryCast(Edit, RepositoryItemCheckEdit)
            ' Any editor other than a check edit falls back to a plain button here, whereas
            ' DevExpress places the item's own editor in the bar.
            If check Is Nothing Then Return MyBase.CreateLinkControl()
            Dim box As New CheckBox() With {.Text = Caption, .AutoSize = True, .Checked = IsChecked()}
            AddHandler box.CheckedChanged, Sub(s, e)
                                               If box.Checked <> IsChecked() Then EditValue = If(box.Checked, check.ValueChecked, check.ValueUnchecked)
                                           End Sub
            _boxes.Add(box)
            Return box
        End Function
    End Class

    Public Class BarItems
        Inherits NotifyingCollection(Of BarItem)
    End Class

    Public Class BarItemLinkCollection
        Inherits NotifyingCollection(Of BarItem)
    End Class

    Public Class BarManagerProperties
        Public Property DefaultGlyphSize As Size
        Public Property DefaultLargeGlyphSize As Size
    End Class

    Public Class BarAndDockingController
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property LookAndFeel As New UserLookAndFeel()
        Public ReadOnly Property PropertiesBar As New BarManagerProperties()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class DefaultBarAndDockingController
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Controller As New BarAndDockingController()
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    ''' <summary>
    ''' Only two ribbon styles exist here, and setting RibbonStyle changes nothing about how this
    ''' stub draws; in DevExpress the style sets the ribbon's look.
    ''' </summary>
    Public Enum RibbonControlStyle
        [Default]
        Office2010
    End Enum

    Public Class RibbonForm
        Inherits Form

        Public Property Ribbon As RibbonControl
        Public Property StatusBar As RibbonStatusBar
    End Class

    Public Class RibbonPageGroup
        Inherits Component

        Public Property Name As String
        Public Property Text As String = ""
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection()
    End Class

    Public Class RibbonPageGroupCollection
        Inherits NotifyingCollection(Of RibbonPageGroup)
    End Class

    Public Class RibbonPage
        Inherits Component

        Public Property Name As String
        Public Property Text As String = ""
        Public ReadOnly Property Groups As New RibbonPageGroupCollection()
    End Class

    Public Class RibbonPageCollection
        Inherits NotifyingCollection(Of RibbonPage)
    End Class

    Public Class RibbonControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly Tabs As New TabControl() With {.Dock = DockStyle.Fill}

        Public Sub New()
            Dock = DockStyle.Top
            Height = 140
            Controls.Add(Tabs)
        End Sub

        Public Property ApplicationButtonText As String
        Public ReadOnly Property ExpandCollapseItem As BarItem = New BarButtonItem()
        Public ReadOnly Property Items As New BarItems()
        Public Property MaxItemId As Integer
        Public ReadOnly Property Pages As New RibbonPageCollection()
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection()
        Public Property RibbonStyle As RibbonControlStyle
        Public Property StatusBar As RibbonStatusBar

        ' The tabs are built when the control is first shown, after the designer has linked all items.
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            ' Pages, groups or links added after the control is first created never appear, unlike
            ' the DevExpress ribbon, which updates as its collections change.
            Tabs.TabPages.Clear()
            For Each page In Pages
                Dim tab As New TabPage(page.Text)
                Dim x = 4
                For Each group In page.Groups
                    Dim box As New GroupBox() With {.Text = group.Text, .Location = New Point(x, 2)}
                    Dim bx = 6
                    For Each item In group.ItemLinks
                        Dim c = item.CreateLinkControl()
                        c.Location = New Point(bx, 18)
                        box.Controls.Add(c)
                        bx += c.Width + 4
                    Next
                    box.Size = New Size(Math.Max(bx + 2, 90), 96)
                    tab.Controls.Add(box)
                    x += box.Width + 4
                Next
                Tabs.TabPages.Add(tab)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RibbonStatusBar
        Inherits Panel

        Public Sub New()
            Dock = DockStyle.Bottom
            Height = 30
            BorderStyle = BorderStyle.FixedSingle
        End Sub

        Public ReadOnly Property ItemLinks As New BarItemLinkCollection()
        Public Property Ribbon As RibbonControl

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            Controls.Clear()
            For Each item In ItemLinks
                Dim c = item.CreateLinkControl()
                c.Dock = If(item.Alignment = BarItemLinkAlignment.Right, DockStyle.Right, DockStyle.Left)
                Controls.Add(c)
            Next
        End Sub
    End Class

End Namespace
