' Stand-in for the DevExpress WinForms controls used by this program, built on Windows Forms.
' The tab control (a Windows Forms TabControl; PageVisible=False takes a page's tab away), the
' tabbed MDI manager (plain MDI children: it only keeps MdiParent) and the grid (a DataGridView).

Namespace DevExpress.XtraTab

    Public Enum TabHeaderLocation
        Top
        Bottom
    End Enum

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private _headerLocation As TabHeaderLocation

        Public Property HeaderLocation As TabHeaderLocation
            Get
                Return _headerLocation
            End Get
            Set(value As TabHeaderLocation)
                _headerLocation = value
                Alignment = If(value = TabHeaderLocation.Bottom, TabAlignment.Bottom, TabAlignment.Top)
            End Set
        End Property

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                SelectedTab = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits TabPage

        Private _pageVisible As Boolean = True
        Private _owner As TabControl

        ''' <summary>False removes the page's tab from its tab control; True puts it back.</summary>
        Public Property PageVisible As Boolean
            Get
                Return _pageVisible
            End Get
            Set(value As Boolean)
                If value = _pageVisible Then Return
                _pageVisible = value
                If Not value Then
                    _owner = TryCast(Parent, TabControl)
                    If _owner IsNot Nothing Then _owner.TabPages.Remove(Me)
                ElseIf _owner IsNot Nothing AndAlso Parent Is Nothing Then
                    _owner.TabPages.Add(Me)
                End If
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraTabbedMdi

    Public Class XtraTabbedMdiManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property MdiParent As Form

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid

    ''' <summary>A read-only grid showing its DataSource (e.g. a DataTable).</summary>
    Public Class GridControl
        Inherits DataGridView

        Public Sub New()
            [ReadOnly] = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
        End Sub
    End Class

End Namespace
