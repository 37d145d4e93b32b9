' Stands in for Telerik UI for WinForms: RadGridView, bound to a DataSource or filled row by row, drawn as a plain table.
Imports System.Collections.ObjectModel
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI
    Public Enum GridViewAutoSizeColumnsMode
        None
        Fill
    End Enum

    Public Class GridViewDataColumn
        Public Property Name As String
        Public Property HeaderText As String
        Public Property FieldName As String
        Public Property FormatString As String
        Public Property Width As Integer = 100
        Public Property MinWidth As Integer
        Public Property MaxWidth As Integer
        Public Property IsVisible As Boolean = True
        ''' <summary>
        ''' AllowReorder, AllowSort and VisibleInColumnChooser are only stored: in this stub header
        ''' clicks never sort and columns cannot be dragged or chosen, while the Telerik grid offers
        ''' all three when they are on.
        ''' </summary>
        Public Property AllowReorder As Boolean = True
        ''' <summary>
        ''' AllowResize only decides which columns share the free width in Fill mode, and MinWidth
        ''' and MaxWidth never clamp those widths here, while Telerik lets the user drag resizable
        ''' columns and keeps them within their limits.
        ''' </summary>
        Public Property AllowResize As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property VisibleInColumnChooser As Boolean = True
        Public Property HeaderImage As Image
        Friend Function Display(v As Object) As String
            If v Is Nothing Then Return ""
            Return If(String.IsNullOrEmpty(FormatString), v.ToString(), String.Format(FormatString, v))
        End Function
    End Class
    Public Class GridViewTextBoxColumn
        Inherits GridViewDataColumn
    End Class
    Public Class GridViewDateTimeColumn
        Inherits GridViewDataColumn
        ''' <summary>
        ''' Format is ignored in this stub: the cell text comes from FormatString or ToString, not
        ''' from the date format Telerik applies.
        ''' </summary>
        Public Property Format As DateTimePickerFormat
    End Class
    Public Class GridViewDecimalColumn
        Inherits GridViewDataColumn
        ''' <summary>
        ''' DecimalPlaces is ignored here: values show through FormatString or ToString, while the
        ''' Telerik decimal column rounds its display to these places.
        ''' </summary>
        Public Property DecimalPlaces As Integer
    End Class
    Public Class GridViewCommandColumn
        Inherits GridViewDataColumn
        Public Property Image As Image
        Public Property ImageLayout As ImageLayout
    End Class

    Public Class GridViewColumnCollection
        Inherits Collection(Of GridViewDataColumn)
        Public Sub AddRange(columns As GridViewDataColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub
    End Class

    Public Class MasterGridViewTemplate
        Implements ISupportInitialize
        ''' <summary>
        ''' These template flags are stored but change nothing in this stub, which offers no adding,
        ''' deleting, editing, reordering or grouping by the user; in Telerik they turn those
        ''' features on or off.
        ''' </summary>
        Public Property AllowAddNewRow As Boolean = True
        Public Property AllowColumnReorder As Boolean = True
        Public Property AllowDeleteRow As Boolean = True
        Public Property AllowEditRow As Boolean = True
        Public Property EnableGrouping As Boolean = True
        Public Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
        Public ReadOnly Property Columns As New GridViewColumnCollection
        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GridViewCellInfo
        Private ReadOnly _row As GridViewRowInfo, _col As Integer
        Friend Sub New(row As GridViewRowInfo, col As Integer)
            _row = row
            _col = col
        End Sub
        ' A bound row reads (and writes) the column's FieldName on its data item; an unbound row keeps its own values.
        Public Property Value As Object
            Get
                If _row.DataBoundItem Is Nothing Then Return If(_row.Values.ContainsKey(_col), _row.Values(_col), Nothing)
                Return Bind.Read(_row.DataBoundItem, _row.Grid.Columns(_col).FieldName, _row.Grid.ItemType)
            End Get
            Set(value As Object)
                If _row.DataBoundItem Is Nothing Then _row.Values(_col) = value Else _
                    TypeDescriptor.GetProperties(_row.DataBoundItem).Find(_row.Grid.Columns(_col).FieldName, False)?.SetValue(_row.DataBoundItem, value)
                If _row.Grid IsNot Nothing Then _row.Grid.Invalidate()
            End Set
        End Property
    End Class

    Public Class GridViewCellInfoCollection
        Private ReadOnly _row As GridViewRowInfo
        Friend Sub New(row As GridViewRowInfo)
            _row = row
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As GridViewCellInfo
            Get
                Return New GridViewCellInfo(_row, index)
            End Get
        End Property
    End Class

    Public Class GridViewRowInfo
        Friend Grid As RadGridView
        Friend ReadOnly Values As New Dictionary(Of Integer, Object)
        Public ReadOnly Property DataBoundItem As Object
        Public ReadOnly Property Cells As GridViewCellInfoCollection
        Friend Sub New(item As Object)
            DataBoundItem = item
            Cells = New GridViewCellInfoCollection(Me)
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Return If(Grid Is Nothing, -1, Grid.Rows.IndexOf(Me))
            End Get
        End Property
        Public Sub Delete()
            If Grid IsNot Nothing Then Grid.Rows.Remove(Me)
        End Sub
    End Class

    Public Class GridViewRowCollection
        Inherits Collection(Of GridViewRowInfo)
        Private ReadOnly _grid As RadGridView
        Friend Sub New(grid As RadGridView)
            _grid = grid
        End Sub
        ' Adds an unbound row and makes it the current one.
        Public Function AddNew() As GridViewRowInfo
            Dim r As New GridViewRowInfo(Nothing)
            Add(r)
            _grid.CurrentRow = r
            Return r
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As GridViewRowInfo)
            MyBase.InsertItem(index, item)
            item.Grid = _grid
            _grid.RowsChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Dim r = Me(index)
            MyBase.RemoveItem(index)
            r.Grid = Nothing
            If r Is _grid.CurrentRow Then _grid.CurrentRow = If(Count = 0, Nothing, Me(Math.Min(index, Count - 1)))
            _grid.RowsChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _grid.CurrentRow = Nothing
            _grid.RowsChanged()
        End Sub
    End Class

    Public Class GridCellElement
        Inherits RadItem
        Public ReadOnly Property RowIndex As Integer
        Friend Sub New(row As Integer, rect As Rectangle)
            RowIndex = row
            Bounds = rect
        End Sub
    End Class

    Public Class CellFormattingEventArgs
        Inherits EventArgs
        Public ReadOnly Property CellElement As GridCellElement
        Friend Sub New(cell As GridCellElement)
            CellElement = cell
        End Sub
        Public ReadOnly Property RowIndex As Integer
            Get
                Return CellElement.RowIndex
            End Get
        End Property
    End Class

    Public Class ContextMenuOpeningEventArgs
        Inherits CancelEventArgs
        Public Property ContextMenu As RadDropDownMenu
    End Class

    Public Class GridViewCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As GridViewRowInfo
        Public ReadOnly Property Column As GridViewDataColumn
        Friend Sub New(row As GridViewRowInfo, column As GridViewDataColumn)
            Me.Row = row
            Me.Column = column
        End Sub
        Public ReadOnly Property RowIndex As Integer
            Get
                Return Row.Index
            End Get
        End Property
    End Class

    ' One header line and one line per row. A left click makes the row current (a click in a command column
    ' also raises CommandCellClick); a right click makes it current and opens the menu ContextMenuOpening gives.
    ' Cells raise CellFormatting as they are drawn; the tooltip text set there shows over the cell.
    Public Class RadGridView
        Inherits Control
        Implements ISupportInitialize
        Private Const RH As Integer = 22
        Private ReadOnly _bar As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False}
        Private ReadOnly _tip As New ToolTip
        Private ReadOnly _cells As New List(Of GridCellElement)
        Private _ds As Object, _current As GridViewRowInfo
        Friend ItemType As Type
        ''' <summary>
        ''' ThemeName is only stored here; the Telerik grid restyles itself with the named theme.
        ''' </summary>
        Public Property ThemeName As String
        Public Property [ReadOnly] As Boolean
        ''' <summary>
        ''' ShowGroupPanel is only stored; this stub never draws the group panel that Telerik shows
        ''' above the grid.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public ReadOnly Property MasterTemplate As New MasterGridViewTemplate
        Public ReadOnly Property Rows As GridViewRowCollection
        Public Event CellFormatting(sender As Object, e As CellFormattingEventArgs)
        Public Event ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs)
        Public Event CommandCellClick(sender As Object, e As GridViewCellEventArgs)

        Public Sub New()
            Rows = New GridViewRowCollection(Me)
            DoubleBuffered = True
            BackColor = SystemColors.Window
            Controls.Add(_bar)
            AddHandler _bar.ValueChanged, Sub() Invalidate()
        End Sub

        Public ReadOnly Property Columns As GridViewColumnCollection
            Get
                Return MasterTemplate.Columns
            End Get
        End Property

        ' Binding makes one row per item of the IEnumerable and makes the first row current.
        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                _ds = value
                ItemType = Bind.ItemType(value)
                Rows.Clear()
                If value IsNot Nothing Then
                    ' A DataTable is an IListSource but not an IEnumerable, so it fails this cast,
                    ' while the Telerik grid binds DataTables and other list sources.
                    For Each o In DirectCast(value, IEnumerable)
                        Rows.Add(New GridViewRowInfo(o))
                    Next
                End If
                If Rows.Count > 0 Then CurrentRow = Rows(0)
            End Set
        End Property

        Public Property CurrentRow As GridViewRowInfo
            Get
                Return _current
            End Get
            Set(value As GridViewRowInfo)
                _current = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Holds at most the current row in this stub, while the Telerik grid can report several
        ''' selected rows when multiple selection is on.
        ''' </summary>
        Public ReadOnly Property SelectedRows As ReadOnlyCollection(Of GridViewRowInfo)
            Get
                Return New ReadOnlyCollection(Of GridViewRowInfo)(If(_current Is Nothing, New GridViewRowInfo() {}, {_current}))
            End Get
        End Property

        Friend Sub RowsChanged()
            Dim fit = Math.Max(1, ClientSize.Height \ RH - 1)
            _bar.Visible = Rows.Count > fit
            _bar.Maximum = Math.Max(0, Rows.Count - 1)
            _bar.LargeChange = fit
            If Not _bar.Visible Then _bar.Value = 0
            Invalidate()
        End Sub

        ' Left edges and widths of the visible columns; in Fill mode resizable columns share the free width.
        Private Function Cols() As List(Of (Col As Integer, X As Integer, W As Integer))
            Dim vis = Enumerable.Range(0, Columns.Count).Where(Function(i) Columns(i).IsVisible).ToList()
            Dim avail = ClientSize.Width - If(_bar.Visible, _bar.Width, 0)
            Dim fixedW = vis.Where(Function(i) Not Columns(i).AllowResize).Sum(Function(i) Columns(i).Width)
            Dim flexW = vis.Where(Function(i) Columns(i).AllowResize).Sum(Function(i) Columns(i).Width)
            Dim fill = MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill AndAlso flexW > 0
            Dim res As New List(Of (Col As Integer, X As Integer, W As Integer)), x = 0
            For Each i In vis
                Dim w = Columns(i).Width
                If fill AndAlso Columns(i).AllowResize Then w = CInt(w * Math.Max(0, avail - fixedW) / flexW)
                res.Add((i, x, w))
                x += w
            Next
            Return res
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            _cells.Clear()
            For Each c In Cols()
                Dim col = Columns(c.Col), rc As New Rectangle(c.X, 0, c.W, RH)
                g.FillRectangle(SystemBrushes.Control, rc)
                g.DrawRectangle(SystemPens.ControlDark, rc)
                TextRenderer.DrawText(g, col.HeaderText, Font, rc, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                For r = _bar.Value To Rows.Count - 1
                    Dim y = RH * (r - _bar.Value + 1)
                    If y > ClientSize.Height Then Exit For
                    rc = New Rectangle(c.X, y, c.W, RH)
                    If Rows(r) Is _current Then g.FillRectangle(SystemBrushes.Highlight, rc)
                    g.DrawRectangle(SystemPens.ControlLight, rc)
                    Dim cell As New GridCellElement(r, rc)
                    RaiseEvent CellFormatting(Me, New CellFormattingEventArgs(cell))
                    _cells.Add(cell)
                    Dim img = TryCast(col, GridViewCommandColumn)?.Image
                    If TypeOf col Is GridViewCommandColumn Then
                        If img IsNot Nothing Then g.DrawImage(img, rc.X + (rc.Width - img.Width) \ 2, rc.Y + (rc.Height - img.Height) \ 2) _
                        Else ControlPaint.DrawButton(g, Rectangle.Inflate(rc, -2, -2), ButtonState.Normal)
                    Else
                        TextRenderer.DrawText(g, col.Display(Rows(r).Cells(c.Col).Value), Font, rc,
                            If(Rows(r) Is _current, SystemColors.HighlightText, ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                    End If
                Next
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim r = _bar.Value + e.Y \ RH - 1
            If e.Y < RH OrElse r >= Rows.Count Then Return
            Dim hit = Cols().FirstOrDefault(Function(c) e.X >= c.X AndAlso e.X < c.X + c.W)
            If e.Button = MouseButtons.Right Then
                RightClickRow(r, e.Location)
            ElseIf e.Button = MouseButtons.Left AndAlso hit.W > 0 Then
                ClickCell(r, hit.Col)
            End If
        End Sub

        ' What a right click on a row does: the row becomes current and the menu ContextMenuOpening gives opens.
        ' Tests call it to open a row's menu.
        Public Function RightClickRow(rowIndex As Integer, Optional at As Point = Nothing) As RadDropDownMenu
            CurrentRow = Rows(rowIndex)
            Dim a As New ContextMenuOpeningEventArgs
            RaiseEvent ContextMenuOpening(Me, a)
            If a.Cancel OrElse a.ContextMenu Is Nothing Then Return Nothing
            a.ContextMenu.Show(Me, at)
            Return a.ContextMenu
        End Function

        ' What a left click on a cell does: the row becomes current, and in a command column CommandCellClick
        ' is raised with that row and column. Tests call it to press a cell's command button.
        Public Sub ClickCell(rowIndex As Integer, columnIndex As Integer)
            CurrentRow = Rows(rowIndex)
            If TypeOf Columns(columnIndex) Is GridViewCommandColumn Then RaiseEvent CommandCellClick(Me, New GridViewCellEventArgs(Rows(rowIndex), Columns(columnIndex)))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim cell = _cells.FirstOrDefault(Function(c) c.Bounds.Contains(e.Location))
            Dim tip = If(cell Is Nothing, Nothing, cell.ToolTipText)
            If tip <> _tip.GetToolTip(Me) Then _tip.SetToolTip(Me, tip)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If _bar.Visible Then _bar.Value = Math.Max(0, Math.Min(_bar.Maximum - _bar.LargeChange + 1, _bar.Value - Math.Sign(e.Delta) * 3))
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            If Rows IsNot Nothing Then RowsChanged()
        End Sub

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
