' Stands in for Telerik UI for WinForms: form, buttons, toggles, group box, editors, progress bar, menus.
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI
    Public Class RadForm
        Inherits Form
        Implements ISupportInitialize
        ''' <summary>
        ''' ThemeName is only stored, here and on the other controls, which all keep the plain
        ''' WinForms look. Telerik applies the named theme.
        ''' </summary>
        Public Property ThemeName As String
        Public ReadOnly Property RootElement As New RootRadElement
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadButton
        Inherits Button
        Implements ISupportInitialize
        Public Property ThemeName As String
        ' Clicks whenever the button is enabled, also on a form not shown yet.
        Public Shadows Sub PerformClick()
            If Enabled Then OnClick(EventArgs.Empty)
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class StateChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property ToggleState As ToggleState
        Public Sub New(state As ToggleState)
            ToggleState = state
        End Sub
    End Class

    Public Class RadCheckBox
        Inherits CheckBox
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Event ToggleStateChanged(sender As Object, args As StateChangedEventArgs)
        Public Property ToggleState As ToggleState
            Get
                Return CType(CheckState, ToggleState)
            End Get
            Set(value As ToggleState)
                CheckState = CType(value, CheckState)
            End Set
        End Property
        Private _last As ToggleState
        Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            Toggled()
        End Sub
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            Toggled()
        End Sub
        Private Sub Toggled()
            If ToggleState = _last Then Return
            _last = ToggleState
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(_last))
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadRadioButton
        Inherits RadioButton
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Event ToggleStateChanged(sender As Object, args As StateChangedEventArgs)
        Public Property IsChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Public Property ToggleState As ToggleState
            Get
                Return If(Checked, Enumerations.ToggleState.On, Enumerations.ToggleState.Off)
            End Get
            Set(value As ToggleState)
                Checked = value = Enumerations.ToggleState.On
            End Set
        End Property
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Enum RadGroupBoxStyle
        Standard
        Office
    End Enum

    Public Class RadGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Property GroupBoxStyle As RadGroupBoxStyle
        ''' <summary>
        ''' GroupBoxStyle and HeaderTextAlignment are only stored, and the header is drawn where
        ''' GroupBox puts it. Telerik places the header text by HeaderTextAlignment.
        ''' </summary>
        Public Property HeaderTextAlignment As ContentAlignment
        Public Property HeaderText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadSpinEditor
        Inherits NumericUpDown
        Public Property ThemeName As String
        Public ReadOnly Property RootElement As New RootRadElement
        ' A value outside Minimum..Maximum is clamped to the nearer bound.
        Public Shadows Property Value As Decimal
            Get
                Return MyBase.Value
            End Get
            Set(value As Decimal)
                MyBase.Value = Math.Min(Maximum, Math.Max(Minimum, value))
            End Set
        End Property
    End Class

    Public Class RadDateTimePicker
        Inherits DateTimePicker
        Implements ISupportInitialize
        Public Property ThemeName As String
        ' Custom format with no pattern shows the culture's short date and time.
        Public Shadows Property Format As DateTimePickerFormat
            Get
                Return MyBase.Format
            End Get
            Set(value As DateTimePickerFormat)
                MyBase.Format = value
                If value = DateTimePickerFormat.Custom AndAlso String.IsNullOrEmpty(CustomFormat) Then
                    With Globalization.CultureInfo.CurrentCulture.DateTimeFormat
                        CustomFormat = .ShortDatePattern & " " & .ShortTimePattern
                    End With
                End If
            End Set
        End Property
        ' Text set by a designer is taken as a date when it reads as one.
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                Dim d As Date
                If Date.TryParse(value, d) Then Me.Value = d
            End Set
        End Property
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadProgressBar
        Inherits ProgressBar
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Property Value1 As Integer
            Get
                Return Value
            End Get
            Set(value As Integer)
                Me.Value = Math.Min(Maximum, Math.Max(Minimum, value))
            End Set
        End Property
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadDropDownMenu
        Inherits ContextMenuStrip
    End Class

    Public Class RadMenuItem
        Inherits RadItem
        Public Sub New()
            MyBase.New(New ToolStripMenuItem())
        End Sub
    End Class

    Public Class RadMenuSeparatorItem
        Inherits RadItem
        Public Sub New()
            MyBase.New(New ToolStripSeparator())
        End Sub
    End Class

    Public Class RadContextMenu
        Inherits Component
        Public ReadOnly Property DropDown As New RadDropDownMenu
        Public ReadOnly Property Items As RadItemOwnerCollection
        Public Sub New(container As IContainer)
            container.Add(Me)
            Items = New RadItemOwnerCollection(DropDown.Items)
        End Sub
    End Class

    ' A button whose click opens its menu of items below it.
    Public Class RadDropDownButton
        Inherits Button
        Implements ISupportInitialize
        Private ReadOnly _menu As New RadDropDownMenu
        Public Property ThemeName As String
        Public ReadOnly Property Items As RadItemOwnerCollection
        Public Sub New()
            Items = New RadItemOwnerCollection(_menu.Items)
        End Sub
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            _menu.Show(Me, 0, Height)
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' The split button inherits the drop-down button's click unchanged, so any click both raises
    ''' Click and opens the menu. In Telerik, a click on the action part raises Click without
    ''' opening the drop-down, which only the arrow part opens.
    ''' </summary>
    Public Class RadSplitButton
        Inherits RadDropDownButton
    End Class
End Namespace
