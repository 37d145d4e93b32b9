''' <summary>
''' Word and Excel steps of WildfireExport, late-bound like its callers. Word text is typed at the end of the
''' document; Excel rows and columns count from 1.
''' </summary>
Module OfficeExport

    Public Function Word_Begin(ByVal app As Object) As Object
        Return app.Documents.Add()
    End Function

    Public Sub Word_TitleBig(ByVal app As Object, ByVal title As String, ByVal subTitle As String)
        Word_Line(app, title, -2)
        If subTitle <> "" Then Word_Line(app, subTitle, -3)
    End Sub

    Public Sub Word_TitleSmall(ByVal app As Object, ByVal title As String)
        Word_Line(app, title, -3)
    End Sub

    Public Sub Word_Absaz(ByVal app As Object, ByVal text As String)
        Word_Line(app, text, -1)
    End Sub

    ' One paragraph in a built-in style: -1 Normal, -2 Heading 1, -3 Heading 2. EndKey(6) goes to the end.
    Private Sub Word_Line(ByVal app As Object, ByVal text As String, ByVal style As Integer)
        Dim sel As Object = app.Selection
        sel.EndKey(6)
        sel.Style = style
        sel.TypeText(text)
        sel.TypeParagraph()
    End Sub

    Public Function Excel_NewBook(ByVal app As Object) As Object
        Return app.Workbooks.Add()
    End Function

    ' Title in row 1, subtitle in row 2, row 3 left empty.
    Public Sub Excel_TitleBig(ByVal sheet As Object, ByVal title As String, ByVal subTitle As String)
        sheet.Cells(1, 1).Value = title
        sheet.Cells(1, 1).Font.Bold = True
        sheet.Cells(1, 1).Font.Size = 14
        sheet.Cells(2, 1).Value = subTitle
    End Sub

    ' Writes values into row, one column each from column 1, and moves row on to the next row.
    Public Sub Excel_GroupData(ByVal sheet As Object, ByRef row As Integer, ByVal values As Object())
        For i As Integer = 0 To values.Length - 1
            sheet.Cells(row, i + 1).Value = values(i)
        Next
        row += 1
    End Sub

    ' Fills rows firstRow to lastRow, columns 1 to columns, with color (an RGB value).
    Public Sub Excel_GroupColor(ByVal sheet As Object, ByVal firstRow As Integer, ByVal lastRow As Integer, ByVal color As Integer, ByVal columns As Integer)
        sheet.Range(sheet.Cells(firstRow, 1), sheet.Cells(lastRow, columns)).Interior.Color = color
    End Sub

    Public Sub Excel_TrioData(ByVal sheet As Object, ByRef row As Integer, ByVal c1 As Object, ByVal c2 As Object, ByVal c3 As Object)
        Excel_GroupData(sheet, row, New Object() {c1, c2, c3})
    End Sub

    Public Sub Excel_TrioColor(ByVal sheet As Object, ByVal firstRow As Integer, ByVal lastRow As Integer, ByVal color As Integer)
        Excel_GroupColor(sheet, firstRow, lastRow, color, 3)
    End Sub

End Module
