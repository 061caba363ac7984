' Stand-in for the DevComponents DotNetBar wizard control, which can't be had here. The wizard
' really pages: it shows one page at a time and has Back, Next, Finish, Cancel and Help buttons
' in its footer. Back and Next raise WizardPageChanging (cancellable, NewPage settable) and then
' WizardPageChanged; each page's button states decide which buttons are enabled.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ''' <summary>A page's say over a wizard button: Auto leaves it to the page's position.</summary>
    Public Enum eWizardButtonState
        Auto
        [True]
        [False]
    End Enum

    ''' <summary>What asked for the page change.</summary>
    Public Enum eWizardPageChangeSource
        BackButton
        NextButton
        Code
    End Enum

    Public Enum eWizardStyle
        [Default]
        Office2007
    End Enum

    Public Enum eWizardTitleImageAlignment
        Left
        Right
    End Enum

    Public Class WizardPageChangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property NewPage As WizardPage
        Public ReadOnly Property OldPage As WizardPage
        Public ReadOnly Property PageChangeSource As eWizardPageChangeSource

        Public Sub New(newPage As WizardPage, oldPage As WizardPage, source As eWizardPageChangeSource)
            Me.NewPage = newPage
            Me.OldPage = oldPage
            PageChangeSource = source
        End Sub
    End Class

    ''' <summary>Before a page change: Cancel keeps the current page, NewPage redirects the change.</summary>
    Public Class WizardCancelPageChangeEventArgs
        Inherits CancelEventArgs
        Public Property NewPage As WizardPage
        Public ReadOnly Property OldPage As WizardPage
        Public ReadOnly Property PageChangeSource As eWizardPageChangeSource

        Public Sub New(newPage As WizardPage, oldPage As WizardPage, source As eWizardPageChangeSource)
            Me.NewPage = newPage
            Me.OldPage = oldPage
            PageChangeSource = source
        End Sub
    End Class

    ''' <summary>The colours the wizard's header and footer styles set.</summary>
    Partial Public Class ElementStyle
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public Property BorderTopColor As Color
        Public Property BorderBottomColor As Color
    End Class

    Public Delegate Sub WizardPageChangeEventHandler(sender As Object, e As WizardPageChangeEventArgs)
    Public Delegate Sub WizardCancelPageChangeEventHandler(sender As Object, e As WizardCancelPageChangeEventArgs)

    ''' <summary>The wizard's pages in order; adding one puts it into the wizard.</summary>
    Public Class WizardPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of WizardPage)
        Private ReadOnly _owner As Wizard

        Friend Sub New(owner As Wizard)
            _owner = owner
        End Sub

        Public Sub AddRange(pages As WizardPage())
            For Each page As WizardPage In pages
                Add(page)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As WizardPage)
            MyBase.InsertItem(index, item)
            _owner.PageAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim page As WizardPage = Me(index)
            MyBase.RemoveItem(index)
            _owner.PageRemoved(page)
        End Sub
    End Class

    ''' <summary>One page of a wizard: a panel with its say over the wizard's buttons.</summary>
    Public Class WizardPage
        Inherits Panel

        Private _back As eWizardButtonState
        Private _next As eWizardButtonState
        Private _finish As eWizardButtonState
        Private _cancel As eWizardButtonState
        Private _help As eWizardButtonState

        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New ElementStyle
        Public ReadOnly Property StyleMouseDown As New ElementStyle
        Public ReadOnly Property StyleMouseOver As New ElementStyle
        Public Property PageTitle As String
        Public Property PageDescription As String

        Public Property BackButtonEnabled As eWizardButtonState
            Get
                Return _back
            End Get
            Set(value As eWizardButtonState)
                _back = value
                StatesChanged()
            End Set
        End Property

        Public Property NextButtonEnabled As eWizardButtonState
            Get
                Return _next
            End Get
            Set(value As eWizardButtonState)
                _next = value
                StatesChanged()
            End Set
        End Property

        Public Property FinishButtonEnabled As eWizardButtonState
            Get
                Return _finish
            End Get
            Set(value As eWizardButtonState)
                _finish = value
                StatesChanged()
            End Set
        End Property

        Public Property CancelButtonEnabled As eWizardButtonState
            Get
                Return _cancel
            End Get
            Set(value As eWizardButtonState)
                _cancel = value
                StatesChanged()
            End Set
        End Property

        Public Property HelpButtonEnabled As eWizardButtonState
            Get
                Return _help
            End Get
            Set(value As eWizardButtonState)
                _help = value
                StatesChanged()
            End Set
        End Property

        Private Sub StatesChanged()
            Dim owner As Wizard = TryCast(Parent, Wizard)
            If owner IsNot Nothing Then owner.UpdateButtons()
        End Sub
    End Class

    ''' <summary>A paging wizard: the pages above, a footer with Back, Next, Finish, Cancel and Help.</summary>
    Public Class Wizard
        Inherits UserControl

        Private ReadOnly _footer As New Panel With {.Dock = DockStyle.Bottom, .Height = 45}
        Private ReadOnly _backButton As New Button With {.Text = "< Back", .Size = New Size(75, 23)}
        Private ReadOnly _nextButton As New Button With {.Text = "Next >", .Size = New Size(75, 23)}
        Private ReadOnly _finishButton As New Button With {.Text = "Finish", .Size = New Size(75, 23)}
        Private ReadOnly _cancelButton As New Button With {.Text = "Cancel", .Size = New Size(75, 23)}
        Private ReadOnly _helpButton As New Button With {.Text = "Help", .Size = New Size(75, 23)}
        Private _selectedPage As WizardPage

        Public ReadOnly Property WizardPages As WizardPageCollection
        Public ReadOnly Property HeaderStyle As New ElementStyle
        Public ReadOnly Property FooterStyle As New ElementStyle
        Public Property HeaderHeight As Integer
        Public Property HeaderCaptionFont As Font
        Public Property HeaderDescriptionFont As Font
        Public Property HeaderDescriptionIndent As Integer
        Public Property HeaderDescriptionVisible As Boolean = True
        Public Property HeaderTitleIndent As Integer
        Public Property HeaderImageAlignment As eWizardTitleImageAlignment
        Public Property ButtonStyle As eWizardStyle
        Public Property LicenseKey As String

        ''' <summary>Raised by the buttons; Back and Next page on unless the handler cancels.</summary>
        Public Event BackButtonClick As CancelEventHandler
        Public Event NextButtonClick As CancelEventHandler
        Public Event FinishButtonClick As CancelEventHandler
        Public Event CancelButtonClick As CancelEventHandler
        Public Event HelpButtonClick As CancelEventHandler
        Public Event WizardPageChanging As WizardCancelPageChangeEventHandler
        Public Event WizardPageChanged As WizardPageChangeEventHandler

        Public Sub New()
            WizardPages = New WizardPageCollection(Me)
            _footer.Controls.AddRange(New Control() {_backButton, _nextButton, _finishButton, _cancelButton, _helpButton})
            Controls.Add(_footer)
            LayoutFooter()
            AddHandler _footer.Layout, Sub() LayoutFooter()
            AddHandler _backButton.Click, Sub() If Clicked(BackButtonClickEvent) Then NavigateBack()
            AddHandler _nextButton.Click, Sub() If Clicked(NextButtonClickEvent) Then NavigateNext()
            AddHandler _finishButton.Click, Sub() Clicked(FinishButtonClickEvent)
            AddHandler _cancelButton.Click, Sub() Clicked(CancelButtonClickEvent)
            AddHandler _helpButton.Click, Sub() Clicked(HelpButtonClickEvent)
        End Sub

        Public Property BackButtonText As String
            Get
                Return _backButton.Text
            End Get
            Set(value As String)
                _backButton.Text = value
            End Set
        End Property

        Public Property NextButtonText As String
            Get
                Return _nextButton.Text
            End Get
            Set(value As String)
                _nextButton.Text = value
            End Set
        End Property

        Public Property FinishButtonText As String
            Get
                Return _finishButton.Text
            End Get
            Set(value As String)
                _finishButton.Text = value
            End Set
        End Property

        Public Property CancelButtonText As String
            Get
                Return _cancelButton.Text
            End Get
            Set(value As String)
                _cancelButton.Text = value
            End Set
        End Property

        Public Property HelpButtonText As String
            Get
                Return _helpButton.Text
            End Get
            Set(value As String)
                _helpButton.Text = value
            End Set
        End Property

        Public Property FinishButtonTabIndex As Integer
            Get
                Return _finishButton.TabIndex
            End Get
            Set(value As Integer)
                _finishButton.TabIndex = value
            End Set
        End Property

        Public Property FooterHeight As Integer
            Get
                Return _footer.Height
            End Get
            Set(value As Integer)
                _footer.Height = value
            End Set
        End Property

        ''' <summary>The page shown; setting it pages there as a change from code.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedPage As WizardPage
            Get
                Return _selectedPage
            End Get
            Set(value As WizardPage)
                ChangePage(value, eWizardPageChangeSource.Code)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedPageIndex As Integer
            Get
                Return WizardPages.IndexOf(_selectedPage)
            End Get
            Set(value As Integer)
                ChangePage(WizardPages(value), eWizardPageChangeSource.Code)
            End Set
        End Property

        ''' <summary>Pages to the next page as the Next button does, without its click event.</summary>
        Public Function NavigateNext() As Boolean
            Return ChangePage(PageAt(SelectedPageIndex + 1), eWizardPageChangeSource.NextButton)
        End Function

        ''' <summary>Pages to the previous page as the Back button does, without its click event.</summary>
        Public Function NavigateBack() As Boolean
            Return ChangePage(PageAt(SelectedPageIndex - 1), eWizardPageChangeSource.BackButton)
        End Function

        Private Function PageAt(index As Integer) As WizardPage
            If index < 0 OrElse index >= WizardPages.Count Then Return Nothing
            Return WizardPages(index)
        End Function

        ''' <summary>Raises a button's event; False when a handler cancelled it.</summary>
        Private Function Clicked(handler As CancelEventHandler) As Boolean
            Dim e As New CancelEventArgs()
            If handler IsNot Nothing Then handler(Me, e)
            Return Not e.Cancel
        End Function

        ''' <summary>Raises WizardPageChanging, shows the page it settles on, raises WizardPageChanged.</summary>
        Private Function ChangePage(target As WizardPage, source As eWizardPageChangeSource) As Boolean
            If target Is Nothing OrElse target Is _selectedPage Then Return False
            Dim changing As New WizardCancelPageChangeEventArgs(target, _selectedPage, source)
            RaiseEvent WizardPageChanging(Me, changing)
            If changing.Cancel OrElse changing.NewPage Is Nothing OrElse Not WizardPages.Contains(changing.NewPage) Then Return False
            Dim oldPage As WizardPage = _selectedPage
            ShowPage(changing.NewPage)
            RaiseEvent WizardPageChanged(Me, New WizardPageChangeEventArgs(changing.NewPage, oldPage, source))
            Return True
        End Function

        Private Sub ShowPage(page As WizardPage)
            _selectedPage = page
            For Each p As WizardPage In WizardPages
                p.Visible = p Is page
            Next
            UpdateButtons()
        End Sub

        Friend Sub PageAdded(page As WizardPage)
            Controls.Add(page)
            If _selectedPage Is Nothing Then ShowPage(page) Else page.Visible = False
            UpdateButtons()
        End Sub

        Friend Sub PageRemoved(page As WizardPage)
            Controls.Remove(page)
            If page Is _selectedPage Then
                _selectedPage = Nothing
                If WizardPages.Count > 0 Then ShowPage(WizardPages(0))
            End If
            UpdateButtons()
        End Sub

        ''' <summary>Auto enables Back past the first page, Next before the last, Finish on the last.</summary>
        Friend Sub UpdateButtons()
            Dim page As WizardPage = _selectedPage
            Dim index As Integer = SelectedPageIndex
            If page Is Nothing Then
                For Each b As Button In New Button() {_backButton, _nextButton, _finishButton}
                    b.Enabled = False
                Next
                Return
            End If
            _backButton.Enabled = Decide(page.BackButtonEnabled, index > 0)
            _nextButton.Enabled = Decide(page.NextButtonEnabled, index < WizardPages.Count - 1)
            _finishButton.Enabled = Decide(page.FinishButtonEnabled, index = WizardPages.Count - 1)
            _cancelButton.Enabled = Decide(page.CancelButtonEnabled, True)
            _helpButton.Enabled = Decide(page.HelpButtonEnabled, True)
        End Sub

        Private Shared Function Decide(state As eWizardButtonState, automatic As Boolean) As Boolean
            If state = eWizardButtonState.Auto Then Return automatic
            Return state = eWizardButtonState.True
        End Function

        ''' <summary>Help at the left; Back, Next, Finish and Cancel from the right.</summary>
        Private Sub LayoutFooter()
            Dim top As Integer = Math.Max(0, (_footer.Height - 23) \ 2)
            _helpButton.Location = New Point(8, top)
            Dim x As Integer = _footer.Width - 8
            For Each b As Button In New Button() {_cancelButton, _finishButton, _nextButton, _backButton}
                x -= b.Width
                b.Location = New Point(x, top)
                x -= If(b Is _nextButton, 2, 8)
            Next
        End Sub
    End Class
End Namespace
