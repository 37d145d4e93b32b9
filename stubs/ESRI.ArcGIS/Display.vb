' Stand-in for ArcObjects ESRI.ArcGIS.Display (colours, colour ramps, symbols, the screen display) and stdole fonts:
' plain holders; the display draws nothing.
Imports ESRI.ArcGIS.Geometry

Namespace stdole
    Public Interface IFontDisp
        Property Name As String
        Property Size As Decimal
    End Interface
    Public Class StdFontClass
        Implements IFontDisp
        Public Property Name As String = "Arial" Implements IFontDisp.Name
        Public Property Size As Decimal = 8 Implements IFontDisp.Size
    End Class
End Namespace

Namespace ESRI.ArcGIS.Display
    Public Enum esriSimpleFillStyle
        esriSFSSolid = 0
    End Enum
    Public Enum esriSimpleLineStyle
        esriSLSSolid = 0
    End Enum
    Public Enum esriSimpleMarkerStyle
        esriSMSCircle = 0
    End Enum
    Public Enum esriColorRampAlgorithm
        esriHSVAlgorithm = 0
        esriLabLChAlgorithm = 2
    End Enum
    Public Enum esriRasterOpCode
        esriROPNotXOrPen = 10
        esriROPCopyPen = 13
    End Enum
    Public Enum esriScreenCache
        esriNoScreenCache = -1
    End Enum

    Public Interface IColor
        Property Transparency As Byte
    End Interface
    Public Interface IRgbColor : Inherits IColor
        Property Red As Integer
        Property Green As Integer
        Property Blue As Integer
    End Interface
    Public Class RgbColor
        Implements IRgbColor
        Public Property Red As Integer Implements IRgbColor.Red
        Public Property Green As Integer Implements IRgbColor.Green
        Public Property Blue As Integer Implements IRgbColor.Blue
        Public Property Transparency As Byte = 255 Implements IColor.Transparency
    End Class
    Public Class RgbColorClass : Inherits RgbColor : End Class

    Public Interface IEnumColors
        Function [Next]() As IColor
        Sub Reset()
    End Interface
    Public Interface IColorRamp
        Property Size As Integer
        ReadOnly Property Colors As IEnumColors
        Sub CreateRamp(ByRef ok As Boolean)
    End Interface
    Public Interface IAlgorithmicColorRamp : Inherits IColorRamp
        Property FromColor As IColor
        Property ToColor As IColor
        Property Algorithm As esriColorRampAlgorithm
    End Interface
    ''' <summary>Size colours from FromColor to ToColor: through hue/saturation/value for the HSV algorithm, straight in RGB otherwise.</summary>
    Public Class AlgorithmicColorRamp
        Implements IAlgorithmicColorRamp, IEnumColors
        Private list As New List(Of IColor), pos As Integer
        Public Property Size As Integer Implements IColorRamp.Size
        Public Property FromColor As IColor Implements IAlgorithmicColorRamp.FromColor
        Public Property ToColor As IColor Implements IAlgorithmicColorRamp.ToColor
        Public Property Algorithm As esriColorRampAlgorithm Implements IAlgorithmicColorRamp.Algorithm
        Public ReadOnly Property Colors As IEnumColors Implements IColorRamp.Colors
            Get
                Return New AlgorithmicColorRamp With {.list = list}
            End Get
        End Property
        Private Shared Function Hsv(c As IRgbColor) As Double()
            Dim d = Drawing.Color.FromArgb(c.Red, c.Green, c.Blue)
            Dim mx = Math.Max(c.Red, Math.Max(c.Green, c.Blue)) / 255.0, mn = Math.Min(c.Red, Math.Min(c.Green, c.Blue)) / 255.0
            Return {d.GetHue(), If(mx = 0, 0, (mx - mn) / mx), mx}
        End Function
        Private Shared Function FromHsv(h As Double, s As Double, v As Double) As RgbColor
            Dim i = CInt(Math.Floor(h / 60)) Mod 6, f = h / 60 - Math.Floor(h / 60)
            Dim p = v * (1 - s), q = v * (1 - f * s), t = v * (1 - (1 - f) * s)
            Dim rgb = {New Double() {v, t, p}, New Double() {q, v, p}, New Double() {p, v, t}, New Double() {p, q, v}, New Double() {t, p, v}, New Double() {v, p, q}}(i)
            Return New RgbColor With {.Red = CInt(rgb(0) * 255), .Green = CInt(rgb(1) * 255), .Blue = CInt(rgb(2) * 255)}
        End Function
        Public Sub CreateRamp(ByRef ok As Boolean) Implements IColorRamp.CreateRamp
            Dim a = TryCast(FromColor, IRgbColor), b = TryCast(ToColor, IRgbColor)
            ok = Size > 0 AndAlso a IsNot Nothing AndAlso b IsNot Nothing
            list.Clear()
            If Not ok Then Return
            Dim ha = Hsv(a), hb = Hsv(b)
            For i = 0 To Size - 1
                Dim k = If(Size = 1, 0.0, i / (Size - 1))
                If Algorithm = esriColorRampAlgorithm.esriHSVAlgorithm Then
                    list.Add(FromHsv(ha(0) + (hb(0) - ha(0)) * k, ha(1) + (hb(1) - ha(1)) * k, ha(2) + (hb(2) - ha(2)) * k))
                Else
                    list.Add(New RgbColor With {.Red = CInt(a.Red + (b.Red - a.Red) * k), .Green = CInt(a.Green + (b.Green - a.Green) * k), .Blue = CInt(a.Blue + (b.Blue - a.Blue) * k)})
                End If
            Next
        End Sub
        Private Function NextColor() As IColor Implements IEnumColors.Next
            pos += 1
            Return If(pos <= list.Count, list(pos - 1), Nothing)
        End Function
        Private Sub Reset() Implements IEnumColors.Reset
            pos = 0
        End Sub
    End Class
    Public Class AlgorithmicColorRampClass : Inherits AlgorithmicColorRamp : End Class

    Public Interface ISymbol
        Property ROP2 As esriRasterOpCode
    End Interface
    Public Interface ILineSymbol
        Property Color As IColor
        Property Width As Double
    End Interface
    Public Interface ISimpleLineSymbol : Inherits ILineSymbol
        Property Style As esriSimpleLineStyle
    End Interface
    Public Interface IFillSymbol
        Property Color As IColor
        Property Outline As ILineSymbol
    End Interface
    Public Interface ISimpleFillSymbol : Inherits IFillSymbol
        Property Style As esriSimpleFillStyle
    End Interface
    Public Interface IMarkerSymbol
        Property Color As IColor
        Property Size As Double
    End Interface
    Public Interface ISimpleMarkerSymbol : Inherits IMarkerSymbol
        Property Style As esriSimpleMarkerStyle
    End Interface
    Public Interface ICharacterMarkerSymbol : Inherits IMarkerSymbol
        Property Font As stdole.IFontDisp
        Property CharacterIndex As Integer
    End Interface
    Public Class SimpleLineSymbol
        Implements ISimpleLineSymbol, ISymbol
        Public Property Color As IColor = New RgbColor Implements ILineSymbol.Color
        Public Property Width As Double = 1 Implements ILineSymbol.Width
        Public Property Style As esriSimpleLineStyle Implements ISimpleLineSymbol.Style
        Public Property ROP2 As esriRasterOpCode = esriRasterOpCode.esriROPCopyPen Implements ISymbol.ROP2
    End Class
    Public Class SimpleLineSymbolClass : Inherits SimpleLineSymbol : End Class
    Public Class SimpleFillSymbol
        Implements ISimpleFillSymbol, ISymbol
        Public Property Color As IColor = New RgbColor Implements IFillSymbol.Color
        Public Property Outline As ILineSymbol = New SimpleLineSymbol Implements IFillSymbol.Outline
        Public Property Style As esriSimpleFillStyle Implements ISimpleFillSymbol.Style
        Public Property ROP2 As esriRasterOpCode = esriRasterOpCode.esriROPCopyPen Implements ISymbol.ROP2
    End Class
    Public Class SimpleFillSymbolClass : Inherits SimpleFillSymbol : End Class
    Public Class SimpleMarkerSymbol
        Implements ISimpleMarkerSymbol, ISymbol
        Public Property Color As IColor = New RgbColor Implements IMarkerSymbol.Color
        Public Property Size As Double = 8 Implements IMarkerSymbol.Size
        Public Property Style As esriSimpleMarkerStyle Implements ISimpleMarkerSymbol.Style
        Public Property ROP2 As esriRasterOpCode = esriRasterOpCode.esriROPCopyPen Implements ISymbol.ROP2
    End Class
    Public Class SimpleMarkerSymbolClass : Inherits SimpleMarkerSymbol : End Class
    Public Class CharacterMarkerSymbol
        Implements ICharacterMarkerSymbol, ISymbol
        Public Property Color As IColor = New RgbColor Implements IMarkerSymbol.Color
        Public Property Size As Double = 8 Implements IMarkerSymbol.Size
        Public Property Font As stdole.IFontDisp = New stdole.StdFontClass Implements ICharacterMarkerSymbol.Font
        Public Property CharacterIndex As Integer Implements ICharacterMarkerSymbol.CharacterIndex
        Public Property ROP2 As esriRasterOpCode = esriRasterOpCode.esriROPCopyPen Implements ISymbol.ROP2
    End Class
    Public Class CharacterMarkerSymbolClass : Inherits CharacterMarkerSymbol : End Class

    Public Interface IDisplay
        ReadOnly Property hDC As Integer
        Sub StartDrawing(hDC As Integer, cacheID As Short)
        Sub FinishDrawing()
        Sub SetSymbol(sym As ISymbol)
        Sub DrawPoint(Geometry As IGeometry)
        Sub DrawMultipoint(Geometry As IGeometry)
        Sub DrawPolyline(Geometry As IGeometry)
        Sub DrawPolygon(Geometry As IGeometry)
    End Interface
    Public Interface IScreenDisplay : Inherits IDisplay : End Interface
    ''' <summary>Takes drawing calls and draws nothing; counts the shapes drawn.</summary>
    Public Class ScreenDisplay
        Implements IScreenDisplay
        ''' <summary>
        ''' DrawCount exists only in this stub and has no counterpart in ArcObjects; it is the only
        ''' trace the drawing calls leave.
        ''' </summary>
        Public Property DrawCount As Integer
        ''' <summary>
        ''' This stub's hDC is always 0, whereas in ArcObjects it gives the device context passed to
        ''' StartDrawing while drawing is under way.
        ''' </summary>
        Public ReadOnly Property hDC As Integer Implements IDisplay.hDC
            Get
                Return 0
            End Get
        End Property
        ''' <summary>
        ''' StartDrawing, FinishDrawing and SetSymbol have empty bodies here, so the handle, cache
        ''' id and symbol are ignored; in ArcObjects, StartDrawing binds the display to the device
        ''' context and SetSymbol selects the symbol used by the following Draw calls.
        ''' </summary>
        Public Sub StartDrawing(hDC As Integer, cacheID As Short) Implements IDisplay.StartDrawing
        End Sub
        Public Sub FinishDrawing() Implements IDisplay.FinishDrawing
        End Sub
        Public Sub SetSymbol(sym As ISymbol) Implements IDisplay.SetSymbol
        End Sub
        ''' <summary>
        ''' One method stands in for all four Draw members and only adds one to DrawCount, whatever
        ''' the geometry; ArcObjects renders the geometry with the current symbol instead.
        ''' </summary>
        Public Sub Draw(Geometry As IGeometry) Implements IDisplay.DrawPoint, IDisplay.DrawMultipoint, IDisplay.DrawPolyline, IDisplay.DrawPolygon
            DrawCount += 1
        End Sub
    End Class
End Namespace
