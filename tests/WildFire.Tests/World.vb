Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.DataSourcesGDB
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.ArcMapUI
Imports TELRATRA.WildFire.Desktop.ArcMap

''' <summary>
''' Test data made through the ArcObjects stand-in: folders, file geodatabases, classes, features.
''' </summary>
Public Module World
    Public Function TempDir() As String
        Dim d As String = IO.Path.Combine(IO.Path.GetTempPath(), "wf-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(d)
        Return d
    End Function

    Public Function SR(code As Integer) As ISpatialReference
        Dim f As ISpatialReferenceFactory = New SpatialReferenceEnvironmentClass
        If code = 4326 Then Return f.CreateGeographicCoordinateSystem(code)
        Return f.CreateProjectedCoordinateSystem(code)
    End Function

    Public Function OpenGdb(path As String) As IFeatureWorkspace
        Return New FileGDBWorkspaceFactoryClass().OpenFromFile(path, 0)
    End Function

    Public Function NewGdb(folder As String, name As String) As IFeatureWorkspace
        Call New FileGDBWorkspaceFactoryClass().Create(folder, name, Nothing, 0)
        Return OpenGdb(IO.Path.Combine(folder, name))
    End Function

    ''' <summary>Fields as "Name:type" with type one of s (string), d (double), i (integer), t (date).</summary>
    Private Function MakeFields(geom As esriGeometryType, sr As ISpatialReference, fieldSpecs As String()) As IFields
        Dim fs As IFieldsEdit = New FieldsClass
        Dim oid As IFieldEdit = New FieldClass With {.Name = "OBJECTID", .Type = esriFieldType.esriFieldTypeOID}
        fs.AddField(oid)
        If sr IsNot Nothing Then
            Dim gd As IGeometryDefEdit = New GeometryDefClass With {.GeometryType = geom, .SpatialReference = sr}
            fs.AddField(New FieldClass With {.Name = "SHAPE", .Type = esriFieldType.esriFieldTypeGeometry, .GeometryDef = gd})
        End If
        For Each spec In fieldSpecs
            Dim p = spec.Split(":"c)
            Dim t As esriFieldType = esriFieldType.esriFieldTypeString
            Select Case p(1)
                Case "d" : t = esriFieldType.esriFieldTypeDouble
                Case "i" : t = esriFieldType.esriFieldTypeInteger
                Case "t" : t = esriFieldType.esriFieldTypeDate
            End Select
            fs.AddField(New FieldClass With {.Name = p(0), .Type = t, .Length = 100})
        Next
        Return fs
    End Function

    Public Function NewClass(ws As IFeatureWorkspace, name As String, geom As esriGeometryType, sr As ISpatialReference, ParamArray fieldSpecs As String()) As IFeatureClass
        Return ws.CreateFeatureClass(name, MakeFields(geom, sr, fieldSpecs), Nothing, Nothing, esriFeatureType.esriFTSimple, "SHAPE", "")
    End Function

    Public Function NewTable(ws As IFeatureWorkspace, name As String, ParamArray fieldSpecs As String()) As ITable
        Return ws.CreateTable(name, MakeFields(esriGeometryType.esriGeometryNull, Nothing, fieldSpecs), Nothing, Nothing, "")
    End Function

    ''' <summary>Adds a feature; values as name, value pairs.</summary>
    Public Function AddFeature(fc As IFeatureClass, shape As IGeometry, ParamArray values As Object()) As IFeature
        Dim f As IFeature = fc.CreateFeature()
        f.Shape = shape
        For i As Integer = 0 To values.Length - 1 Step 2
            f.Value(f.Fields.FindField(CStr(values(i)))) = values(i + 1)
        Next
        f.Store()
        Return f
    End Function

    Public Function AddRow(t As ITable, ParamArray values As Object()) As IRow
        Dim r As IRow = t.CreateRow()
        For i As Integer = 0 To values.Length - 1 Step 2
            r.Value(r.Fields.FindField(CStr(values(i)))) = values(i + 1)
        Next
        r.Store()
        Return r
    End Function

    Public Function Pt(x As Double, y As Double, sr As ISpatialReference) As IPoint
        Dim p As IPoint = New PointClass
        p.PutCoords(x, y)
        p.SpatialReference = sr
        Return p
    End Function

    ''' <summary>An axis-parallel square polygon around (x, y).</summary>
    Public Function Square(x As Double, y As Double, half As Double, sr As ISpatialReference) As IPolygon
        Dim pc As IPointCollection = New PolygonClass
        pc.AddPoint(Pt(x - half, y - half, sr))
        pc.AddPoint(Pt(x - half, y + half, sr))
        pc.AddPoint(Pt(x + half, y + half, sr))
        pc.AddPoint(Pt(x + half, y - half, sr))
        pc.AddPoint(Pt(x - half, y - half, sr))
        Dim pg As IPolygon = pc
        pg.SpatialReference = sr
        Return pg
    End Function

    ''' <summary>
    ''' Drives the next modal dialog of type T as a user would: once it is shown, act sets its
    ''' controls and presses its button. Call before the code that shows the dialog.
    ''' </summary>
    Public Sub WhenShown(Of T As Windows.Forms.Form)(act As Action(Of T))
        WhenFormShown(Function(f) TypeOf f Is T, Sub(f) act(CType(f, T)))
    End Sub

    ''' <summary>Once a visible form that fits is open, act runs on it (a timer of the dialog's own message loop; disposing it stops the wait).</summary>
    Public Function WhenFormShown(fits As Func(Of Windows.Forms.Form, Boolean), act As Action(Of Windows.Forms.Form)) As Windows.Forms.Timer
        Dim tm As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().FirstOrDefault(Function(x) x.Visible AndAlso fits(x))
                                If f Is Nothing Then Return
                                tm.Stop()
                                tm.Dispose()
                                act(f)
                            End Sub
        tm.Start()
        Return tm
    End Function

    Public Function Layer(fc As IFeatureClass, name As String) As IFeatureLayer
        Return New FeatureLayerClass With {.FeatureClass = fc, .Name = name}
    End Function
End Module

''' <summary>Mono's own modal forms (file dialog, message box), found by type name: like WhenShown.</summary>
Public Module MonoForms
    Public Function WhenShownNamed(typeName As String, act As Action(Of Windows.Forms.Form)) As Windows.Forms.Timer
        Return WhenFormShown(Function(f) f.GetType().Name = typeName, act)
    End Function

    ''' <summary>A file dialog: the user types the file name and presses Save/Open.</summary>
    Public Sub WhenFileDialogShown(fileName As String)
        WhenShownNamed("DialogForm", Sub(f)
                                         f.Controls.OfType(Of Windows.Forms.ComboBox)().First(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown).Text = fileName
                                         CType(f.AcceptButton, Windows.Forms.Button).PerformClick()
                                     End Sub)
    End Sub

    ''' <summary>A message box: its text goes to act, then it is closed as OK would.</summary>
    Public Function WhenMessage(act As Action(Of String)) As Windows.Forms.Timer
        Return WhenShownNamed("MessageBoxForm", Sub(f)
                                             act(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                             f.Close()
                                         End Sub)
    End Function
End Module

''' <summary>
''' Where the program joins each job: the stand-in application with SystemWildFire joined as Extension joins it (behind
''' the licence: the extension taken as enabled, IsReady False), the dockable window, and layers the add-in knows.
''' </summary>
Public MustInherit Class ShellFixture
    Implements IDisposable
    Protected Shared ReadOnly Day As New Date(2024, 7, 1, 10, 0, 0)
    Protected App As MxApplication
    Private win As ESRI.ArcGIS.Framework.DockableWindow

    Protected ReadOnly Property Map As ESRI.ArcGIS.Carto.Map
        Get
            Return CType(App.Document, IMxDocument).FocusMap
        End Get
    End Property

    Friend Shared ReadOnly Property Sys As ModuleWildFire.SystemWildFire
        Get
            Return ModuleWildFire.systemWF
        End Get
    End Property

    ' Sources and settings are read when the system is created: a test sets its own first.
    Friend Function Start() As WindowWildFire
        App = New MxApplication
        ModuleWildFire.stateExtension = ESRI.ArcGIS.esriSystem.esriExtensionState.esriESEnabled
        ModuleWildFire.systemWF = New ModuleWildFire.SystemWildFire() With {.Application = App}
        win = App.GetDockableWindow(New ESRI.ArcGIS.esriSystem.UIDClass With {.Value = "{a219603d-b52c-4c2d-ad33-eb118ec773c7}"})
        win.Show(True)
        System.Windows.Forms.Application.DoEvents()
        Return win.Def
    End Function

    ' ArcMap started again: a new system reads what the last one saved.
    Protected Sub NextSession()
        Sys.Application = Nothing
        ModuleWildFire.systemWF = New ModuleWildFire.SystemWildFire() With {.Application = App}
    End Sub

    ' The layers drawn in the group "Пожары".
    Protected Function Drawn() As List(Of ILayer)
        Return Map.Items.OfType(Of GroupLayer)().Single(Function(g) g.Name = "Пожары").Items
    End Function

    ' The map's width after a zoom.
    Protected Function Zoomed(zoom As Action) As Double
        zoom()
        Return Map.Extent.Width
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If win IsNot Nothing Then win.Host.Dispose()
    End Sub

    Protected Shared Function Texts(cb As Telerik.WinControls.UI.CommandBarDropDownList) As String()
        Return cb.Items.Select(Function(i) i.Text).ToArray()
    End Function

    ' Hotspots as the monitoring stores them (the fields GIS.IsMonitoringLayer asks for).
    Protected Shared Function Hotspots(ws As IFeatureWorkspace, name As String, n As Integer) As IFeatureLayer
        Dim g = SR(4326)
        Dim fc = NewClass(ws, name, esriGeometryType.esriGeometryPoint, g, "FireNumber:s", "Latitude:d", "Longitude:d", "FireDate:t", "Source:s")
        For i = 1 To n
            AddFeature(fc, Pt(30 + i / 10, 60, g), "FireNumber", "F" & i, "Latitude", 60.0, "Longitude", 30 + i / 10, "FireDate", Day.AddHours(i), "Source", "FIRMS")
        Next
        Return Layer(fc, name)
    End Function

    ' A forecast run as the models store it: fire 1 with zones at 1 and 2 h, fire 2 with zones at 1, 2 and 3 h;
    ' the front (100 m an hour) a second parameter beside the area.
    Protected Shared Function Forecast(ws As IFeatureWorkspace) As IFeatureLayer
        Dim m = SR(3395)
        Dim fires = NewClass(ws, "ClassFire", esriGeometryType.esriGeometryPoint, m, "FireID:i", "FireNumber:s", "FireDate:t", "FireArea:d", "Longitude:d", "Latitude:d", "Source:s")
        Dim zones = NewClass(ws, "ClassZone", esriGeometryType.esriGeometryPolygon, m, "FireID:i", "ZoneIndex:i", "State:i", "DateZone:t", "TotalHours:d", "ZoneArea:d", "DistFront:d")
        For id = 1 To 2
            AddFeature(fires, Pt(id * 5000, 0, m), "FireID", id, "FireNumber", "A" & id, "FireDate", Day, "FireArea", 100.0, "Longitude", 0.0, "Latitude", 0.0)
            For h = 1 To id + 1
                AddFeature(zones, Square(id * 5000, 0, 100 * h, m), "FireID", id, "ZoneIndex", h, "State", 0, "DateZone", Day.AddHours(h), "TotalHours", CDbl(h), "ZoneArea", 40000.0 * h * h, "DistFront", 100.0 * h)
            Next
        Next
        AddRow(NewTable(ws, "TableData", "DName:s", "DValue:s"), "DName", "Параметр", "DValue", "DistFront;Фронт;м")
        Return Layer(zones, "Прогноз")
    End Function
End Class
