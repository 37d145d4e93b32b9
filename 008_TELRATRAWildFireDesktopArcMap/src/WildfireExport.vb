' Exports wildfire results to Word documents, Excel workbooks and tab-separated text files, with
' one Word, Excel and text routine for each kind of data: monitoring layers and fires, forecast
' layers, fires and zones, and danger layers and objects. The Word routines start Word through
' late-bound COM and write '^'-separated lines into a collapsed range, which ConvertToTable then
' turns into a table. The Excel routines write rows through OfficeExport helpers that share a
' running row index. Layer exports take their column headers from the first item, so every item is
' expected to carry the same keys in the same order. Each routine builds content inside a Try with
' an empty Catch, so the save, close and COM release steps still run when building fails part way.
Imports TELRATRA.WildFire.Desktop.Interface
Module WildfireExport

#Region "Мониторинг"

    ''' <summary>
    ''' Builds one table in a new Word document under the layer name. The header row holds each
    ''' KeyUnit of the first fire, and each fire adds one row of its Values. If Word cannot be
    ''' created, the routine returns without writing any file.
    ''' </summary>
    Public Sub MonitoringLayerExportDOC(ByVal mr As IMonitoringResult, ByVal ExportFileName As String)

        Dim WordApp As Object
        Try
            ' When Word is not installed or cannot start, CreateObject throws and the Catch leaves
            ' the routine before any document exists.
            WordApp = CreateObject("Word.Application") 'создаём обьект Word
        Catch ex As Exception
            Exit Sub
        End Try

        Dim NewDoc As Object
        ' Word_Begin runs outside the Try, so a failure there reaches the caller and no file is
        ' saved.
        NewDoc = OfficeExport.Word_Begin(WordApp) 'создаем новый документ 
        Dim WorkRange As Object
        WorkRange = Nothing


        ' Any failure below stops content building but not the save and quit steps after the Try,
        ' so a partial document can still be written.
        Try


            OfficeExport.Word_TitleBig(WordApp, mr.Name, "")

            ' Fires must hold at least one fire. Otherwise this read throws and the saved document
            ' holds only the title.
            Dim tmpFire As IFire = mr.Fires.Item(0)

            Dim parameterList As String = ""
            Dim i As Integer
            ' Joins the entries with '^' and leaves it off after the last one, so entries with
            ' KeyUnit A, B and C give "A^B^C". ConvertToTable then gives exactly one cell per
            ' entry.
            For i = 0 To tmpFire.Dictionary.Count - 1
                If i < tmpFire.Dictionary.Count - 1 Then
                    parameterList = parameterList + tmpFire.Dictionary.Item(i).KeyUnit + "^"
                Else
                    parameterList = parameterList + tmpFire.Dictionary.Item(i).KeyUnit
                End If
            Next
            ' After the range is collapsed to a point, each InsertAfter and InsertParagraphAfter
            ' extends WorkRange over the new text. At ConvertToTable the range therefore covers
            ' the header and every data line.
            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(parameterList)
            WorkRange.InsertParagraphAfter()

            ' The For Each reuses tmpFire and starts again from the first fire, so that fire also
            ' gets a data row. With three fires the table has four rows.
            For Each tmpFire In mr.Fires
                parameterList = ""
                For i = 0 To tmpFire.Dictionary.Count - 1
                    If i < tmpFire.Dictionary.Count - 1 Then
                        parameterList = parameterList + tmpFire.Dictionary.Item(i).Value + "^"
                    Else
                        parameterList = parameterList + tmpFire.Dictionary.Item(i).Value
                    End If
                Next
                WorkRange.InsertAfter(parameterList)
                WorkRange.InsertParagraphAfter()

            Next

            ' Each paragraph becomes a row, and each '^' starts a new cell. A Value that contains
            ' '^' gives its row an extra cell.
            WorkRange.ConvertToTable("^")

            ' AutoFormat has its own Try, so a formatting failure leaves the plain table but does
            ' not skip the paragraph and Word_Absaz steps that follow.
            Try
                NewDoc.Tables.Item(1).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try


            ' The selection is moved and then used as the working object, so the closing paragraph
            ' and Word_Absaz start from the moved selection and not from the table range.
            WordApp.Selection.Move(4, 2000000)
            WorkRange = WordApp.Selection
            WorkRange.InsertParagraphAfter()


            OfficeExport.Word_Absaz(WordApp, "")
        Catch ex As Exception

        End Try


        ' Runs whatever happened in the Try above. SaveAs writes to ExportFileName in whatever
        ' format Word chooses for that name.
        NewDoc.SaveAs(ExportFileName)
        NewDoc.Close()
        WordApp.Quit()

        ' The wrappers are released only after Quit, in the order range, document, application, so
        ' no reference from this code keeps the Word process alive.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(WorkRange)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(NewDoc)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(WordApp)
    End Sub

    ''' <summary>
    ''' Fills the first worksheet of a new workbook with a title, a grey header row of the first
    ''' fire's KeyUnit values, and then one row of Values per fire. If Excel cannot be created, no
    ''' file is written.
    ''' </summary>
    Public Sub MonitoringLayerExportXLS(ByVal mr As IMonitoringResult, ByVal ExportFileName As String)

        Dim excelApp As Object
        Try
            excelApp = CreateObject("Excel.Application")
        Catch ex As Exception
            Exit Sub
        End Try


        ' Excel_NewBook and the sheet lookup run outside the Try, so their failures reach the
        ' caller.
        Dim excelbooks As Object = OfficeExport.Excel_NewBook(excelApp)
        Dim workbooksheet As Object = excelbooks.WorkSheets(1)
        Try

            workbooksheet.Name = "термоточки"

            OfficeExport.Excel_TitleBig(workbooksheet, mr.Name, "")
            ' Rows start at 4. The same index variable goes to every Excel_GroupData call, and
            ' index - 1 is then used as the row just written. That counter is the state the data
            ' and colour calls share.
            Dim index As Integer = 4
            Dim tmpFire As IFire = mr.Fires(0)
            Dim dataarr As New List(Of Object)
            For Each tDic As ITrioDictionary In tmpFire.Dictionary
                dataarr.Add(tDic.KeyUnit)
            Next
            OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)
            ' Colours a single row, from index - 1 to index - 1, across dataarr.Count columns.
            ' This row is the header just written.
            OfficeExport.Excel_GroupColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200), dataarr.Count)

            ' The loop starts again from the first fire, so every fire, the first included, gets a
            ' data row under the header.
            For Each tmpFire In mr.Fires

                ' dataarr is reused, and clearing it keeps each row to this fire's values only,
                ' with as many cells as the fire has entries.
                dataarr.Clear()
                For Each tDic As ITrioDictionary In tmpFire.Dictionary
                    dataarr.Add(tDic.Value)
                Next
                OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)

            Next


        Catch ex As Exception


        End Try

        ' The xlExcel7 file format is passed explicitly, so the workbook is saved in that format
        ' whatever extension ExportFileName has.
        excelbooks.SaveAs(ExportFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel7)
        excelbooks.Close()
        excelApp.Quit()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(workbooksheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelbooks)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)
    End Sub

    ''' <summary>
    ''' Writes a tab-separated table: a header line of the first fire's bare Keys, then one line of
    ''' Values per fire. The writer overwrites any existing file, and it is opened outside the Try,
    ''' so a path that cannot be opened raises to the caller.
    ''' </summary>
    Public Sub MonitoringLayerExportText(ByVal mr As IMonitoringResult, ByVal ExportFileName As String)
        Dim TxtFile As New System.IO.StreamWriter(ExportFileName, False)


        Dim strLayer As String

        Try
            ' Fires must not be empty. This read is inside the Try, so the file is still closed
            ' if it fails.
            Dim tmpFire As IFire = mr.Fires(0)


            strLayer = ""
            For Each tDic As ITrioDictionary In tmpFire.Dictionary
                ' Every field, the last one included, is followed by a tab. Keys "T" and "Lat"
                ' give "T<tab>Lat<tab>".
                strLayer = strLayer & tDic.Key & vbTab
            Next
            TxtFile.WriteLine(strLayer)

            ' Every fire, the first included, is written as a data line after the header.
            For Each tmpFire In mr.Fires

                strLayer = ""
                For Each tDic As ITrioDictionary In tmpFire.Dictionary
                    strLayer = strLayer + tDic.Value + vbTab
                Next
                TxtFile.WriteLine(strLayer)

            Next

        Catch ex As Exception

        End Try
        ' Close runs after the Try, so lines written before a failure are flushed to the file.
        TxtFile.Close()


    End Sub

    ''' <summary>
    ''' Writes a single fire as a three-column Word table with Parameter, Value and Unit columns.
    ''' Each Dictionary entry becomes one row under a fixed header.
    ''' </summary>
    Public Sub MonitoringFireExportDOC(ByVal fire As IFire, ByVal ExportFileName As String)
        Dim WordApp As Object
        Try
            WordApp = CreateObject("Word.Application") 'создаём обьект Word
        Catch ex As Exception

            Exit Sub
        End Try

        Dim NewDoc As Object
        NewDoc = OfficeExport.Word_Begin(WordApp) 'создаем новый документ
        Dim WorkRange As Object
        WorkRange = Nothing
        Try

            ' The header uses the same '^' separator as the data rows, so ConvertToTable gives it
            ' the same three cells.
            Dim strTmp As String = "Параметр^Значение^Единица измерения"

            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(strTmp)
            WorkRange.InsertParagraphAfter()

            For Each trd As ITrioDictionary In fire.Dictionary


                ' Value goes through Convert.ToString, while Key and Unit are joined as they are.
                ' Each row always has exactly two separators.
                strTmp = trd.Key & "^" & Convert.ToString(trd.Value) & "^" & trd.Unit
                WorkRange.InsertAfter(strTmp)
                WorkRange.InsertParagraphAfter()


            Next

            ' Produces Dictionary.Count + 1 rows of three cells, because of the header row.
            WorkRange.ConvertToTable("^")
            Try
                NewDoc.Tables.Item(1).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try

            WordApp.Selection.Move(4, 2000000)
            WorkRange = WordApp.Selection
            WorkRange.InsertParagraphAfter()


            OfficeExport.Word_Absaz(WordApp, "")
        Catch ex As Exception

        End Try


        ' The document is saved even when the table step failed, so it may hold only part of the
        ' rows.
        NewDoc.SaveAs(ExportFileName)
        NewDoc.Close()
        WordApp.Quit()

        System.Runtime.InteropServices.Marshal.ReleaseComObject(WorkRange)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(NewDoc)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(WordApp)

    End Sub

    ''' <summary>
    ''' Writes a single fire as Parameter, Value and Unit rows through Excel_TrioData, starting at
    ''' row 1. The header row is coloured grey before the entry rows follow.
    ''' </summary>
    Public Sub MonitoringFireExportXLS(ByVal fire As IFire, ByVal ExportFileName As String)
        Dim excelApp As Object

        Try
            excelApp = CreateObject("Excel.Application")
        Catch ex As Exception
            Exit Sub
        End Try


        Dim excelbooks As Object = OfficeExport.Excel_NewBook(excelApp)
        Dim workbooksheet As Object = excelbooks.WorkSheets(1)
        Try
            Dim index As Integer = 1
            OfficeExport.Excel_TrioData(workbooksheet, index, "Параметр", "Значение", "Ед.изм.")
            ' index - 1 marks the header row just written, so only that row is coloured.
            OfficeExport.Excel_TrioColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200))
            For Each tld As ITrioDictionary In fire.Dictionary
                ' Every entry is written with the same index variable that the header call used,
                ' so the rows follow on from it.
                OfficeExport.Excel_TrioData(workbooksheet, index, tld.Key, tld.Value, tld.Unit)
            Next


        Catch ex As Exception

        End Try

        ' The workbook is saved even when filling the rows failed part way.
        excelbooks.SaveAs(ExportFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel7)
        excelbooks.Close()
        excelApp.Quit()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(workbooksheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelbooks)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)
    End Sub

    ''' <summary>
    ''' Writes the fire's FireDescription as the whole file content. An empty file is still created
    ''' when reading that text fails.
    ''' </summary>
    Public Sub MonitoringFireExportText(ByVal fire As IFire, ByVal ExportFileName As String)
        Dim TxtFile As New System.IO.StreamWriter(ExportFileName, False)
        Try
            TxtFile.WriteLine(fire.FireDescription)

        Catch ex As Exception
        End Try

        TxtFile.Close()
    End Sub

#End Region
#Region "Прогнозы"

    ''' <summary>
    ''' Builds two Word tables under the layer name. A "fires" table has one row per fire, and a
    ''' "zones" table has one row per zone of every fire, each row led by its fire number. Both
    ''' tables take their headers from the first fire.
    ''' </summary>
    Public Sub ForecastLayerExportDOC(ByVal fr As IFireResult, ByVal ExportFileName As String)


        Dim WordApp As Object
        Try
            WordApp = CreateObject("Word.Application") 'создаём обьект Word
        Catch ex As Exception
            Exit Sub
        End Try

        Dim NewDoc As Object
        NewDoc = OfficeExport.Word_Begin(WordApp) 'создаем новый документ
        Dim WorkRange As Object
        WorkRange = Nothing


        Try

            ' The big title and then a small heading come before the first table, so the table
            ' follows them at the selection.
            OfficeExport.Word_TitleBig(WordApp, fr.Name, "")
            OfficeExport.Word_TitleSmall(WordApp, "Пожары")
            ' Fires must not be empty. Otherwise only the title and heading are saved.
            Dim tmpFire As IFire = fr.Fires.Item(0)

            Dim parameterList As String = ""
            Dim i As Integer
            For i = 0 To tmpFire.Dictionary.Count - 1
                If i < tmpFire.Dictionary.Count - 1 Then
                    parameterList = parameterList + tmpFire.Dictionary.Item(i).KeyUnit + "^"
                Else
                    parameterList = parameterList + tmpFire.Dictionary.Item(i).KeyUnit
                End If
            Next
            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(parameterList)
            WorkRange.InsertParagraphAfter()

            ' Every fire, the first included, adds a data row below the header from the first
            ' fire.
            For Each tmpFire In fr.Fires
                parameterList = ""
                For i = 0 To tmpFire.Dictionary.Count - 1
                    If i < tmpFire.Dictionary.Count - 1 Then
                        parameterList = parameterList + tmpFire.Dictionary.Item(i).Value + "^"
                    Else
                        parameterList = parameterList + tmpFire.Dictionary.Item(i).Value
                    End If
                Next
                WorkRange.InsertAfter(parameterList)
                WorkRange.InsertParagraphAfter()

            Next

            ' Turns the header and the fire rows into the document's first table, splitting cells
            ' at '^'.
            WorkRange.ConvertToTable("^")
            Try
                NewDoc.Tables.Item(1).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try

            ' The selection is moved past the first table, so the small heading and the zone table
            ' start from there.
            WordApp.Selection.Move(4, 2000000)
            WorkRange = WordApp.Selection
            WorkRange.InsertParagraphAfter()


            OfficeExport.Word_Absaz(WordApp, "")

            OfficeExport.Word_TitleSmall(WordApp, "Зоны")

            ' The For Each above left tmpFire on the last fire, so it is set back to the first
            ' fire to build the zone header.
            tmpFire = fr.Fires.Item(0)

            ' The zone header is a fixed fire-number column followed by the first zone's KeyUnit
            ' values. The first fire must therefore have at least one zone.
            parameterList = "№ пожара^"
            For i = 0 To tmpFire.Zones(0).Parameters.Count - 1

                If i < tmpFire.Zones(0).Parameters.Count - 1 Then
                    parameterList = parameterList & tmpFire.Zones(0).Parameters.Item(i).KeyUnit & "^"
                Else
                    parameterList = parameterList & tmpFire.Zones(0).Parameters.Item(i).KeyUnit
                End If
            Next

            ' A fresh range is taken at the current selection, so the zone lines are not added to
            ' the range that already became the first table.
            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(parameterList)
            WorkRange.InsertParagraphAfter()

            ' One row per zone, each led by its fire's number. Fires with two and three zones give
            ' five rows under the header, and a fire with no zones adds none.
            For Each tmpFire In fr.Fires
                For Each tz As IFireZone In tmpFire.Zones
                    parameterList = tmpFire.FireNumber & "^"
                    For i = 0 To tz.Parameters.Count - 1
                        If i < tz.Parameters.Count - 1 Then
                            parameterList = parameterList + tz.Parameters.Item(i).Value + "^"
                        Else
                            parameterList = parameterList + tz.Parameters.Item(i).Value
                        End If
                    Next
                    WorkRange.InsertAfter(parameterList)
                    WorkRange.InsertParagraphAfter()

                Next

            Next

            ' Only the zone lines are in WorkRange now, so this builds a separate second table.
            WorkRange.ConvertToTable("^")
            Try
                ' Item(2) is the second table in document order, which is the zone table built
                ' just above.
                NewDoc.Tables.Item(2).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try
            WordApp.Selection.Move(4, 2000000)
            WorkRange = WordApp.Selection
            WorkRange.InsertParagraphAfter()


            OfficeExport.Word_Absaz(WordApp, "")
        Catch ex As Exception

        End Try


        ' The document is saved even when the zone section failed, so it may hold only the fire
        ' table.
        NewDoc.SaveAs(ExportFileName)
        NewDoc.Close()
        WordApp.Quit()

        System.Runtime.InteropServices.Marshal.ReleaseComObject(WorkRange)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(NewDoc)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(WordApp)

    End Sub

    ''' <summary>
    ''' Adds two worksheets to a new workbook, one for fires and one for zones, each with the layer
    ''' title, a grey header row and data rows. A white band is then coloured over the data rows.
    ''' </summary>
    Public Sub ForecastLayerExportXLS(ByVal fr As IFireResult, ByVal ExportFileName As String)

        Dim excelApp As Object
        Try
            excelApp = CreateObject("Excel.Application") 'создаём обьект Excel
        Catch ex As Exception
            Exit Sub
        End Try

        Dim excelbooks As Object = OfficeExport.Excel_NewBook(excelApp)
        ' WorkSheets.Add inserts a new sheet instead of reusing the first one, and the fire table
        ' is written there.
        Dim workbooksheet As Object = excelbooks.WorkSheets.Add

        Try

            workbooksheet.Name = "пожары"
            OfficeExport.Excel_TitleBig(workbooksheet, fr.Name, "")
            Dim index As Integer = 4
            ' Fires must not be empty. The header comes from the first fire's KeyUnit values.
            Dim tmpFire As IFire = fr.Fires(0)
            Dim dataarr As New List(Of Object)
            For Each tDic As ITrioDictionary In tmpFire.Dictionary
                dataarr.Add(tDic.KeyUnit)
            Next
            OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)
            OfficeExport.Excel_GroupColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200), dataarr.Count)

            For Each tmpFire In fr.Fires

                dataarr.Clear()
                For Each tDic As ITrioDictionary In tmpFire.Dictionary
                    dataarr.Add(tDic.Value)
                Next
                OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)

            Next
            ' Colours rows 5 to index - 1 white across the last row's column count. If the header
            ' advanced index from 4 to 5 and three fires followed, the band covers rows 5 to 7.
            OfficeExport.Excel_GroupColor(workbooksheet, 5, index - 1, RGB(255, 255, 255), dataarr.Count)

            ' A second Add gives the zones their own sheet, and workbooksheet now refers to it, so
            ' the calls below write there.
            workbooksheet = excelbooks.WorkSheets.Add
            workbooksheet.Name = "зоны"

            OfficeExport.Excel_TitleBig(workbooksheet, fr.Name, "")
            ' index is reset to 4 because the new sheet starts empty.
            index = 4
            tmpFire = fr.Fires(0)
            dataarr.Clear()
            ' The fixed fire-number column comes first in the header, to match the FireNumber that
            ' leads each zone row.
            dataarr.Add("№ пожара")

            ' The first fire must have at least one zone, because the header comes from its first
            ' zone.
            For Each tDic As ITrioDictionary In tmpFire.Zones(0).Parameters
                dataarr.Add(tDic.KeyUnit)
            Next
            OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)
            OfficeExport.Excel_GroupColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200), dataarr.Count)

            ' One row per zone per fire. A fire without zones adds no row.
            For Each tmpFire In fr.Fires
                For Each tz As IFireZone In tmpFire.Zones
                    dataarr.Clear()
                    dataarr.Add(tmpFire.FireNumber)
                    For Each tDic As ITrioDictionary In tz.Parameters
                        dataarr.Add(tDic.Value)
                    Next
                    OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)

                Next
            Next

            ' The white band uses the column count of the last zone row written, so it assumes
            ' every zone has the same number of parameters.
            OfficeExport.Excel_GroupColor(workbooksheet, 5, index - 1, RGB(255, 255, 255), dataarr.Count)


        Catch ex As Exception


        End Try

        ' Runs even when the zone sheet failed part way, so the workbook can hold a full fire
        ' sheet and a partial zone sheet.
        excelbooks.SaveAs(ExportFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel7)
        excelbooks.Close()
        excelApp.Quit()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(workbooksheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelbooks)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)

    End Sub

    ''' <summary>
    ''' Writes two tab-separated sections, fires and zones, each framed by dashed lines. The fire
    ''' header uses KeyUnit, and each zone row is led by its fire number.
    ''' </summary>
    Public Sub ForecastLayerExportText(ByVal fr As IFireResult, ByVal ExportFileName As String)
        Dim TxtFile As New System.IO.StreamWriter(ExportFileName, False)

        Dim strLayer As String

        Try
            ' Fires must not be empty. This read happens inside the Try.
            Dim tmpFire As IFire = fr.Fires(0)

            ' The dashed lines and headings separate the two sections in the plain text.
            TxtFile.WriteLine("--------------------------")
            TxtFile.WriteLine("Пожары")
            TxtFile.WriteLine("------")

            strLayer = ""
            For Each tDic As ITrioDictionary In tmpFire.Dictionary
                strLayer = strLayer & tDic.KeyUnit & vbTab
            Next
            TxtFile.WriteLine(strLayer)

            ' Every fire, the first included, gets a data line with a trailing tab.
            For Each tmpFire In fr.Fires

                strLayer = ""
                For Each tDic As ITrioDictionary In tmpFire.Dictionary
                    strLayer = strLayer + tDic.Value + vbTab
                Next
                TxtFile.WriteLine(strLayer)

            Next
            TxtFile.WriteLine("--------------------------")
            TxtFile.WriteLine("")

            TxtFile.WriteLine("--------------------------")
            TxtFile.WriteLine("Зоны")
            TxtFile.WriteLine("------")

            ' The zone header is taken from the first fire's first zone, with bare keys, while
            ' the fire header uses KeyUnit.
            tmpFire = fr.Fires(0)
            strLayer = "№ пожара" & vbTab
            For Each tzones As ITrioDictionary In tmpFire.Zones(0).Parameters
                strLayer = strLayer & tzones.Key & vbTab
            Next
            TxtFile.WriteLine(strLayer)

            ' One line per zone per fire. The fire number and a tab come first, then the zone's
            ' Values, each followed by a tab.
            For Each tmpFire In fr.Fires
                For Each tz As IFireZone In tmpFire.Zones
                    strLayer = tmpFire.FireNumber & vbTab

                    For Each tDic As ITrioDictionary In tz.Parameters
                        strLayer = strLayer + tDic.Value + vbTab
                    Next
                    TxtFile.WriteLine(strLayer)

                Next
            Next
            TxtFile.WriteLine("--------------------------")


        Catch ex As Exception

        End Try
        ' Runs after the Try, so whatever was written before a failure is kept.
        TxtFile.Close()

    End Sub

    ''' <summary>
    ''' Builds two Word tables for one fire. The first is a Parameter, Value and Unit table of the
    ''' fire's Dictionary. The second is a zone table with a header of the first zone's KeyUnit
    ''' values and one row per zone, with no fire-number column.
    ''' </summary>
    Public Sub ForecastFireExportDOC(ByVal fire As IFire, ByVal ExportFileName As String)

        Dim WordApp As Object
        Try
            WordApp = CreateObject("Word.Application") 'создаём обьект Word
        Catch ex As Exception
            Exit Sub
        End Try

        Dim NewDoc As Object
        NewDoc = OfficeExport.Word_Begin(WordApp) 'создаем новый документ
        Dim WorkRange As Object
        WorkRange = Nothing
        Try

            Dim strTmp As String = "Параметр^Значение^Единица измерения"

            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(strTmp)
            WorkRange.InsertParagraphAfter()

            For Each trd As ITrioDictionary In fire.Dictionary


                ' Each row always has three cells, because Key, the converted Value and Unit are
                ' joined with two separators.
                strTmp = trd.Key & "^" & Convert.ToString(trd.Value) & "^" & trd.Unit
                WorkRange.InsertAfter(strTmp)
                WorkRange.InsertParagraphAfter()


            Next

            WorkRange.ConvertToTable("^")
            Try
                NewDoc.Tables.Item(1).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try

            ' The selection is moved past the first table before the zone section begins.
            WordApp.Selection.Move(4, 2000000)
            WorkRange = WordApp.Selection
            WorkRange.InsertParagraphAfter()


            OfficeExport.Word_Absaz(WordApp, "")


            strTmp = ""
            Dim i As Integer
            ' The fire must have at least one zone, because the zone header comes from Zones(0).
            For i = 0 To fire.Zones(0).Parameters.Count - 1
                If i < fire.Zones(0).Parameters.Count - 1 Then
                    strTmp = strTmp & fire.Zones(0).Parameters.Item(i).KeyUnit & "^"
                Else
                    strTmp = strTmp & fire.Zones(0).Parameters.Item(i).KeyUnit
                End If

            Next


            ' A fresh collapsed range at the selection keeps the zone lines apart from the first
            ' table's range.
            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(strTmp)
            WorkRange.InsertParagraphAfter()


            ' Word_Absaz is called between the zone header line and the zone rows. The rows are
            ' still added through the same WorkRange.
            OfficeExport.Word_Absaz(WordApp, "")

            Dim j As Integer
            ' Each zone gives one row of Values joined by '^', with no separator after the last
            ' value.
            For Each tz As IFireZone In fire.Zones

                strTmp = ""
                For j = 0 To tz.Parameters.Count - 1
                    If j < tz.Parameters.Count - 1 Then
                        strTmp = strTmp + tz.Parameters.Item(j).Value + "^"
                    Else
                        strTmp = strTmp + tz.Parameters.Item(j).Value
                    End If

                Next
                WorkRange.InsertAfter(strTmp)
                WorkRange.InsertParagraphAfter()

            Next

            ' Turns the zone header and rows into a table. Item(2) below is that table, the second
            ' one in the document.
            WorkRange.ConvertToTable("^")
            Try
                NewDoc.Tables.Item(2).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try


        Catch ex As Exception

        End Try


        ' Unlike the layer routines, nothing is added after the zone table before saving.
        NewDoc.SaveAs(ExportFileName)
        NewDoc.Close()
        WordApp.Quit()

        System.Runtime.InteropServices.Marshal.ReleaseComObject(WorkRange)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(NewDoc)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(WordApp)


    End Sub

    ''' <summary>
    ''' Writes the fire's Parameter, Value and Unit rows, then one empty row, then a zone block. The
    ''' zone block has a grey header of the first zone's KeyUnit values, one row per zone, and a
    ''' white band over the zone rows.
    ''' </summary>
    Public Sub ForecastFireExportXLS(ByVal fire As IFire, ByVal ExportFileName As String)
        Dim excelApp As Object

        Try
            excelApp = CreateObject("Excel.Application")
        Catch ex As Exception
            Exit Sub
        End Try


        Dim excelbooks As Object = OfficeExport.Excel_NewBook(excelApp)
        Dim workbooksheet As Object = excelbooks.WorkSheets(1)
        Try
            Dim index As Integer = 1
            OfficeExport.Excel_TrioData(workbooksheet, index, "Параметр", "Значение", "Ед.изм.")
            OfficeExport.Excel_TrioColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200))
            For Each tld As ITrioDictionary In fire.Dictionary
                OfficeExport.Excel_TrioData(workbooksheet, index, tld.Key, tld.Value, tld.Unit)
            Next
            ' Advancing index once more leaves one empty row between the parameter rows and the
            ' zone header.
            index = index + 1
            Dim dataarr As New List(Of Object)

            ' The fire must have at least one zone, because the header comes from Zones(0).
            For Each tDic As ITrioDictionary In fire.Zones(0).Parameters
                dataarr.Add(tDic.KeyUnit)
            Next
            OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)
            OfficeExport.Excel_GroupColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200), dataarr.Count)

            ' iindex keeps the row where the first zone row will go. If index reads 12 after the
            ' header, three zones give a white band over rows 12 to 14.
            Dim iindex As Integer = index
            For Each tz As IFireZone In fire.Zones

                dataarr.Clear()

                For Each tDic As ITrioDictionary In tz.Parameters
                    dataarr.Add(tDic.Value)
                Next
                OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)

            Next

            ' The band width is the last zone row's value count, so every zone is expected to have
            ' the same number of parameters.
            OfficeExport.Excel_GroupColor(workbooksheet, iindex, index - 1, RGB(255, 255, 255), dataarr.Count)

        Catch ex As Exception

        End Try

        excelbooks.SaveAs(ExportFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel7)
        excelbooks.Close()
        excelApp.Quit()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(workbooksheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelbooks)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)
    End Sub

    ''' <summary>
    ''' Writes the fire as "Key: ValueUnit" lines under a heading, then a blank line and a
    ''' tab-separated zone table. The zone header holds the first zone's bare Keys, followed by one
    ''' line of Values per zone.
    ''' </summary>
    Public Sub ForecastFireExportText(ByVal fire As IFire, ByVal ExportFileName As String)

        Dim TxtFile As New System.IO.StreamWriter(ExportFileName, False)
        Dim strtmp As String

        Try

            TxtFile.WriteLine("Пожар")
            For Each tDic As ITrioDictionary In fire.Dictionary
                ' ValueUnit is written as it comes, so the value and its unit appear in whatever
                ' form that property returns.
                TxtFile.WriteLine(tDic.Key & ": " & tDic.ValueUnit)
            Next
            TxtFile.WriteLine("")
            strtmp = ""
            ' The fire must have at least one zone. Otherwise only the fire lines reach the file.
            For Each tzones As ITrioDictionary In fire.Zones(0).Parameters
                strtmp = strtmp & tzones.Key & vbTab
            Next
            TxtFile.WriteLine(strtmp)


            For Each tz As IFireZone In fire.Zones

                strtmp = ""
                For Each tDic As ITrioDictionary In tz.Parameters
                    strtmp = strtmp + tDic.Value + vbTab
                Next
                TxtFile.WriteLine(strtmp)

            Next
            ' The closing dashed line is written only when all zone lines were written without a
            ' failure.
            TxtFile.WriteLine("--------------------------")


        Catch ex As Exception

        End Try
        TxtFile.Close()
    End Sub

    ''' <summary>
    ''' Writes one zone's Parameters as a three-column Parameter, Value and Unit Word table, one row
    ''' per parameter under a fixed header.
    ''' </summary>
    Public Sub ForecastZoneExportDOC(ByVal Zone As IFireZone, ByVal ExportFileName As String)
        Dim WordApp As Object
        Try
            WordApp = CreateObject("Word.Application") 'создаём обьект Word
        Catch ex As Exception
            Exit Sub
        End Try

        Dim NewDoc As Object
        NewDoc = OfficeExport.Word_Begin(WordApp) 'создаем новый документ
        Dim WorkRange As Object
        WorkRange = Nothing
        Try

            Dim strTmp As String = "Параметр^Значение^Единица измерения"

            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(strTmp)
            WorkRange.InsertParagraphAfter()

            For Each trd As ITrioDictionary In Zone.Parameters

                ' The value goes through Convert.ToString, so every row keeps exactly three
                ' '^'-separated cells.
                strTmp = trd.Key & "^" & Convert.ToString(trd.Value) & "^" & trd.Unit
                WorkRange.InsertAfter(strTmp)
                WorkRange.InsertParagraphAfter()

            Next

            WorkRange.ConvertToTable("^")
            Try
                NewDoc.Tables.Item(1).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try

            ' The selection is moved past the table before the closing paragraph and Word_Absaz.
            WordApp.Selection.Move(4, 2000000)
            WorkRange = WordApp.Selection
            WorkRange.InsertParagraphAfter()


            OfficeExport.Word_Absaz(WordApp, "")
        Catch ex As Exception

        End Try


        NewDoc.SaveAs(ExportFileName)
        NewDoc.Close()
        WordApp.Quit()

        System.Runtime.InteropServices.Marshal.ReleaseComObject(WorkRange)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(NewDoc)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(WordApp)


    End Sub

    ''' <summary>
    ''' Writes one zone's Parameters as Parameter, Value and Unit rows on the first sheet, starting
    ''' at row 1 with a grey header.
    ''' </summary>
    Public Sub ForecastZoneExportXLS(ByVal Zone As IFireZone, ByVal ExportFileName As String)
        Dim excelApp As Object

        Try
            excelApp = CreateObject("Excel.Application")
        Catch ex As Exception
            Exit Sub
        End Try


        Dim excelbooks As Object = OfficeExport.Excel_NewBook(excelApp)
        Dim workbooksheet As Object = excelbooks.WorkSheets(1)
        Try
            Dim index As Integer = 1
            OfficeExport.Excel_TrioData(workbooksheet, index, "Параметр", "Значение", "Ед.изм.")
            OfficeExport.Excel_TrioColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200))

            For Each tdic As ITrioDictionary In Zone.Parameters
                ' Every parameter row is written with the same index variable that the header call
                ' used.
                OfficeExport.Excel_TrioData(workbooksheet, index, tdic.Key, tdic.Value, tdic.Unit)
            Next

        Catch ex As Exception

        End Try

        excelbooks.SaveAs(ExportFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel7)
        excelbooks.Close()
        excelApp.Quit()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(workbooksheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelbooks)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)
    End Sub

    ''' <summary>
    ''' Writes the zone's ZoneDescription as the whole file content. The file is created even when
    ''' that read fails.
    ''' </summary>
    Public Sub ForecastZoneExportText(ByVal Zone As IFireZone, ByVal ExportFileName As String)
        Dim TxtFile As New System.IO.StreamWriter(ExportFileName, False)


        Try
            TxtFile.WriteLine(Zone.ZoneDescription)

        Catch ex As Exception
        End Try

        TxtFile.Close()
    End Sub

#End Region

#Region "Прогноз опасности"

    ''' <summary>
    ''' Builds one Word table of danger objects under a fixed title. The header row holds the first
    ''' object's KeyUnit values, and each object adds a row of Values. Nothing is added after the
    ''' table before saving.
    ''' </summary>
    Public Sub DangerLayerExportDOC(ByVal dr As IDangerResult, ByVal ExportFileName As String)
        Dim WordApp As Object
        Try
            WordApp = CreateObject("Word.Application") 'создаём обьект Word
        Catch ex As Exception
            Exit Sub
        End Try

        Dim NewDoc As Object
        NewDoc = OfficeExport.Word_Begin(WordApp) 'создаем новый документ
        Dim WorkRange As Object
        Dim parameterList As String
        Dim i As Integer
        WorkRange = Nothing
        Try

            OfficeExport.Word_TitleBig(WordApp, "Объекты", "")

            ' Objects must not be empty. Otherwise only the title is saved.
            Dim tmpFO As IFireObject = dr.Objects.Item(0)
            parameterList = ""
            For i = 0 To tmpFO.Parameters.Count - 1
                If i < tmpFO.Parameters.Count - 1 Then
                    parameterList = parameterList + tmpFO.Parameters.Item(i).KeyUnit + "^"
                Else
                    parameterList = parameterList + tmpFO.Parameters.Item(i).KeyUnit
                End If
            Next
            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(parameterList)
            WorkRange.InsertParagraphAfter()

            ' Every object, the first included, adds a data row below the header.
            For Each tmpFO In dr.Objects
                parameterList = ""
                For i = 0 To tmpFO.Parameters.Count - 1
                    If i < tmpFO.Parameters.Count - 1 Then
                        parameterList = parameterList + tmpFO.Parameters.Item(i).Value + "^"
                    Else
                        parameterList = parameterList + tmpFO.Parameters.Item(i).Value
                    End If
                Next
                WorkRange.InsertAfter(parameterList)
                WorkRange.InsertParagraphAfter()

            Next

            ' Turns the header and the object rows into a table, splitting each row at '^'.
            WorkRange.ConvertToTable("^")

            Try
                NewDoc.Tables.Item(1).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try


        NewDoc.SaveAs(ExportFileName)
        NewDoc.Close()
        WordApp.Quit()

        ' WorkRange is released only when it was assigned, because the Try can end before the
        ' range is taken from the selection.
        If WorkRange IsNot Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(WorkRange)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(NewDoc)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(WordApp)


    End Sub

    ''' <summary>
    ''' Adds a worksheet for danger objects with no title. The header of the first object's KeyUnit
    ''' values is written at row 1 and coloured grey, one row per object follows, and a white band
    ''' is coloured over the data rows.
    ''' </summary>
    Public Sub DangerLayerExportXLS(ByVal dr As IDangerResult, ByVal ExportFileName As String)
        Dim excelApp As Object
        Try
            excelApp = CreateObject("Excel.Application") 'создаём обьект Excel
        Catch ex As Exception
            Exit Sub
        End Try

        Dim excelbooks As Object = OfficeExport.Excel_NewBook(excelApp)
        Dim workbooksheet As Object = excelbooks.WorkSheets.Add

        Try

            workbooksheet.Name = "объекты"
            Dim index As Integer = 1
            ' Objects must not be empty, because the header comes from the first object.
            Dim tmpFO As IFireObject = dr.Objects(0)
            Dim dataarr As New List(Of Object)
            For Each tDic As ITrioDictionary In tmpFO.Parameters
                dataarr.Add(tDic.KeyUnit)
            Next
            OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)
            OfficeExport.Excel_GroupColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200), dataarr.Count)

            For Each tmpFO In dr.Objects

                dataarr.Clear()
                For Each tDic As ITrioDictionary In tmpFO.Parameters
                    dataarr.Add(tDic.Value)
                Next
                OfficeExport.Excel_GroupData(workbooksheet, index, dataarr.ToArray)

            Next
            ' The band starts at row 2, the first data row when the header is written at row 1.
            ' With three objects and index advancing one row per call, it covers rows 2 to 4.
            OfficeExport.Excel_GroupColor(workbooksheet, 2, index - 1, RGB(255, 255, 255), dataarr.Count)

        Catch ex As Exception


        End Try

        ' The workbook is saved in the xlExcel7 format even when filling the sheet failed part
        ' way.
        excelbooks.SaveAs(ExportFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel7)
        excelbooks.Close()
        excelApp.Quit()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(workbooksheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelbooks)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)


    End Sub

    ''' <summary>
    ''' Writes a tab-separated table of danger objects: a header line of the first object's KeyUnit
    ''' values, then one line of Values per object, each field followed by a tab.
    ''' </summary>
    Public Sub DangerLayerExportText(ByVal dr As IDangerResult, ByVal ExportFileName As String)
        Dim TxtFile As New System.IO.StreamWriter(ExportFileName, False)

        Dim strLayer As String

        Try
            ' Objects must not be empty. This read is inside the Try.
            Dim tmpFire As IFireObject = dr.Objects(0)

            strLayer = ""
            For Each tDic As ITrioDictionary In tmpFire.Parameters
                strLayer = strLayer & tDic.KeyUnit & vbTab
            Next
            TxtFile.WriteLine(strLayer)

            ' Every object, the first included, gets a data line after the header.
            For Each tmpFire In dr.Objects

                strLayer = ""
                For Each tDic As ITrioDictionary In tmpFire.Parameters
                    strLayer = strLayer + tDic.Value + vbTab
                Next
                TxtFile.WriteLine(strLayer)

            Next

        Catch ex As Exception

        End Try
        ' Close runs after the Try, so the lines written before any failure stay in the file.
        TxtFile.Close()
    End Sub

    ''' <summary>
    ''' Writes one object's Parameters as a three-column Parameter, Value and Unit Word table, one
    ''' row per parameter under a fixed header.
    ''' </summary>
    Public Sub DangerObjectExportDOC(ByVal obj As IFireObject, ByVal ExportFileName As String)
        Dim WordApp As Object
        Try
            WordApp = CreateObject("Word.Application") 'создаём обьект Word
        Catch ex As Exception
            Exit Sub
        End Try

        Dim NewDoc As Object
        NewDoc = OfficeExport.Word_Begin(WordApp) 'создаем новый документ
        Dim WorkRange As Object
        WorkRange = Nothing
        Try

            Dim strTmp As String = "Параметр^Значение^Единица измерения"

            WorkRange = WordApp.Selection.Range
            WorkRange.Collapse(0)
            WorkRange.InsertAfter(strTmp)
            WorkRange.InsertParagraphAfter()

            For Each trd As ITrioDictionary In obj.Parameters

                ' Each row always has three cells, because Key, the converted Value and Unit are
                ' joined with two separators.
                strTmp = trd.Key & "^" & Convert.ToString(trd.Value) & "^" & trd.Unit
                WorkRange.InsertAfter(strTmp)
                WorkRange.InsertParagraphAfter()


            Next

            WorkRange.ConvertToTable("^")
            Try
                NewDoc.Tables.Item(1).AutoFormat(Format:=23)
            Catch ex As Exception

            End Try

            ' The selection is moved past the table, so the closing paragraph and Word_Absaz start
            ' after it.
            WordApp.Selection.Move(4, 2000000)
            WorkRange = WordApp.Selection
            WorkRange.InsertParagraphAfter()


            OfficeExport.Word_Absaz(WordApp, "")
        Catch ex As Exception

        End Try


        NewDoc.SaveAs(ExportFileName)
        NewDoc.Close()
        WordApp.Quit()

        System.Runtime.InteropServices.Marshal.ReleaseComObject(WorkRange)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(NewDoc)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(WordApp)


    End Sub

    ''' <summary>
    ''' Writes one object's Parameters as Parameter, Value and Unit rows on the first sheet,
    ''' starting at row 1 with a grey header row.
    ''' </summary>
    Public Sub DangerObjectExportXLS(ByVal obj As IFireObject, ByVal ExportFileName As String)
        Dim excelApp As Object
        Try
            excelApp = CreateObject("Excel.Application") 'создаём обьект Excel
        Catch ex As Exception
            Exit Sub
        End Try

        Dim excelbooks As Object = OfficeExport.Excel_NewBook(excelApp)
        Dim workbooksheet As Object = excelbooks.WorkSheets(1)

        Try
            Dim index As Integer = 1
            OfficeExport.Excel_TrioData(workbooksheet, index, "Параметр", "Значение", "Ед.изм.")
            OfficeExport.Excel_TrioColor(workbooksheet, index - 1, index - 1, RGB(200, 200, 200))
            ' Every parameter row is written with the same index variable that the header call
            ' used.
            For Each tld As ITrioDictionary In obj.Parameters
                OfficeExport.Excel_TrioData(workbooksheet, index, tld.Key, tld.Value, tld.Unit)
            Next

        Catch ex As Exception

        End Try

        excelbooks.SaveAs(ExportFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel7)
        excelbooks.Close()
        excelApp.Quit()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(workbooksheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelbooks)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)


    End Sub

    ''' <summary>
    ''' Writes the object's ObjectDescription as the whole file content. The file is created, and
    ''' may be empty, even when that read fails.
    ''' </summary>
    Public Sub DangerObjectExportText(ByVal obj As IFireObject, ByVal ExportFileName As String)
        Dim TxtFile As New System.IO.StreamWriter(ExportFileName, False)

        Try
            TxtFile.WriteLine(obj.ObjectDescription)
        Catch ex As Exception

        End Try

        TxtFile.Close()
    End Sub

#End Region

End Module
