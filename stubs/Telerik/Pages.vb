' Stands in for Telerik UI for WinForms: page view (shown as tabs in every view mode) and wizard.
Imports System.Collections.ObjectModel
Imports Telerik.WinControls
Imports Telerik.WinControls.Localization

Namespace Telerik.WinControls.UI
    Public Enum PageViewMode
        Strip
        Outlook
    End Enum
    Public Enum StripViewButtons
        All = -1
    End Enum
    Public Enum StripViewItemAlignment
        Near
    End Enum
    Public Enum StripViewItemFitMode
        Fill = 1
        ShrinkAndFill = 3
    End Enum
    Public Enum StripViewAlignment
        Left = 1
    End Enum
    Public Enum PageViewItemSizeMode
        EqualHeight = 2
    End Enum
    Public Enum PageViewContentOrientation
        Auto
        Horizontal
    End Enum

    Public Class RadPageViewElement
        Inherits RadElement
        Public Property ItemSizeMode As PageViewItemSizeMode
        Public Property ItemContentOrientation As PageViewContentOrientation
        Public Property ItemBorderAndFillOrientation As PageViewContentOrientation
    End Class

    Public Class RadPageViewStripElement
        Inherits RadPageViewElement
        Public Property StripButtons As StripViewButtons
        Public Property ItemAlignment As StripViewItemAlignment
        Public Property ItemFitMode As StripViewItemFitMode
        Public Property StripAlignment As StripViewAlignment
    End Class

    Public Class RadPageViewPage
        Inherits TabPage
        Public Property Image As Image
    End Class

    Public Class RadPageView
        Inherits TabControl
        Implements ISupportInitialize
        Private ReadOnly _strip As New RadPageViewStripElement
        Public Property ThemeName As String
        Public Property ViewMode As PageViewMode
        Public Event SelectedPageChanged As EventHandler
        ''' <summary>
        ''' Always hands back the one strip element, whatever ViewMode holds. Telerik's RadPageView
        ''' gives the element of its current view mode, an outlook element in Outlook mode.
        ''' </summary>
        Public Function GetChildAt(index As Integer) As RadElement
            Return {_strip}(index)
        End Function
        Public Property SelectedPage As RadPageViewPage
            Get
                Return CType(SelectedTab, RadPageViewPage)
            End Get
            Set(value As RadPageViewPage)
                SelectedTab = value
                Changed()
            End Set
        End Property
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Changed()
        End Sub
        Private _last As TabPage
        Private Sub Changed()
            If SelectedTab Is _last Then Return
            _last = SelectedTab
            RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    ' ---- Wizard ----

    Public Class RadWizardLocalizationProvider
        Inherits LocalizationProvider(Of RadWizardLocalizationProvider)
        Public Overrides Function GetLocalizedString(id As String) As String
            Select Case id
                Case "BackButtonText" : Return "< Back"
                Case "NextButtonText" : Return "Next >"
                Case "CancelButtonText" : Return "Cancel"
                Case "FinishButtonText" : Return "Finish"
                Case "HelpButtonText" : Return "Help"
            End Select
            Return String.Empty
        End Function
    End Class

    ' A wizard button: a real Button whose caption comes from the current wizard localization provider
    ' (html-like tags in it are dropped).
    Public Class WizardButton
        Inherits Button
        Private ReadOnly _id As String
        Private _vis As ElementVisibility
        Friend Sub New(id As String)
            _id = id
            AutoSize = True
        End Sub
        ''' <summary>
        ''' Assigning Text does nothing here, and the caption is always read again from the
        ''' localization provider. On a Telerik wizard, a text set on one of its buttons is kept.
        ''' </summary>
        Public Overrides Property Text As String
            Get
                Return System.Text.RegularExpressions.Regex.Replace(LocalizationProvider(Of RadWizardLocalizationProvider).CurrentProvider.GetLocalizedString(_id), "<[^>]*>", "")
            End Get
            Set(value As String)
            End Set
        End Property
        Public Property Visibility As ElementVisibility
            Get
                Return _vis
            End Get
            Set(value As ElementVisibility)
                _vis = value
                Visible = value = ElementVisibility.Visible
            End Set
        End Property
        ' Presses the button as a user would: only while it is enabled and not hidden.
        Public Shadows Sub PerformClick()
            If Enabled AndAlso _vis = ElementVisibility.Visible Then OnClick(EventArgs.Empty)
        End Sub
    End Class

    Public Class WizardPage
        Inherits RadElement
        Friend Owner As RadWizard
        Private _content As Panel
        Public Property Title As String
        Public Property Header As String
        Public Property Icon As Image
        Public Property ContentArea As Panel
            Get
                Return _content
            End Get
            Set(value As Panel)
                _content = value
                If Owner IsNot Nothing Then Owner.ShowPage()
            End Set
        End Property
    End Class

    Public Class WizardPageCollection
        Inherits Collection(Of WizardPage)
        Private ReadOnly _owner As RadWizard
        Friend Sub New(owner As RadWizard)
            _owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As WizardPage)
            MyBase.InsertItem(index, item)
            item.Owner = _owner
            If _owner.SelectedPage Is Nothing Then _owner.SelectedPage = item Else _owner.ShowPage()
        End Sub
    End Class

    Public Class WizardCancelEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class SelectedPageChangingEventArgs
        Inherits CancelEventArgs
        ' SelectedPage is the page being left (Nothing on the first selection), NextPage the one to be shown.
        Public ReadOnly Property SelectedPage As WizardPage
        Public ReadOnly Property NextPage As WizardPage
        Public Sub New(selectedPage As WizardPage, nextPage As WizardPage)
            Me.SelectedPage = selectedPage
            Me.NextPage = nextPage
        End Sub
    End Class

    Public Class SelectedPageChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property SelectedPage As WizardPage
        Public Sub New(page As WizardPage)
            SelectedPage = page
        End Sub
    End Class

    ' Pages show their ContentArea panels (added to the wizard's Controls) one at a time, under a header
    ' with the page's title and above a row of Help, Back, Next, Finish and Cancel buttons.
    Public Class RadWizard
        Inherits Panel
        Implements ISupportInitialize
        Private ReadOnly _head As New Label With {.Dock = DockStyle.Top, .Height = 60, .Padding = New Padding(12)}
        Private ReadOnly _foot As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(6)}
        Private _page As WizardPage
        Public Property ThemeName As String
        Public Property PageHeaderIcon As Image
        Public Property WelcomePage As WizardPage
        Public Property CompletionPage As WizardPage
        Public ReadOnly Property Pages As WizardPageCollection
        Public ReadOnly Property BackButton As New WizardButton("BackButtonText")
        Public ReadOnly Property NextButton As New WizardButton("NextButtonText")
        Public ReadOnly Property FinishButton As New WizardButton("FinishButtonText")
        Public ReadOnly Property CancelButton As New WizardButton("CancelButtonText")
        Public ReadOnly Property HelpButton As New WizardButton("HelpButtonText")
        Public Event [Next](sender As Object, e As WizardCancelEventArgs)
        Public Event Previous(sender As Object, e As WizardCancelEventArgs)
        Public Event Finish As EventHandler
        Public Event Cancel As EventHandler
        Public Event SelectedPageChanging(sender As Object, e As SelectedPageChangingEventArgs)
        Public Event SelectedPageChanged(sender As Object, e As SelectedPageChangedEventArgs)

        Public Sub New()
            Pages = New WizardPageCollection(Me)
            _foot.Controls.AddRange({CancelButton, FinishButton, NextButton, BackButton, HelpButton})
            Controls.Add(_head)
            Controls.Add(_foot)
            AddHandler NextButton.Click, Sub()
                                             Dim e As New WizardCancelEventArgs
                                             RaiseEvent [Next](Me, e)
                                             If Not e.Cancel Then SelectNextPage()
                                         End Sub
            AddHandler BackButton.Click, Sub()
                                             Dim e As New WizardCancelEventArgs
                                             RaiseEvent Previous(Me, e)
                                             If Not e.Cancel Then SelectPreviousPage()
                                         End Sub
            AddHandler FinishButton.Click, Sub() RaiseEvent Finish(Me, EventArgs.Empty)
            AddHandler CancelButton.Click, Sub() RaiseEvent Cancel(Me, EventArgs.Empty)
        End Sub

        ' Changing the page raises SelectedPageChanging (cancellable), then SelectedPageChanged.
        Public Property SelectedPage As WizardPage
            Get
                Return _page
            End Get
            Set(value As WizardPage)
                If value Is _page Then Return
                Dim e As New SelectedPageChangingEventArgs(_page, value)
                RaiseEvent SelectedPageChanging(Me, e)
                If e.Cancel Then Return
                _page = value
                ShowPage()
                RaiseEvent SelectedPageChanged(Me, New SelectedPageChangedEventArgs(value))
            End Set
        End Property

        Public Sub SelectNextPage()
            MoveBy(1)
        End Sub
        Public Sub SelectPreviousPage()
            MoveBy(-1)
        End Sub
        Private Sub MoveBy([step] As Integer)
            Dim i = Pages.IndexOf(_page) + [step]
            While i >= 0 AndAlso i < Pages.Count
                If Pages(i).Visibility = ElementVisibility.Visible Then
                    SelectedPage = Pages(i)
                    Return
                End If
                i += [step]
            End While
        End Sub

        Friend Sub ShowPage()
            For Each p In Pages
                If p.ContentArea IsNot Nothing Then p.ContentArea.Visible = p Is _page
            Next
            If _page IsNot Nothing Then _head.Text = _page.Title & vbCrLf & _page.Header
            BackButton.Enabled = Pages.IndexOf(_page) > 0
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If e.Control Is _head OrElse e.Control Is _foot Then Return
            e.Control.Dock = DockStyle.Fill
            e.Control.BringToFront()
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
