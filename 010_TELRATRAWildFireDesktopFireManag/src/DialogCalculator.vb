' Designer half of a Telerik RadForm dialog: it releases the designer component container on
' disposal and declares the controls and the state the rest of the class shares, such as layer
' lists, fire models, monitoring results, last selected names and field lists. No list is created
' here, so each stays Nothing until other code assigns it.
Imports TELRATRA.WildFire.Desktop.Interface
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.DataSourcesGDB
Imports Telerik.WinControls.UI
Imports ESRI.ArcGIS.Carto
Imports Telerik.WinControls
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.CatalogUI
Imports ESRI.ArcGIS.DataSourcesRaster


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DialogCalculator
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base RadForm disposal run even if releasing the components
        ' throws.
        Try
            ' Components are released only on explicit disposal, and the check skips a container
            ' the designer never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imLayer As System.Windows.Forms.ImageList
    Friend WithEvents edDescription As System.Windows.Forms.TextBox
    Friend WithEvents paArrow As System.Windows.Forms.Panel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    Public FileSetting As String
    Private wfGIS As IGIS
    Dim MDs As List(Of IMonitoringResult)
    Dim listPointLayer As List(Of IFeatureLayer)
    Dim listPolyLayer As List(Of IFeatureLayer)
    Dim listFeatureLayer As List(Of IFeatureLayer)
    ''' <summary>
    ''' Raster layers need their own IRasterLayer list, while the three lists above all hold
    ''' IFeatureLayer items.
    ''' </summary>
    Dim listRasterLayer As List(Of IRasterLayer)
    Public Models As List(Of IFireModel)
    Private lastFire As String
    Private bExistFireLayerSelect As Boolean
    Private geomGraphicFire As IGeometry
    Private lastRiver As String
    Private FireAreaFields As List(Of IField)
    Private FireDateFields As List(Of IField)
    Private lastMeteo As String
    Private MeteoFields As List(Of IField)
    Private MeteoDateFields As List(Of IField)
    Private listMeteoChangeList As List(Of SMeteo)
    Dim diaMeteo As DialogMeteo
    Dim lastVegetation As String
    Dim lastRelief As String

End Class
