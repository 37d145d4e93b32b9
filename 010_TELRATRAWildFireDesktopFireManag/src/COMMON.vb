' Declares the plain data used by the fire-spread code: an enumeration of cell states, a record of
' integer settings, a weather record and three zone records. Each zone record holds a zone
' polygon, a burning polygon and a burned polygon, plus a time span and two timestamps. The
' Mogilev zone record adds a front distance, and the VNIIGOCHS zone record adds front, back and
' side distances. None of these types contains any logic.
Imports System.Drawing
Imports System.Xml.Serialization

Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.CatalogUI
Imports ESRI.ArcGIS.DataSourcesRaster
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.DataSourcesGDB
Imports ESRI.ArcGIS.DataSourcesFile
Imports TELRATRA.WildFire.Desktop.Data
Imports TELRATRA.WildFire.Desktop.Interface
Imports TELRATRA.WildFire.Desktop.FireResult


#Region "ENUM ECellularState"

''' <summary>
''' Members take the implicit values 0 through 4 in the order declared, so an unset field of this
''' type reads as csInert. Reordering the members would change any stored numeric value.
''' </summary>
Public Enum ECellularState

    csInert
    csNormal
    csAccumulation
    csBurning
    csDead

End Enum

#End Region

#Region "STRUCT SSettingVNIIGOCHS"

''' <summary>
''' Each property passes its private field straight through with no range check, so any integer is
''' accepted. A new instance reads zero for all four.
''' </summary>
Public Structure SSettingVNIIGOCHS

    Private iFireType As Integer
    Private iForestType As Integer
    Private iClassDanger As Integer
    Private iPointCount As Integer

    Public Property FireType() As Integer
        Get
            Return iFireType
        End Get
        Set(ByVal value As Integer)
            iFireType = value
        End Set
    End Property

    Public Property ForestType() As Integer
        Get
            Return iForestType
        End Get
        Set(ByVal value As Integer)
            iForestType = value
        End Set
    End Property

    Public Property ClassDanger() As Integer
        Get
            Return iClassDanger
        End Get
        Set(ByVal value As Integer)
            iClassDanger = value
        End Set
    End Property

    Public Property PointCount() As Integer
        Get
            Return iPointCount
        End Get
        Set(ByVal value As Integer)
            iPointCount = value
        End Set
    End Property

End Structure

#End Region

#Region "STRUCT SMeteo"

Public Structure SMeteo
    Public MeteoDate As DateTime
    Public WindSpeed As Double
    Public WindDirection As Double
    Public Temperature As Double
    Public Humidity As Double
End Structure

#End Region

#Region "STRUCT S_ZoneCellular"

''' <summary>
''' The polygon fields are interface references, so copying this structure shares the same geometry
''' objects instead of duplicating them. They stay Nothing until they are assigned.
''' </summary>
Public Structure S_ZoneCellular
    Public Index As Integer
    Public Shape As IPolygon

    Public ShapeBurning As IPolygon
    Public ShapeBurned As IPolygon

    Public Delta As TimeSpan

    Public DateBegin As DateTime
    Public DateDelta As DateTime
End Structure

#End Region

#Region "STRUCT S_ZoneMogilev"

Public Structure S_ZoneMogilev
    Public Index As Integer
    Public Shape As IPolygon

    Public ShapeBurning As IPolygon
    Public ShapeBurned As IPolygon

    Public Delta As TimeSpan

    Public DateBegin As DateTime
    Public DateDelta As DateTime

    Public DistanceFront As Double
End Structure

#End Region

#Region "STRUCT S_ZoneVNIIGOCHS"

Public Structure S_ZoneVNIIGOCHS
    Public Index As Integer
    Public Shape As IPolygon

    Public ShapeBurning As IPolygon
    Public ShapeBurned As IPolygon

    Public Delta As TimeSpan

    Public DateBegin As DateTime
    Public DateDelta As DateTime

    Public DistanceFront As Double
    Public DistanceBack As Double
    Public DistanceSide As Double
End Structure

#End Region
