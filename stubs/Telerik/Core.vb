' Stands in for Telerik UI for WinForms: core elements and items, enums, themes, localization, data binding helper.
Imports System.Collections.ObjectModel

Namespace Telerik.WinControls
    Public Enum ElementVisibility
        Visible
        Hidden
        Collapsed
    End Enum

    Public Enum RadDropDownStyle
        DropDown
        DropDownList
    End Enum

    Public Enum RadAutoSizeMode
        Auto
        WrapAroundChildren
    End Enum

    ' A node of a control's element tree. Styling properties are kept and ignored; Visibility acts on items.
    Public Class RadElement
        Private _vis As ElementVisibility
        Friend ReadOnly Children As New List(Of RadElement)
        Public Property Name As String
        Public Overridable Property Text As String
        Public Property AutoSize As Boolean = True
        Public Property Bounds As Rectangle
        Public Property Margin As Padding
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property Visibility As ElementVisibility
            Get
                Return _vis
            End Get
            Set(value As ElementVisibility)
                _vis = value
                OnVisibilityChanged()
            End Set
        End Property
        Friend Overridable Sub OnVisibilityChanged()
        End Sub
        Public Function GetChildAt(index As Integer) As RadElement
            Return Children(index)
        End Function
    End Class

    Public Class RootRadElement
        Inherits RadElement
        Public Property ApplyShapeToControl As Boolean
        Public Property AutoSizeMode As RadAutoSizeMode
    End Class

    ' An item shown through a WinForms ToolStripItem (menu item, toolbar button, label, host).
    Public Class RadItem
        Inherits RadElement
        Friend ReadOnly Tool As ToolStripItem
        Private _image As Image, _tip As String, _enabled As Boolean = True
        Public Event Click As EventHandler
        Public Property AccessibleName As String
        Public Property AccessibleDescription As String
        Public Property DisplayName As String
        Public Property Tag As Object

        Public Sub New()
        End Sub
        Friend Sub New(tool As ToolStripItem)
            Me.Tool = tool
            AddHandler tool.Click, Sub(s, e) OnClick(e)
        End Sub

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                If Tool IsNot Nothing Then Tool.Text = value
            End Set
        End Property
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                If Tool IsNot Nothing Then Tool.Image = value
            End Set
        End Property
        Public Property ToolTipText As String
            Get
                Return _tip
            End Get
            Set(value As String)
                _tip = value
                If Tool IsNot Nothing Then Tool.ToolTipText = value
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                If Tool IsNot Nothing Then Tool.Enabled = value
            End Set
        End Property
        Friend Overrides Sub OnVisibilityChanged()
            ' Hidden and Collapsed both make the ToolStripItem invisible, which also frees its
            ' space. In Telerik only Collapsed frees the space, and Hidden keeps it empty.
            If Tool IsNot Nothing Then Tool.Visible = Visibility = ElementVisibility.Visible
        End Sub

        ' Clicks the item as a user would: nothing happens while it is disabled or not visible.
        Public Sub PerformClick()
            If Enabled AndAlso Visibility = ElementVisibility.Visible Then OnClick(EventArgs.Empty)
        End Sub
        Protected Overridable Sub OnClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub
    End Class

    ' Items of a menu, drop-down button or command bar strip; each one's ToolStripItem goes into the owner's strip.
    Public Class RadItemOwnerCollection
        Inherits Collection(Of RadItem)
        Private ReadOnly _target As ToolStripItemCollection
        Friend Sub New(target As ToolStripItemCollection)
            _target = target
        End Sub
        Public Sub AddRange(items As RadItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        ''' <summary>
        ''' Only insertion reaches the ToolStrip. Removing or clearing items leaves their
        ''' ToolStripItems shown, whereas Telerik takes a removed item off its owner.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As RadItem)
            MyBase.InsertItem(index, item)
            _target.Insert(index, item.Tool)
        End Sub
    End Class

    ' Reads the members a list or chart binds by name, from the item type of the bound IEnumerable(Of T)
    ' (an interface's own properties and those of its base interfaces), else from the item itself.
    Friend Module Bind
        Function ItemType(source As Object) As Type
            If source Is Nothing Then Return Nothing
            Dim t = source.GetType()
            For Each i In If(t.IsInterface, {t}, New Type() {}).Concat(t.GetInterfaces())
                If i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )) Then Return i.GetGenericArguments()(0)
            Next
            Return Nothing
        End Function
        Function Read(item As Object, name As String, t As Type) As Object
            If item Is Nothing OrElse String.IsNullOrEmpty(name) Then Return Nothing
            Dim pd As PropertyDescriptor = Nothing
            If t IsNot Nothing Then
                For Each ty In {t}.Concat(t.GetInterfaces())
                    pd = TypeDescriptor.GetProperties(ty).Find(name, False)
                    If pd IsNot Nothing Then Exit For
                Next
            End If
            If pd Is Nothing Then pd = TypeDescriptor.GetProperties(item).Find(name, False)
            Return If(pd Is Nothing, Nothing, pd.GetValue(item))
        End Function
    End Module
End Namespace

Namespace Telerik.WinControls.Enumerations
    Public Enum ToggleState
        Off
        [On]
        Indeterminate
    End Enum
End Namespace

Namespace Telerik.WinControls.Themes
    Public Class Office2010SilverTheme
        Inherits Component
    End Class
End Namespace

Namespace Telerik.WinControls.Localization
    ' One provider per kind of control, shared by the whole process.
    Public MustInherit Class LocalizationProvider(Of T As {LocalizationProvider(Of T), New})
        Private Shared _current As T
        Public Shared Property CurrentProvider As T
            Get
                If _current Is Nothing Then _current = New T()
                Return _current
            End Get
            Set(value As T)
                _current = value
            End Set
        End Property
        Public MustOverride Function GetLocalizedString(id As String) As String
    End Class
End Namespace

Namespace Telerik.WinControls.UI.Data
    Public Class PositionChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Position As Integer
        Public Sub New(position As Integer)
            Me.Position = position
        End Sub
    End Class
End Namespace
