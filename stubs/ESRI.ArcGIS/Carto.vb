' Stand-in for ArcObjects ESRI.ArcGIS.Carto: the map, its layers, graphics, renderers and label properties.
' They hold state and draw nothing; the map raises ItemAdded/ItemDeleted when layers are added or deleted.
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.esriSystem

Namespace ESRI.ArcGIS.Carto
    ''' <summary>
    ''' This enum stops at esriViewGraphics, whereas ArcObjects' esriViewDrawPhase also has
    ''' esriViewGraphicSelection and esriViewForeground, so code that names those phases will not
    ''' compile against this stub.
    ''' </summary>
    Public Enum esriViewDrawPhase
        esriViewNone = 0
        esriViewBackground = 1
        esriViewGeography = 2
        esriViewGeoSelection = 4
        esriViewGraphics = 8
    End Enum
    Public Interface ILayer
        Property Name As String
    End Interface
    Public Interface IFeatureLayer : Inherits ILayer
        Property FeatureClass As IFeatureClass
        Property DisplayField As String
        Function Search(queryFilter As IQueryFilter, recycling As Boolean) As IFeatureCursor
    End Interface
    Public Interface IFeatureRenderer : End Interface
    Public Interface IAnnotateLayerProperties : End Interface
    Public Interface IAnnotateLayerPropertiesCollection
        Sub Add(item As IAnnotateLayerProperties)
        Sub Clear()
    End Interface
    Public Interface ILabelEngineLayerProperties
        Property Expression As String
    End Interface
    Public Interface IGeoFeatureLayer : Inherits IFeatureLayer
        Property Renderer As IFeatureRenderer
        Property DisplayAnnotation As Boolean
        Property AnnotationProperties As IAnnotateLayerPropertiesCollection
    End Interface
    Public Interface IFeatureSelection
        Property SelectionSet As ISelectionSet
        Sub Add(Feature As IFeature)
    End Interface
    Public Interface ILayerEffects
        Property Transparency As Short
    End Interface
    Public Interface ITimeData
        Property UseTime As Boolean
    End Interface
    Public Interface ITimeDataDisplay
        Property TimeInterval As Double
        Property TimeIntervalUnits As esriTimeUnits
        Property TimeDataCumulative As Boolean
    End Interface
    Public Interface ILayerGeneralProperties
        Property LayerDescription As String
    End Interface
    Public Interface ICompositeLayer
        ReadOnly Property Count As Integer
        ReadOnly Property Layer(Index As Integer) As ILayer
    End Interface
    Public Interface IGroupLayer : Inherits ILayer
        Sub Add(Layer As ILayer)
    End Interface
    Public Interface IRasterLayer : Inherits ILayer
        Property Raster As IRaster
        Sub CreateFromFilePath(sPath As String)
    End Interface
    Public Interface IEnumLayer
        Function [Next]() As ILayer
    End Interface
    Public Interface IElement
        Property Geometry As IGeometry
    End Interface
    Public Interface IGraphicsContainer
        Sub AddElement(Element As IElement, zorder As Integer)
    End Interface
    Public Interface IGraphicsContainerSelect
        ReadOnly Property ElementSelectionCount As Integer
        ReadOnly Property SelectedElement(Index As Integer) As IElement
        Sub SelectElement(Element As IElement)
    End Interface
    Public Interface IActiveView
        Property Extent As IEnvelope
        ReadOnly Property ScreenDisplay As IScreenDisplay
        Sub Refresh()
        Sub PartialRefresh(phase As esriViewDrawPhase, Data As Object, envelope As IEnvelope)
    End Interface
    Public Interface IMap
        Property SpatialReference As ISpatialReference
        ReadOnly Property Layers(uid As UID, recursive As Boolean) As IEnumLayer
        ReadOnly Property ActiveGraphicsLayer As ILayer
        Sub AddLayer(Layer As ILayer)
        Sub DeleteLayer(Layer As ILayer)
    End Interface
    Public Interface IMapLayers : Inherits IMap : End Interface
    Public Delegate Sub IActiveViewEvents_ItemAddedEventHandler(Item As Object)
    Public Delegate Sub IActiveViewEvents_ItemDeletedEventHandler(Item As Object)
    Public Interface IActiveViewEvents_Event
        Event ItemAdded As IActiveViewEvents_ItemAddedEventHandler
        Event ItemDeleted As IActiveViewEvents_ItemDeletedEventHandler
    End Interface

    Public Interface ISimpleRenderer : Inherits IFeatureRenderer
        Property Symbol As ISymbol
    End Interface
    Public Class SimpleRenderer
        Implements ISimpleRenderer
        Public Property Symbol As ISymbol = New SimpleFillSymbol Implements ISimpleRenderer.Symbol
    End Class
    Public Class SimpleRendererClass : Inherits SimpleRenderer : End Class
    Public Interface IUniqueValueRenderer : Inherits IFeatureRenderer
        Property FieldCount As Integer
        Property Field(Index As Integer) As String
        Property DefaultSymbol As ISymbol
        Property UseDefaultSymbol As Boolean
        Property ColorScheme As String
        ReadOnly Property ValueCount As Integer
        Property Label(sValue As String) As String
        Property Symbol(sValue As String) As ISymbol
        Sub AddValue(Value As String, Heading As String, Symbol As ISymbol)
    End Interface
    ''' <summary>Values in the order added, each with a heading, label and symbol.</summary>
    Public Class UniqueValueRenderer
        Implements IUniqueValueRenderer
        Private ReadOnly flds As New Dictionary(Of Integer, String), vals As New List(Of String)
        Private ReadOnly labels As New Dictionary(Of String, String), syms As New Dictionary(Of String, ISymbol), heads As New Dictionary(Of String, String)
        Public Property FieldCount As Integer Implements IUniqueValueRenderer.FieldCount
        Public Property Field(Index As Integer) As String Implements IUniqueValueRenderer.Field
            Get
                Return If(flds.ContainsKey(Index), flds(Index), "")
            End Get
            Set(v As String)
                flds(Index) = v
            End Set
        End Property
        Public Property DefaultSymbol As ISymbol Implements IUniqueValueRenderer.DefaultSymbol
        Public Property UseDefaultSymbol As Boolean = True Implements IUniqueValueRenderer.UseDefaultSymbol
        Public Property ColorScheme As String = "" Implements IUniqueValueRenderer.ColorScheme
        Public ReadOnly Property ValueCount As Integer Implements IUniqueValueRenderer.ValueCount
            Get
                Return vals.Count
            End Get
        End Property
        Public Property Label(sValue As String) As String Implements IUniqueValueRenderer.Label
            Get
                Return labels(sValue)
            End Get
            Set(v As String)
                labels(sValue) = v
            End Set
        End Property
        Public Property Symbol(sValue As String) As ISymbol Implements IUniqueValueRenderer.Symbol
            Get
                Return syms(sValue)
            End Get
            Set(v As ISymbol)
                syms(sValue) = v
            End Set
        End Property
        Public Sub AddValue(Value As String, Heading As String, Symbol As ISymbol) Implements IUniqueValueRenderer.AddValue
            If Not vals.Contains(Value) Then vals.Add(Value)
            heads(Value) = Heading : syms(Value) = Symbol : labels(Value) = Value
        End Sub
    End Class
    Public Class UniqueValueRendererClass : Inherits UniqueValueRenderer : End Class

    Public Class LabelEngineLayerProperties
        Implements ILabelEngineLayerProperties, IAnnotateLayerProperties
        Public Property Expression As String = "" Implements ILabelEngineLayerProperties.Expression
    End Class
    Public Class LabelEngineLayerPropertiesClass : Inherits LabelEngineLayerProperties : End Class
    Public Class AnnotateLayerPropertiesCollection
        Implements IAnnotateLayerPropertiesCollection
        Public ReadOnly Items As New List(Of IAnnotateLayerProperties)
        Public Sub Add(item As IAnnotateLayerProperties) Implements IAnnotateLayerPropertiesCollection.Add
            Items.Add(item)
        End Sub
        Public Sub Clear() Implements IAnnotateLayerPropertiesCollection.Clear
            Items.Clear()
        End Sub
    End Class

    Public Class FeatureLayer
        Implements IGeoFeatureLayer, IFeatureSelection, ILayerEffects, ITimeData, ITimeDataDisplay, ILayerGeneralProperties, IGeoDataset
        Private fc As IFeatureClass, sel As ISelectionSet, disp As String
        Public Property Name As String = "" Implements ILayer.Name
        Public Property FeatureClass As IFeatureClass Implements IFeatureLayer.FeatureClass
            Get
                Return fc
            End Get
            Set(v As IFeatureClass)
                fc = v : sel = New SelectionSet With {.T = TryCast(v, GdbTable)}
                If Name = "" AndAlso v IsNot Nothing Then Name = CType(v, IDataset).Name
            End Set
        End Property
        ' The first text field unless set.
        Public Property DisplayField As String Implements IFeatureLayer.DisplayField
            Get
                If disp Is Nothing AndAlso fc IsNot Nothing Then
                    For i = 0 To fc.Fields.FieldCount - 1
                        If fc.Fields.Field(i).Type = esriFieldType.esriFieldTypeString Then Return fc.Fields.Field(i).Name
                    Next
                End If
                Return If(disp, "")
            End Get
            Set(v As String)
                disp = v
            End Set
        End Property
        Public Function Search(queryFilter As IQueryFilter, recycling As Boolean) As IFeatureCursor Implements IFeatureLayer.Search
            Return fc.Search(queryFilter, recycling)
        End Function
        Public Property Renderer As IFeatureRenderer = New SimpleRenderer Implements IGeoFeatureLayer.Renderer
        Public Property DisplayAnnotation As Boolean Implements IGeoFeatureLayer.DisplayAnnotation
        Public Property AnnotationProperties As IAnnotateLayerPropertiesCollection = New AnnotateLayerPropertiesCollection Implements IGeoFeatureLayer.AnnotationProperties
        Public Property SelectionSet As ISelectionSet Implements IFeatureSelection.SelectionSet
            Get
                Return sel
            End Get
            Set(v As ISelectionSet)
                sel = v
            End Set
        End Property
        Public Sub Add(Feature As IFeature) Implements IFeatureSelection.Add
            CType(sel, SelectionSet).Add(Feature.OID)
        End Sub
        Public Property Transparency As Short Implements ILayerEffects.Transparency
        Public Property UseTime As Boolean Implements ITimeData.UseTime
        Public Property TimeInterval As Double Implements ITimeDataDisplay.TimeInterval
        Public Property TimeIntervalUnits As esriTimeUnits Implements ITimeDataDisplay.TimeIntervalUnits
        Public Property TimeDataCumulative As Boolean Implements ITimeDataDisplay.TimeDataCumulative
        Public Property LayerDescription As String = "" Implements ILayerGeneralProperties.LayerDescription
        Public ReadOnly Property Extent As IEnvelope Implements IGeoDataset.Extent
            Get
                Return CType(fc, IGeoDataset).Extent
            End Get
        End Property
        Public ReadOnly Property SpatialReference As ISpatialReference Implements IGeoDataset.SpatialReference
            Get
                Return If(fc Is Nothing, Nothing, CType(fc, IGeoDataset).SpatialReference)
            End Get
        End Property
    End Class
    Public Class FeatureLayerClass : Inherits FeatureLayer : End Class

    Public Class GroupLayer
        Implements IGroupLayer, ICompositeLayer
        Public ReadOnly Items As New List(Of ILayer)
        Public Property Name As String = "" Implements ILayer.Name
        Public Sub Add(Layer As ILayer) Implements IGroupLayer.Add
            Items.Add(Layer)
        End Sub
        Public ReadOnly Property Count As Integer Implements ICompositeLayer.Count
            Get
                Return Items.Count
            End Get
        End Property
        Public ReadOnly Property Layer(Index As Integer) As ILayer Implements ICompositeLayer.Layer
            Get
                Return Items(Index)
            End Get
        End Property
    End Class
    Public Class GroupLayerClass : Inherits GroupLayer : End Class

    Public Class RasterLayer
        Implements IRasterLayer, IGeoDataset
        Public Property Name As String = "" Implements ILayer.Name
        Public Property Raster As IRaster Implements IRasterLayer.Raster
        ''' <summary>Loads an ESRI ASCII grid (.asc).</summary>
        Public Sub CreateFromFilePath(sPath As String) Implements IRasterLayer.CreateFromFilePath
            ' Only the ESRI ASCII grid text format is parsed here, through Raster.FromAscii,
            ' whereas ArcObjects' RasterLayer also opens the other raster formats it supports,
            ' such as GeoTIFF.
            Raster = DataSourcesRaster.Raster.FromAscii(sPath)
            If Name = "" Then Name = IO.Path.GetFileName(sPath.Replace("\"c, "/"c))
        End Sub
        Public ReadOnly Property Extent As IEnvelope Implements IGeoDataset.Extent
            Get
                Return CType(Raster, IGeoDataset).Extent
            End Get
        End Property
        Public ReadOnly Property SpatialReference As ISpatialReference Implements IGeoDataset.SpatialReference
            Get
                Return CType(Raster, IGeoDataset).SpatialReference
            End Get
        End Property
    End Class
    Public Class RasterLayerClass : Inherits RasterLayer : End Class

    Public Class EnumLayer
        Implements IEnumLayer
        Friend Items As New List(Of ILayer), Pos As Integer
        ''' <summary>
        ''' Unlike ArcObjects' IEnumLayer, this enumerator has no Reset, so it can be walked only
        ''' once. Each Map.Layers call builds a new one from the layers present at that moment.
        ''' </summary>
        Public Function [Next]() As ILayer Implements IEnumLayer.Next
            Pos += 1
            Return If(Pos <= Items.Count, Items(Pos - 1), Nothing)
        End Function
    End Class

    Public MustInherit Class ElementBase
        Implements IElement
        Public Property Geometry As IGeometry Implements IElement.Geometry
    End Class
    Public Class PolygonElement : Inherits ElementBase : End Class
    Public Class PolygonElementClass : Inherits PolygonElement : End Class
    Public Class LineElement : Inherits ElementBase : End Class
    Public Class LineElementClass : Inherits LineElement : End Class
    Public Class MarkerElement : Inherits ElementBase : End Class
    Public Class MarkerElementClass : Inherits MarkerElement : End Class
    ''' <summary>The map's graphics: elements in the order added and the selected ones.</summary>
    Public Class CompositeGraphicsLayer
        Implements ILayer, IGraphicsContainer, IGraphicsContainerSelect
        Public ReadOnly Elements As New List(Of IElement), Selected As New List(Of IElement)
        Public Property Name As String = "<Default>" Implements ILayer.Name
        Public Sub AddElement(Element As IElement, zorder As Integer) Implements IGraphicsContainer.AddElement
            Elements.Add(Element)
        End Sub
        Public ReadOnly Property ElementSelectionCount As Integer Implements IGraphicsContainerSelect.ElementSelectionCount
            Get
                Return Selected.Count
            End Get
        End Property
        Public ReadOnly Property SelectedElement(Index As Integer) As IElement Implements IGraphicsContainerSelect.SelectedElement
            Get
                Return Selected(Index)
            End Get
        End Property
        Public Sub SelectElement(Element As IElement) Implements IGraphicsContainerSelect.SelectElement
            If Not Selected.Contains(Element) Then Selected.Add(Element)
        End Sub
    End Class

    ''' <summary>A map: layers (top first), graphics, spatial reference, view extent; refreshes are counted.</summary>
    Public Class Map
        Implements IMapLayers, IActiveView, IActiveViewEvents_Event
        Public ReadOnly Items As New List(Of ILayer)
        Private ReadOnly graphics As New CompositeGraphicsLayer, display As New ScreenDisplay
        Private ext As IEnvelope
        Public Property RefreshCount As Integer
        Public Event ItemAdded As IActiveViewEvents_ItemAddedEventHandler Implements IActiveViewEvents_Event.ItemAdded
        Public Event ItemDeleted As IActiveViewEvents_ItemDeletedEventHandler Implements IActiveViewEvents_Event.ItemDeleted
        Public Property Name As String = "Layers"
        Public Property SpatialReference As ISpatialReference Implements IMap.SpatialReference
        Private Shared Function Guids(l As ILayer) As String()
            Dim r As New List(Of String) From {"{34C20002-4D3C-11D0-92D8-00805F7C28B0}"}
            If TypeOf l Is IFeatureLayer Then r.AddRange({"{40A9E885-5533-11D0-98BE-00805F7CED21}", "{E156D7E5-22AF-11D3-9F99-00C04F6BC78E}"})
            If TypeOf l Is IRasterLayer Then r.Add("{D02371C7-35F7-11D2-B1F2-00C04F8EDEFF}")
            If TypeOf l Is IGroupLayer Then r.Add("{EDAD6644-1810-11D1-86AE-0000F8751720}")
            Return r.ToArray()
        End Function
        Private Sub Walk(ls As IEnumerable(Of ILayer), want As String, recursive As Boolean, res As List(Of ILayer))
            For Each l In ls
                If want Is Nothing OrElse Guids(l).Contains(want) Then res.Add(l)
                If recursive AndAlso TypeOf l Is GroupLayer Then Walk(CType(l, GroupLayer).Items, want, True, res)
            Next
        End Sub
        ''' <summary>Layers whose type matches the interface id in uid (all layers when uid is Nothing).</summary>
        Public ReadOnly Property Layers(uid As UID, recursive As Boolean) As IEnumLayer Implements IMap.Layers
            Get
                Dim e As New EnumLayer
                Walk(Items, If(uid Is Nothing, Nothing, CStr(uid.Value).ToUpperInvariant()), recursive, e.Items)
                Return e
            End Get
        End Property
        Public ReadOnly Property ActiveGraphicsLayer As ILayer Implements IMap.ActiveGraphicsLayer
            Get
                Return graphics
            End Get
        End Property
        ' The first layer with a spatial reference gives the map its own.
        Public Sub AddLayer(Layer As ILayer) Implements IMap.AddLayer
            Items.Insert(0, Layer)
            If SpatialReference Is Nothing Then
                Dim all As New List(Of ILayer)
                Walk({Layer}, Nothing, True, all)
                SpatialReference = all.OfType(Of IGeoDataset)().Select(Function(g) g.SpatialReference).FirstOrDefault(Function(s) s IsNot Nothing)
            End If
            RaiseEvent ItemAdded(Layer)
        End Sub
        Public Sub DeleteLayer(Layer As ILayer) Implements IMap.DeleteLayer
            If Not Items.Remove(Layer) Then
                For Each g In Items.OfType(Of GroupLayer)() : g.Items.Remove(Layer) : Next
            End If
            RaiseEvent ItemDeleted(Layer)
        End Sub
        ' Unless set, the extent of all feature and raster layers in the map's spatial reference.
        Public Property Extent As IEnvelope Implements IActiveView.Extent
            Get
                If ext IsNot Nothing Then Return CType(ext, IClone).Clone()
                Dim e As New Envelope With {.SpatialReference = SpatialReference}
                Dim all As New List(Of ILayer)
                Walk(Items, Nothing, True, all)
                For Each g In all.OfType(Of IGeoDataset)()
                    If TypeOf g Is IFeatureLayer AndAlso CType(g, IFeatureLayer).FeatureClass Is Nothing Then Continue For
                    Dim x = g.Extent
                    If SpatialReference IsNot Nothing Then x.Project(SpatialReference)
                    e.Union(x)
                Next
                Return e
            End Get
            Set(v As IEnvelope)
                ext = CType(v, IClone).Clone()
            End Set
        End Property
        Public ReadOnly Property ScreenDisplay As IScreenDisplay Implements IActiveView.ScreenDisplay
            Get
                Return display
            End Get
        End Property
        ''' <summary>
        ''' Refresh and PartialRefresh draw nothing and ignore their phase, data and envelope
        ''' arguments. They only add one to RefreshCount, so a test can check that a redraw was
        ''' asked for. ArcObjects instead redraws the whole view, or just the given phase and area.
        ''' </summary>
        Public Sub Refresh() Implements IActiveView.Refresh
            RefreshCount += 1
        End Sub
        Public Sub PartialRefresh(phase As esriViewDrawPhase, Data As Object, envelope As IEnvelope) Implements IActiveView.PartialRefresh
            RefreshCount += 1
        End Sub
    End Class
    Public Class MapClass : Inherits Map : End Class
End Namespace
