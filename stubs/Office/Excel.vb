' Stands in for Microsoft Excel (Microsoft.Office.Interop.Excel and ProgId "Excel.Application"): only the members
' the add-in calls, early-bound (reading the MCHS sheet) or late-bound (the exports). Workbooks are real .xls files,
' read and written through NPOI (HSSF).
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlExcel7 = 39
    End Enum

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        ''' <summary>
        ''' Only stored; no window is ever shown, unlike Excel, where True makes the application
        ''' visible.
        ''' </summary>
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' Does nothing in this stub, while Excel's Quit ends the application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Dim b As New Workbook(New HSSFWorkbook)
            ' A new workbook gets exactly one sheet, named "Лист1". In Excel the sheet count comes
            ' from its SheetsInNewWorkbook setting and the name from its language.
            b.Sheets.Add()
            Return b
        End Function

        Public Function Open(Filename As String) As Workbook
            Using f = System.IO.File.OpenRead(Filename)
                Return New Workbook(New HSSFWorkbook(f))
            End Using
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly B As HSSFWorkbook
        Friend ReadOnly Styles As New Dictionary(Of String, ICellStyle)
        Friend FreeColor As Short = 63
        Public ReadOnly Property Sheets As Sheets

        Friend Sub New(b As HSSFWorkbook)
            Me.B = b
            Sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        ''' <summary>
        ''' FileFormat is ignored: the file is always written as an .xls workbook through HSSF,
        ''' whatever format or extension is asked for, unlike Excel, which saves in the format
        ''' requested.
        ''' </summary>
        Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing)
            Using f = System.IO.File.Create(Filename)
                B.Write(f)
            End Using
        End Sub

        Public Sub Close()
            B.Close()
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly W As Workbook

        Friend Sub New(w As Workbook)
            Me.W = w
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return W.B.NumberOfSheets
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                ' Only a 1-based position works here, because a sheet name, which Excel's Sheets
                ' also accepts, fails in CInt.
                Return New Worksheet(W, W.B.GetSheetAt(CInt(Index) - 1))
            End Get
        End Property

        ' A new sheet goes before the active one and becomes active.
        Public Function Add() As Worksheet
            Dim n = Count + 1
            Do While W.B.GetSheet("Лист" & n) IsNot Nothing
                n += 1
            Loop
            Dim pos = If(Count = 0, 0, W.B.ActiveSheetIndex)
            Dim s = W.B.CreateSheet("Лист" & n)
            W.B.SetSheetOrder(s.SheetName, pos)
            W.B.SetActiveSheet(pos)
            W.B.SetSelectedTab(pos)
            Return New Worksheet(W, s)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(1, Count).Select(Function(i) Item(i)).GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly W As Workbook, S As ISheet

        Friend Sub New(w As Workbook, s As ISheet)
            Me.W = w
            Me.S = s
        End Sub

        Public Property Name As String
            Get
                Return S.SheetName
            End Get
            Set(value As String)
                W.B.SetSheetName(W.B.GetSheetIndex(S), value)
            End Set
        End Property

        Public ReadOnly Property Cells(RowIndex As Integer, ColumnIndex As Integer) As Range
            Get
                Return New Range(Me, RowIndex, ColumnIndex, RowIndex, ColumnIndex)
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As Range, Cell2 As Range) As Range
            Get
                Return New Range(Me, Math.Min(Cell1.R1, Cell2.R1), Math.Min(Cell1.C1, Cell2.C1), Math.Max(Cell1.R2, Cell2.R2), Math.Max(Cell1.C2, Cell2.C2))
            End Get
        End Property

        Friend Function Cell(r As Integer, c As Integer, create As Boolean) As ICell
            Dim row = S.GetRow(r - 1)
            If row Is Nothing AndAlso create Then row = S.CreateRow(r - 1)
            If row Is Nothing Then Return Nothing
            Dim x = row.GetCell(c - 1)
            Return If(x Is Nothing AndAlso create, row.CreateCell(c - 1), x)
        End Function
    End Class

    Public Class Range
        Friend ReadOnly S As Worksheet, R1, C1, R2, C2 As Integer

        Friend Sub New(s As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.S = s : Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
        End Sub

        ' As Excel gives it: a number, a date (number in a date format), text, a truth value; Nothing when empty.
        Public Property Value As Object
            Get
                ' Only the top-left cell is read, so a range of several cells yields one value
                ' here, where Excel returns a two-dimensional array.
                Dim c = S.Cell(R1, C1, False)
                If c Is Nothing Then Return Nothing
                Select Case If(c.CellType = CellType.Formula, c.CachedFormulaResultType, c.CellType)
                    Case CellType.Numeric
                        Return If(DateUtil.IsCellDateFormatted(c), CObj(c.DateCellValue), c.NumericCellValue)
                    Case CellType.String
                        Return c.StringCellValue
                    Case CellType.Boolean
                        Return c.BooleanCellValue
                End Select
                Return Nothing
            End Get
            Set(value As Object)
                For Each c In All()
                    If value Is Nothing OrElse "".Equals(value) Then
                        c.SetBlank()
                    ElseIf TypeOf value Is String Then
                        c.SetCellValue(CStr(value))
                    Else
                        ' A Boolean also reaches CDbl and is stored as a number, -1 for True,
                        ' whereas Excel keeps it as a truth value.
                        c.SetCellValue(CDbl(value))
                    End If
                Next
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Private Iterator Function All() As IEnumerable(Of ICell)
            For r = R1 To R2
                For c = C1 To C2
                    Yield S.Cell(r, c, True)
                Next
            Next
        End Function

        ' Gives every cell a style like its own with one change; styles are shared per (old style, change).
        Friend Sub Restyle(key As String, change As Action(Of ICellStyle))
            Dim w = S.W
            For Each c In All()
                Dim st As ICellStyle = Nothing
                Dim k = c.CellStyle.Index & key
                If Not w.Styles.TryGetValue(k, st) Then
                    st = w.B.CreateCellStyle()
                    st.CloneStyleFrom(c.CellStyle)
                    change(st)
                    w.Styles(k) = st
                End If
                c.CellStyle = st
            Next
        End Sub

        Friend Sub Refont(key As String, change As Action(Of IFont))
            Dim b = S.W.B
            Restyle(key, Sub(st)
                             Dim o = st.GetFont(b), f = b.CreateFont()
                             f.FontName = o.FontName
                             f.FontHeight = o.FontHeight
                             f.IsBold = o.IsBold
                             change(f)
                             st.SetFont(f)
                         End Sub)
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly R As Range

        Friend Sub New(r As Range)
            Me.R = r
        End Sub

        ' An RGB value as VB's RGB() gives it (red in the low byte); the .xls palette gets the colour if it lacks it.
        Public WriteOnly Property Color As Object
            Set(value As Object)
                Dim v = CInt(value), w = R.S.W
                Dim red = CByte(v And 255), green = CByte(v >> 8 And 255), blue = CByte(v >> 16 And 255)
                Dim pal = w.B.GetCustomPalette()
                Dim found = pal.FindColor(red, green, blue)
                Dim idx As Short
                If found Is Nothing Then
                    idx = w.FreeColor
                    w.FreeColor -= 1S
                    pal.SetColorAtIndex(idx, red, green, blue)
                Else
                    idx = found.Indexed
                End If
                R.Restyle("c" & v, Sub(st)
                                       st.FillForegroundColor = idx
                                       st.FillPattern = FillPattern.SolidForeground
                                   End Sub)
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly R As Range

        Friend Sub New(r As Range)
            Me.R = r
        End Sub

        Public WriteOnly Property Bold As Boolean
            Set(value As Boolean)
                R.Refont("b" & value, Sub(f) f.IsBold = value)
            End Set
        End Property

        Public WriteOnly Property Size As Double
            Set(value As Double)
                R.Refont("s" & value, Sub(f) f.FontHeightInPoints = value)
            End Set
        End Property
    End Class

End Namespace
