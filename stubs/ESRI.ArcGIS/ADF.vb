' Stand-in for the ArcObjects .NET ADF (ESRI.ArcGIS.ADF.Local): BaseCommand, BaseToolbar, BaseMenu, and the component
' category registrars (ESRI.ArcGIS.ADF.CATIDs), which only record the keys they are given.
Imports ESRI.ArcGIS.Framework

Namespace ESRI.ArcGIS.ADF.BaseClasses
    Public MustInherit Class BaseCommand
        Implements ICommand
        Protected m_bitmap As System.Drawing.Bitmap
        Protected m_caption As String = "", m_category As String = "", m_message As String = "", m_toolTip As String = "", m_name As String = ""
        Protected m_enabled As Boolean = True
        ''' <summary>The command's image (m_bitmap).</summary>
        Public ReadOnly Property Image As System.Drawing.Bitmap
            Get
                Return m_bitmap
            End Get
        End Property
        Public Overridable ReadOnly Property Caption As String Implements ICommand.Caption
            Get
                Return m_caption
            End Get
        End Property
        Public Overridable ReadOnly Property Category As String Implements ICommand.Category
            Get
                Return m_category
            End Get
        End Property
        Public Overridable ReadOnly Property Enabled As Boolean Implements ICommand.Enabled
            Get
                Return m_enabled
            End Get
        End Property
        Public Overridable ReadOnly Property Message As String Implements ICommand.Message
            Get
                Return m_message
            End Get
        End Property
        Public Overridable ReadOnly Property Name As String Implements ICommand.Name
            Get
                Return m_name
            End Get
        End Property
        Public Overridable ReadOnly Property Tooltip As String Implements ICommand.Tooltip
            Get
                Return m_toolTip
            End Get
        End Property
        Public Overridable Sub OnClick() Implements ICommand.OnClick
        End Sub
        Public MustOverride Sub OnCreate(hook As Object) Implements ICommand.OnCreate
    End Class

    ''' <summary>Items are recorded by ProgId; BeginGroup marks the next item as starting a group.</summary>
    Public MustInherit Class BaseToolbar
        Implements IToolBarDef
        Private ReadOnly items As New List(Of ItemDef)
        Private grp As Boolean
        Public MustOverride ReadOnly Property Caption As String Implements IToolBarDef.Caption
        Public MustOverride ReadOnly Property Name As String Implements IToolBarDef.Name
        ''' <summary>
        ''' subType is ignored and ItemDef gets no subtype, so a subtyped command is listed only by
        ''' its ProgId, unlike the ADF, which passes the subtype on with the item.
        ''' </summary>
        Public Sub AddItem(itemID As String, Optional subType As Integer = 0)
            items.Add(New ItemDef With {.ID = itemID, .Group = grp})
            grp = False
        End Sub
        Public Sub BeginGroup()
            grp = True
        End Sub
        Public ReadOnly Property ItemCount As Integer Implements IToolBarDef.ItemCount
            Get
                Return items.Count
            End Get
        End Property
        Public Sub GetItemInfo(pos As Integer, itemDef As IItemDef) Implements IToolBarDef.GetItemInfo
            itemDef.ID = items(pos).ID : itemDef.Group = items(pos).Group
        End Sub
    End Class
    Public MustInherit Class BaseMenu
        Inherits BaseToolbar
        Implements IMenuDef
    End Class
End Namespace

Namespace ESRI.ArcGIS.ADF.CATIDs
    ''' <summary>Registration keys recorded by category.</summary>
    Public Class CategoryRegistry
        Public Shared ReadOnly Keys As New Dictionary(Of String, List(Of String))
        Friend Shared Sub Add(cat As String, regKey As String, add As Boolean)
            SyncLock Keys
                If Not Keys.ContainsKey(cat) Then Keys(cat) = New List(Of String)
                If add Then Keys(cat).Add(regKey) Else Keys(cat).Remove(regKey)
            End SyncLock
        End Sub
    End Class
    Public NotInheritable Class MxCommands
        Public Shared Sub Register(regKey As String)
            CategoryRegistry.Add("MxCommands", regKey, True)
        End Sub
        Public Shared Sub Unregister(regKey As String)
            CategoryRegistry.Add("MxCommands", regKey, False)
        End Sub
    End Class
    Public NotInheritable Class MxCommandBars
        Public Shared Sub Register(regKey As String)
            CategoryRegistry.Add("MxCommandBars", regKey, True)
        End Sub
        Public Shared Sub Unregister(regKey As String)
            CategoryRegistry.Add("MxCommandBars", regKey, False)
        End Sub
    End Class
    Public NotInheritable Class MxExtension
        Public Shared Sub Register(regKey As String)
            CategoryRegistry.Add("MxExtension", regKey, True)
        End Sub
        Public Shared Sub Unregister(regKey As String)
            CategoryRegistry.Add("MxExtension", regKey, False)
        End Sub
    End Class
    Public NotInheritable Class MxDockableWindows
        Public Shared Sub Register(regKey As String)
            CategoryRegistry.Add("MxDockableWindows", regKey, True)
        End Sub
        Public Shared Sub Unregister(regKey As String)
            CategoryRegistry.Add("MxDockableWindows", regKey, False)
        End Sub
    End Class
End Namespace
