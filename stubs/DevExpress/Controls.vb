' Stand-in for the DevExpress WinForms controls used by this program, built on Windows Forms.
' Buttons, labels, group and panel containers, the user-control base and the style controller.

Namespace DevExpress.XtraEditors

    Public Enum ImageLocation
        [Default]
        TopCenter
        MiddleCenter
    End Enum

    Public Enum LabelAutoSizeMode
        [Default]
        Vertical
    End Enum

    ''' <summary>
    ''' This stub derives from the Windows Forms Button, so it carries all of that class's members;
    ''' DevExpress's SimpleButton is built on its own control base instead.
    ''' </summary>
    Public Class SimpleButton
        Inherits Button

        Private _imageLocation As ImageLocation

        Public Sub New()
            Appearance = New AppearanceObject(Me)
            TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject
        ''' <summary>
        ''' ToolTip, ToolTipTitle and ToolTipIconType are only stored in this stub; DevExpress shows
        ''' them as a hint when the pointer rests on the button.
        ''' </summary>
        Public Property ToolTip As String
        Public Property ToolTipTitle As String
        Public Property ToolTipIconType As ToolTipIconType

        Public Property ImageLocation As ImageLocation
            Get
                Return _imageLocation
            End Get
            Set(value As ImageLocation)
                _imageLocation = value
                Select Case value
                    Case ImageLocation.TopCenter
                        ImageAlign = ContentAlignment.TopCenter
                        TextImageRelation = TextImageRelation.ImageAboveText
                    Case ImageLocation.MiddleCenter
                        ImageAlign = ContentAlignment.MiddleCenter
                        TextImageRelation = TextImageRelation.Overlay
                    Case Else
                        ImageAlign = ContentAlignment.MiddleCenter
                        TextImageRelation = TextImageRelation.ImageBeforeText
                End Select
            End Set
        End Property

        ''' <summary>Raises Click whenever the button is enabled, shown on screen or not.</summary>
        Public Shadows Sub PerformClick()
            If Enabled Then OnClick(EventArgs.Empty)
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label

        Private _autoSizeMode As LabelAutoSizeMode

        Public Sub New()
            Appearance = New AppearanceObject(Me)
            AutoSize = True
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject

        ''' <summary>Vertical keeps the width and wraps the text; Default sizes to the text.</summary>
        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _autoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                _autoSizeMode = value
                AutoSize = (value = LabelAutoSizeMode.Default)
            End Set
        End Property
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A panel with a caption bar (text and CaptionImage) across its top.</summary>
    Public Class GroupControl
        Inherits Panel
        Implements ISupportInitialize

        Private _captionImage As Image

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Property CaptionImage As Image
            Get
                Return _captionImage
            End Get
            Set(value As Image)
                _captionImage = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property CaptionHeight As Integer
            Get
                Return Math.Max(Font.Height + 8, 22)
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim top = CaptionHeight
                Return New Rectangle(2, top, Math.Max(0, ClientSize.Width - 4), Math.Max(0, ClientSize.Height - top - 2))
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim h = CaptionHeight
            g.FillRectangle(SystemBrushes.ControlLight, 0, 0, ClientSize.Width, h)
            Dim x = 6
            If _captionImage IsNot Nothing Then
                Dim side = Math.Min(_captionImage.Height, h - 6)
                Dim width = If(_captionImage.Height = 0, side, _captionImage.Width * side \ _captionImage.Height)
                g.DrawImage(_captionImage, New Rectangle(x, (h - side) \ 2, width, side))
                x += width + 4
            End If
            Using bold As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(g, Text, bold, New Rectangle(x, 0, Math.Max(0, ClientSize.Width - x), h), ForeColor,
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            End Using
            ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XtraUserControl
        Inherits UserControl

        ''' <summary>
        ''' Appearance and LookAndFeel change nothing on screen in this stub; in DevExpress they set
        ''' the control's colours, fonts and skin.
        ''' </summary>
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel()

        ' Under Mono a layout left pending by the designer's ResumeLayout(False) is not run later.
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            PerformLayout()
        End Sub

        ' Mono scales the children of an inherited user control once per designer level, which
        ' pushes them out of the panel; the panels keep the designer's pixel layout instead.
        Public Shadows Property AutoScaleMode As AutoScaleMode
            Get
                ' Reads always give None here and assigned values are dropped, while the Windows
                ' Forms property keeps whatever mode is set.
                Return AutoScaleMode.None
            End Get
            Set(value As AutoScaleMode)
            End Set
        End Property
    End Class

    Public Class StyleController
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property LookAndFeel As New UserLookAndFeel()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
