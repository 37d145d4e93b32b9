Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.DataSourcesFile
Imports ESRI.ArcGIS.DataSourcesGDB
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Framework

''' <summary>
''' ArcMap's part, done by hand: a map with the layers named on the command line (a shapefile "dir/name.shp"
''' or a geodatabase class "dir/base.gdb/Class"), the extension started and enabled, the toolbar and its menus
''' built from their ProgIds, each command created with the application, and the dockable window.
''' </summary>
Module Program
    Private app As New MxApplication
    Private ReadOnly buttons As New Dictionary(Of ToolStripItem, ICommand)

    <STAThread>
    Sub Main(args As String())
        Dim map As IMap = CType(app.Document, IMxDocument).FocusMap
        For Each a In args
            Dim ws As IFeatureWorkspace
            If a.EndsWith(".shp", StringComparison.OrdinalIgnoreCase) Then
                ws = New ShapefileWorkspaceFactoryClass().OpenFromFile(IO.Path.GetDirectoryName(IO.Path.GetFullPath(a)), 0)
            Else
                ws = New FileGDBWorkspaceFactoryClass().OpenFromFile(IO.Path.GetDirectoryName(a), 0)
            End If
            Dim name = IO.Path.GetFileNameWithoutExtension(a)
            map.AddLayer(New FeatureLayerClass With {.FeatureClass = ws.OpenFeatureClass(name), .Name = name})
        Next

        Dim ext As IExtension = CreateObject("WildFire.ArcMap.Extension")
        ext.Startup(app)
        Dim cfg = CType(ext, IExtensionConfig)
        cfg.State = esriExtensionState.esriESEnabled
        Dim state = cfg.ProductName & ": State = " & cfg.State.ToString() & If(cfg.State = esriExtensionState.esriESEnabled, " (enabled)", " (not enabled)")
        Console.WriteLine(state)

        Dim tb As IToolBarDef = CreateObject("WildFire.ArcMap.Toolbar")
        Dim form As New Form With {.Text = "ArcMap - " & tb.Caption, .StartPosition = FormStartPosition.Manual, .Left = 440, .Top = 0, .Width = 640, .Height = 160}
        Dim strip As New ToolStrip
        AddItems(tb, strip.Items)
        form.Controls.Add(strip)
        form.Controls.Add(New Label With {.Dock = DockStyle.Bottom, .Text = state & ", " & args.Length & " layer(s)"})
        Dim poll As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler poll.Tick, Sub() Array.ForEach(buttons.Keys.ToArray(), Sub(b) b.Enabled = buttons(b).Enabled)

        Dim win = app.GetDockableWindow(New UIDClass With {.Value = "{a219603d-b52c-4c2d-ad33-eb118ec773c7}"})
        AddHandler form.Shown, Sub() win.Show(True)
        Application.Run(form)
    End Sub

    ' Each item of a toolbar or menu by its ProgId: a menu becomes a drop-down, a command a button.
    Private Sub AddItems(bar As IToolBarDef, items As ToolStripItemCollection)
        For i = 0 To bar.ItemCount - 1
            Dim def As New ItemDef
            bar.GetItemInfo(i, def)
            If def.Group Then items.Add(New ToolStripSeparator)
            Dim o As Object = CreateObject(def.ID)
            If TypeOf o Is IMenuDef Then
                Dim dd As New ToolStripDropDownButton(CType(o, IMenuDef).Caption)
                AddItems(o, dd.DropDownItems)
                items.Add(dd)
            Else
                Dim cmd = CType(o, ICommand)
                cmd.OnCreate(app)
                Dim b As New ToolStripButton(cmd.Caption) With {.ToolTipText = cmd.Tooltip, .Enabled = cmd.Enabled}
                AddHandler b.Click, Sub() cmd.OnClick()
                buttons(b) = cmd
                items.Add(b)
            End If
        Next
    End Sub
End Module
