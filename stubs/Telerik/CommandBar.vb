' Stands in for Telerik UI for WinForms: command bar (rows of strips shown as WinForms ToolStrips) and its items.
Imports System.Collections.ObjectModel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Data

Namespace Telerik.WinControls.UI
    Public Class RadCommandBar
        Inherits Panel
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public ReadOnly Property Rows As New ElementCollection(Of CommandBarRowElement)(Sub(r) r.Attach(Me))
        Friend Sub AddStrip(s As CommandBarStripElement)
            Controls.Add(s.Strip)
            s.Strip.BringToFront()
        End Sub
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    ' A collection that tells each added element where it now belongs.
    Public Class ElementCollection(Of T)
        Inherits Collection(Of T)
        Private ReadOnly _added As Action(Of T)
        Friend Sub New(added As Action(Of T))
            _added = added
        End Sub
        Public Sub AddRange(items As T())
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            _added(item)
        End Sub
    End Class

    Public Class CommandBarRowElement
        Inherits RadElement
        Private _bar As RadCommandBar
        Public ReadOnly Property Strips As ElementCollection(Of CommandBarStripElement)
        Public Sub New()
            Strips = New ElementCollection(Of CommandBarStripElement)(Sub(s) If _bar IsNot Nothing Then _bar.AddStrip(s))
        End Sub
        Friend Sub Attach(bar As RadCommandBar)
            _bar = bar
            For Each s In Strips
                bar.AddStrip(s)
            Next
        End Sub
    End Class

    Public Class RadCommandBarGrip
        Inherits RadElement
    End Class

    Public Class RadCommandBarOverflowButton
        Inherits RadElement
    End Class

    Public Class CommandBarStripElement
        Inherits RadElement
        Friend ReadOnly Strip As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        Public ReadOnly Property Items As RadItemOwnerCollection
        Public ReadOnly Property Grip As New RadCommandBarGrip
        Public ReadOnly Property OverflowButton As New RadCommandBarOverflowButton
        Public Property DisplayName As String
        Public Property Alignment As ContentAlignment
        Public Property DrawBorder As Boolean
        Public Property DrawFill As Boolean
        ''' <summary>
        ''' EnableDragging is only stored, and the strip's grip is always hidden, so strips stay
        ''' where they were added. Telerik lets the user drag a strip by its grip when
        ''' EnableDragging is set.
        ''' </summary>
        Public Property EnableDragging As Boolean
        Public Property ShouldPaint As Boolean
        Public Property ShowHorizontalLine As Boolean
        Public Property StretchHorizontally As Boolean
        Public Sub New()
            Items = New RadItemOwnerCollection(Strip.Items)
            Children.AddRange({Grip, New RadElement, OverflowButton})
        End Sub
    End Class

    Public Class RadCommandBarBaseItem
        Inherits RadItem
        Friend Sub New(tool As ToolStripItem)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class CommandBarButton
        Inherits RadCommandBarBaseItem
        Public Sub New()
            MyBase.New(New ToolStripButton With {.DisplayStyle = ToolStripItemDisplayStyle.Image})
        End Sub
    End Class

    Public Class CommandBarLabel
        Inherits RadCommandBarBaseItem
        Public Property TextAlignment As ContentAlignment
        Public Sub New()
            MyBase.New(New ToolStripLabel)
        End Sub
    End Class

    Public Class CommandBarDropDownButton
        Inherits RadCommandBarBaseItem
        Public ReadOnly Property Items As RadItemOwnerCollection
        Public Sub New()
            MyBase.New(New ToolStripDropDownButton With {.DisplayStyle = ToolStripItemDisplayStyle.Image})
            Items = New RadItemOwnerCollection(DirectCast(Tool, ToolStripDropDownButton).DropDownItems)
        End Sub
    End Class

    ' A RadDropDownList hosted in the strip; its items, selection and SelectedIndexChanged are the list's.
    Public Class CommandBarDropDownList
        Inherits RadCommandBarBaseItem
        Private ReadOnly _list As RadDropDownList
        Public Event SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs)
        Public Property DropDownAnimationEnabled As Boolean
        ''' <summary>
        ''' MaxDropDownItems and DropDownAnimationEnabled are only stored, and the hosted list never
        ''' sees them. In Telerik, MaxDropDownItems caps how many items the open drop-down shows.
        ''' </summary>
        Public Property MaxDropDownItems As Integer
        Public Sub New()
            MyBase.New(New ToolStripControlHost(New RadDropDownList))
            _list = DirectCast(DirectCast(Tool, ToolStripControlHost).Control, RadDropDownList)
            AddHandler _list.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, e)
        End Sub
        Public ReadOnly Property Items As RadListDataItemCollection
            Get
                Return _list.Items
            End Get
        End Property
        Public Property DropDownStyle As RadDropDownStyle
            Get
                Return _list.DropDownStyle
            End Get
            Set(value As RadDropDownStyle)
                _list.DropDownStyle = value
            End Set
        End Property
        Public Property SelectedIndex As Integer
            Get
                Return _list.SelectedIndex
            End Get
            Set(value As Integer)
                _list.SelectedIndex = value
            End Set
        End Property
        Public ReadOnly Property SelectedItem As RadListDataItem
            Get
                Return _list.SelectedItem
            End Get
        End Property
        Public Property Size As Size
            Get
                Return Tool.Size
            End Get
            Set(value As Size)
                Tool.Size = value
            End Set
        End Property
    End Class
End Namespace
