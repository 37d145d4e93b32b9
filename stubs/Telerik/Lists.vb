' Stands in for Telerik UI for WinForms: list items, drop-down list, list control, list view.
Imports System.Collections.ObjectModel
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI.Data

Namespace Telerik.WinControls.UI
    Public Class RadListDataItem
        Public Property Text As String
        Public Property Tag As Object
        ''' <summary>
        ''' Image, and the DescriptionText of DescriptionTextListDataItem, are never drawn here
        ''' because the WinForms list beneath shows only ToString, while Telerik lists show the
        ''' image and the description.
        ''' </summary>
        Public Property Image As Image
        Public Property Enabled As Boolean = True
        Public Property TextWrap As Boolean
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        ' An unbound item's value is its text.
        Public ReadOnly Property Value As Object
            Get
                Return Text
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class DescriptionTextListDataItem
        Inherits RadListDataItem
        Public Property DescriptionText As String
    End Class

    ' Items of a drop-down list or list control, mirrored into the WinForms list beneath, and the selected item.
    ' SelectedIndexChanged is raised whenever the selected item changes: set from code, picked by the user,
    ' or removed (then the selection becomes -1).
    Public Class RadListDataItemCollection
        Inherits Collection(Of RadListDataItem)
        Private ReadOnly _view As ListControl, _base As IList, _changed As Action(Of Integer)
        Private _sel As RadListDataItem, _busy As Boolean
        Friend Sub New(view As ListControl, baseItems As IList, changed As Action(Of Integer))
            _view = view
            _base = baseItems
            _changed = changed
        End Sub
        Public Overloads Sub Add(text As String)
            Add(New RadListDataItem(text))
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadListDataItem)
            MyBase.InsertItem(index, item)
            Guard(Sub() _base.Insert(index, item))
            Reselect()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Guard(Sub() _base.RemoveAt(index))
            Reselect()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Guard(AddressOf _base.Clear)
            Reselect()
        End Sub
        Private Sub Guard(a As Action)
            _busy = True
            Try
                a()
            Finally
                _busy = False
            End Try
        End Sub
        Private Sub Reselect()
            If _sel IsNot Nothing AndAlso Not Contains(_sel) Then Index = -1 Else Guard(Sub() _view.SelectedIndex = Index)
        End Sub
        Friend ReadOnly Property Selected As RadListDataItem
            Get
                Return _sel
            End Get
        End Property
        Friend Property Index As Integer
            Get
                Return If(_sel Is Nothing, -1, IndexOf(_sel))
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Count Then Throw New ArgumentOutOfRangeException("SelectedIndex")
                Dim it = If(value < 0, Nothing, Me(value))
                If it Is _sel Then Return
                _sel = it
                Guard(Sub() _view.SelectedIndex = value)
                _changed(value)
            End Set
        End Property
        ' The user picked an entry in the WinForms list.
        Friend Sub FromView()
            If Not _busy Then Index = _view.SelectedIndex
        End Sub
    End Class

    Public Class RadDropDownList
        Inherits ComboBox
        Implements ISupportInitialize
        ''' <summary>
        ''' ThemeName is only stored in this stub; Telerik controls restyle themselves with the
        ''' named theme.
        ''' </summary>
        Public Property ThemeName As String
        Public Shadows ReadOnly Property Items As RadListDataItemCollection
        Public Shadows Event SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs)
        Public Sub New()
            Items = New RadListDataItemCollection(Me, MyBase.Items, Sub(i) RaiseEvent SelectedIndexChanged(Me, New PositionChangedEventArgs(i)))
        End Sub
        Public Shadows Property DropDownStyle As RadDropDownStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, RadDropDownStyle.DropDownList, RadDropDownStyle.DropDown)
            End Get
            Set(value As RadDropDownStyle)
                MyBase.DropDownStyle = If(value = RadDropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property
        Public Shadows Property SelectedIndex As Integer
            Get
                Return Items.Index
            End Get
            Set(value As Integer)
                Items.Index = value
            End Set
        End Property
        Public Shadows ReadOnly Property SelectedItem As RadListDataItem
            Get
                Return Items.Selected
            End Get
        End Property
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Items IsNot Nothing Then Items.FromView()
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadListControl
        Inherits ListBox
        Implements ISupportInitialize
        ''' <summary>
        ''' ThemeName is only stored here, as in the drop-down list stub.
        ''' </summary>
        Public Property ThemeName As String
        Public Shadows ReadOnly Property Items As RadListDataItemCollection
        Public Shadows Event SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs)
        Public Sub New()
            Items = New RadListDataItemCollection(Me, MyBase.Items, Sub(i) RaiseEvent SelectedIndexChanged(Me, New PositionChangedEventArgs(i)))
        End Sub
        Public Shadows Property SelectedIndex As Integer
            Get
                Return Items.Index
            End Get
            Set(value As Integer)
                Items.Index = value
            End Set
        End Property
        Public Shadows ReadOnly Property SelectedValue As Object
            Get
                Return If(Items.Selected Is Nothing, Nothing, Items.Selected.Value)
            End Get
        End Property
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Items IsNot Nothing Then Items.FromView()
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ListViewItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As ListViewDataItem
        Public Sub New(item As ListViewDataItem)
            Me.Item = item
        End Sub
    End Class

    Public Class ListViewDataItem
        Friend ReadOnly Lvi As New ListViewItem
        Friend Owner As RadListView
        Private _state As ToggleState
        Public Property Tag As Object
        Public Sub New()
            Lvi.Tag = Me
        End Sub
        Public Sub New(text As String)
            Me.New()
            Me.Text = text
        End Sub
        Public Property Text As String
            Get
                Return Lvi.Text
            End Get
            Set(value As String)
                Lvi.Text = value
            End Set
        End Property
        Public Property ImageIndex As Integer
            Get
                Return Lvi.ImageIndex
            End Get
            Set(value As Integer)
                Lvi.ImageIndex = value
            End Set
        End Property
        ' Changing the check state (from code or by the user) raises the view's ItemCheckedChanged.
        Public Property CheckState As ToggleState
            Get
                Return _state
            End Get
            Set(value As ToggleState)
                If value = _state Then Return
                _state = value
                If Owner IsNot Nothing Then Owner.Checked(Me)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Only adding and clearing are mirrored into the WinForms list: Remove or RemoveAt takes an
    ''' item out of this collection, but its row stays shown and its owner stays set, while the
    ''' Telerik list view drops a removed item from view.
    ''' </summary>
    Public Class ListViewDataItemCollection
        Inherits Collection(Of ListViewDataItem)
        Private ReadOnly _view As RadListView
        Friend Sub New(view As RadListView)
            _view = view
        End Sub
        Public Sub AddRange(items As ListViewDataItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As ListViewDataItem)
            MyBase.InsertItem(index, item)
            item.Owner = _view
            _view.Sync(Sub() _view.BaseItems.Insert(index, item.Lvi))
            _view.Sync(Sub() item.Lvi.Checked = item.CheckState = ToggleState.On)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _view.Sync(AddressOf _view.BaseItems.Clear)
        End Sub
    End Class

    Public Class RadListView
        Inherits ListView
        Implements ISupportInitialize
        Private _busy As Boolean
        ''' <summary>
        ''' ThemeName is only stored here, with no theme applied.
        ''' </summary>
        Public Property ThemeName As String
        Public Shadows ReadOnly Property Items As ListViewDataItemCollection
        Public Event ItemCheckedChanged(sender As Object, e As ListViewItemEventArgs)
        Public Sub New()
            View = System.Windows.Forms.View.List
            Items = New ListViewDataItemCollection(Me)
        End Sub
        Friend ReadOnly Property BaseItems As ListViewItemCollection
            Get
                Return MyBase.Items
            End Get
        End Property
        Public Property ShowCheckBoxes As Boolean
            Get
                Return CheckBoxes
            End Get
            Set(value As Boolean)
                CheckBoxes = value
            End Set
        End Property
        Public Property ImageList As ImageList
            Get
                Return SmallImageList
            End Get
            Set(value As ImageList)
                SmallImageList = value
            End Set
        End Property
        Friend Sub Sync(a As Action)
            _busy = True
            Try
                a()
            Finally
                _busy = False
            End Try
        End Sub
        Friend Sub Checked(item As ListViewDataItem)
            Sync(Sub() item.Lvi.Checked = item.CheckState = ToggleState.On)
            RaiseEvent ItemCheckedChanged(Me, New ListViewItemEventArgs(item))
        End Sub
        Protected Overrides Sub OnItemChecked(e As ItemCheckedEventArgs)
            MyBase.OnItemChecked(e)
            If Not _busy AndAlso TypeOf e.Item.Tag Is ListViewDataItem Then
                DirectCast(e.Item.Tag, ListViewDataItem).CheckState = If(e.Item.Checked, ToggleState.On, ToggleState.Off)
            End If
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
