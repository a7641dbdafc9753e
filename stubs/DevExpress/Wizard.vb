' Stand-in for the DevExpress WinForms controls used by this program, built on Windows Forms.
' The wizard: one page at a time under a header with the page's title and description, and
' Back, Next, Finish and Cancel buttons below; Finish and Cancel close the form that holds it.

Namespace DevExpress.XtraWizard

    Public Class BaseWizardPage
        Inherits Panel

        Private _descriptionText As String = ""

        Public Property DescriptionText As String
            Get
                Return _descriptionText
            End Get
            Set(value As String)
                _descriptionText = value
                RefreshWizard()
            End Set
        End Property

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                RefreshWizard()
            End Set
        End Property

        ''' <summary>The line shown under the title in the wizard's header.</summary>
        Friend Overridable ReadOnly Property HeaderText As String
            Get
                Return DescriptionText
            End Get
        End Property

        Protected Sub RefreshWizard()
            Dim wizard = TryCast(Parent, WizardControl)
            If wizard IsNot Nothing Then wizard.ShowPage()
        End Sub
    End Class

    Public Class WizardPage
        Inherits BaseWizardPage
    End Class

    Public Class WelcomeWizardPage
        Inherits BaseWizardPage

        Private _introductionText As String = ""

        Public Sub New()
            Text = "Welcome to the Wizard"
        End Sub

        Public Property IntroductionText As String
            Get
                Return _introductionText
            End Get
            Set(value As String)
                _introductionText = value
                RefreshWizard()
            End Set
        End Property

        Friend Overrides ReadOnly Property HeaderText As String
            Get
                Return IntroductionText
            End Get
        End Property
    End Class

    Public Class CompletionWizardPage
        Inherits BaseWizardPage

        Private _finishText As String = ""

        Public Sub New()
            Text = "Completing the Wizard"
        End Sub

        Public Property FinishText As String
            Get
                Return _finishText
            End Get
            Set(value As String)
                _finishText = value
                RefreshWizard()
            End Set
        End Property

        Friend Overrides ReadOnly Property HeaderText As String
            Get
                Return FinishText
            End Get
        End Property
    End Class

    Public Class WizardPageCollection
        Inherits NotifyingCollection(Of BaseWizardPage)
    End Class

    Public Class WizardControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly Header As New Panel() With {.Dock = DockStyle.Top, .Height = 70, .BackColor = SystemColors.Window}
        Private ReadOnly TitleLabel As New Label() With {.Location = New Point(12, 8), .AutoSize = True}
        Private ReadOnly DescriptionLabel As New Label() With {.Location = New Point(24, 30), .AutoSize = False}
        Private ReadOnly Footer As New Panel() With {.Dock = DockStyle.Bottom, .Height = 44}
        Private ReadOnly BackButton As New Button() With {.Text = "< Back"}
        Private ReadOnly NextButton As New Button() With {.Text = "Next >"}
        Private ReadOnly FinishButton As New Button() With {.Text = "Finish"}
        Private ReadOnly CancelButton As New Button() With {.Text = "Cancel"}
        Private _selectedPage As BaseWizardPage

        Public Sub New()
            Size = New Size(500, 400)
            Header.Controls.Add(TitleLabel)
            Header.Controls.Add(DescriptionLabel)
            TitleLabel.Font = New Font(Control.DefaultFont.FontFamily, 10, FontStyle.Bold)
            For Each b In {BackButton, NextButton, FinishButton, CancelButton}
                b.Size = New Size(80, 26)
                b.Anchor = AnchorStyles.Top Or AnchorStyles.Right
                Footer.Controls.Add(b)
            Next
            Controls.Add(Header)
            Controls.Add(Footer)
            Pages.Changed = AddressOf ShowPage
            ' None of these clicks raises an event, unlike the DevExpress WizardControl, which
            ' raises PrevClick, NextClick, FinishClick and CancelClick and lets handlers cancel a
            ' step; this stub changes the page or closes the form directly.
            AddHandler BackButton.Click, Sub(s, e) StepBy(-1)
            AddHandler NextButton.Click, Sub(s, e) StepBy(1)
            AddHandler FinishButton.Click, Sub(s, e) CloseForm()
            AddHandler CancelButton.Click, Sub(s, e) CloseForm()
        End Sub

        Public ReadOnly Property Pages As New WizardPageCollection()

        Public Property SelectedPage As BaseWizardPage
            Get
                Return _selectedPage
            End Get
            Set(value As BaseWizardPage)
                _selectedPage = value
                ShowPage()
            End Set
        End Property

        Private Sub StepBy(offset As Integer)
            Dim index = Pages.IndexOf(_selectedPage) + offset
            If index >= 0 AndAlso index < Pages.Count Then SelectedPage = Pages(index)
        End Sub

        Private Sub CloseForm()
            Dim form = FindForm()
            If form IsNot Nothing Then form.Close()
        End Sub

        ''' <summary>Shows the selected page alone and sets the header and buttons for it.</summary>
        Friend Sub ShowPage()
            If (_selectedPage Is Nothing OrElse Not Pages.Contains(_selectedPage)) AndAlso Pages.Count > 0 Then _selectedPage = Pages(0)
            For Each c As Control In Controls
                If TypeOf c Is BaseWizardPage Then c.Visible = c Is _selectedPage
            Next
            Dim index = Pages.IndexOf(_selectedPage)
            Dim last = index >= 0 AndAlso index = Pages.Count - 1
            TitleLabel.Text = If(_selectedPage Is Nothing, "", _selectedPage.Text)
            DescriptionLabel.Text = If(_selectedPage Is Nothing, "", _selectedPage.HeaderText)
            BackButton.Enabled = index > 0
            NextButton.Enabled = Not last
            FinishButton.Enabled = last
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is BaseWizardPage Then
                e.Control.Dock = DockStyle.Fill
                ' At the front of the z-order a filling control is docked last, inside header and footer.
                e.Control.BringToFront()
                ShowPage()
            End If
        End Sub

        ' Under Mono a layout left pending by the designer's ResumeLayout(False) is not run later.
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            DescriptionLabel.Size = New Size(Math.Max(0, Header.Width - 36), Header.Height - 34)
            Dim x = Footer.Width - 10
            For Each b In {CancelButton, FinishButton, NextButton, BackButton}
                x -= b.Width + 6
                b.Location = New Point(x, 9)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
