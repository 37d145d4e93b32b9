' Stand-in for ArcObjects ESRI.ArcGIS.Framework and ESRI.ArcGIS.ArcMapUI: the ArcMap application (document with a map,
' status bar progressor, dockable windows hosted in forms), commands and command bars. It draws nothing.
Imports System.Windows.Forms
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Carto

Namespace ESRI.ArcGIS.Framework
    Public Interface IDocument : End Interface
    Public Interface IStatusBar
        ReadOnly Property ProgressBar As IStepProgressor
    End Interface
    Public Interface IApplication
        ReadOnly Property Document As IDocument
        ReadOnly Property StatusBar As IStatusBar
    End Interface
    Public Interface IDockableWindow
        Sub Show(Show As Boolean)
        Function IsVisible() As Boolean
    End Interface
    Public Interface IDockableWindowManager
        Function GetDockableWindow(dockWindowID As UID) As IDockableWindow
    End Interface
    Public Interface IDockableWindowDef
        ReadOnly Property Caption As String
        ReadOnly Property ChildHWND As Integer
        ReadOnly Property Name As String
        ReadOnly Property UserData As Object
        Sub OnCreate(hook As Object)
        Sub OnDestroy()
    End Interface
    Public Interface ICommand
        ReadOnly Property Caption As String
        ReadOnly Property Category As String
        ReadOnly Property Enabled As Boolean
        ReadOnly Property Message As String
        ReadOnly Property Name As String
        ReadOnly Property Tooltip As String
        Sub OnClick()
        Sub OnCreate(hook As Object)
    End Interface
    Public Interface IItemDef
        Property ID As String
        Property Group As Boolean
    End Interface
    ''' <summary>One item of a toolbar or menu (ProgId, begins a group).</summary>
    Public Class ItemDef
        Implements IItemDef
        Public Property ID As String Implements IItemDef.ID
        Public Property Group As Boolean Implements IItemDef.Group
    End Class
    Public Interface IToolBarDef
        ReadOnly Property Caption As String
        ReadOnly Property Name As String
        ReadOnly Property ItemCount As Integer
        Sub GetItemInfo(pos As Integer, itemDef As IItemDef)
    End Interface
    Public Interface IMenuDef : Inherits IToolBarDef : End Interface

    ''' <summary>The status bar's progressor: holds range, position, message and whether it is shown.</summary>
    Public Class StepProgressor
        Implements IStepProgressor, IStatusBar
        Public Property MaxRange As Integer = 100 Implements IStepProgressor.MaxRange
        Public Property Position As Integer Implements IStepProgressor.Position
        Public Property Message As String = "" Implements IStepProgressor.Message
        Public Property Visible As Boolean
        Public Sub Show() Implements IStepProgressor.Show
            Visible = True
        End Sub
        Public Sub Hide() Implements IStepProgressor.Hide
            Visible = False
        End Sub
        Private ReadOnly Property ProgressBar As IStepProgressor Implements IStatusBar.ProgressBar
            Get
                Return Me
            End Get
        End Property
    End Class

    ''' <summary>A dockable window: the definition's control hosted in a form.</summary>
    Public Class DockableWindow
        Implements IDockableWindow
        Public ReadOnly Def As IDockableWindowDef, Host As Form
        Friend Sub New(d As IDockableWindowDef)
            Def = d
            Dim c = TryCast(d, Control)
            If c Is Nothing AndAlso d.ChildHWND <> 0 Then c = Control.FromHandle(New IntPtr(d.ChildHWND))
            ' The window floats in its own form rather than docking in an ArcMap frame; when the
            ' user closes it, the form is hidden instead of disposed, so a later Show(True) brings
            ' back the same control.
            Host = New Form With {.Text = d.Caption, .Width = 420, .Height = 640, .ShowInTaskbar = False}
            If c IsNot Nothing Then c.Dock = DockStyle.Fill : Host.Controls.Add(c)
            AddHandler Host.FormClosing, Sub(s, e)
                                             If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : Host.Hide()
                                         End Sub
        End Sub
        Public Sub Show(Show As Boolean) Implements IDockableWindow.Show
            Host.Visible = Show
        End Sub
        Public Function IsVisible() As Boolean Implements IDockableWindow.IsVisible
            Return Host.Visible
        End Function
    End Class
End Namespace

Namespace ESRI.ArcGIS.ArcMapUI
    Public Interface IMxApplication : End Interface
    Public Interface IContentsView
        Sub Refresh(Item As Object)
    End Interface
    Public Interface IMxDocument
        ReadOnly Property FocusMap As IMap
        ReadOnly Property ActiveView As IActiveView
        Sub UpdateContents()
    End Interface
    Public Delegate Sub IDocumentEvents_NewDocumentEventHandler()
    Public Delegate Sub IDocumentEvents_OpenDocumentEventHandler()
    Public Interface IDocumentEvents_Event
        Event NewDocument As IDocumentEvents_NewDocumentEventHandler
        Event OpenDocument As IDocumentEvents_OpenDocumentEventHandler
    End Interface

    ''' <summary>The ArcMap document: one focus map; NewDocument/OpenDocument replace it and raise the events.</summary>
    Public Class MxDocument
        Implements Framework.IDocument, IMxDocument, IDocumentEvents_Event
        Private map As IMap = New Map
        Public Property Title As String = "Untitled"
        Public Property ContentsUpdates As Integer
        Public Event NewDocumentEvent As IDocumentEvents_NewDocumentEventHandler Implements IDocumentEvents_Event.NewDocument
        Public Event OpenDocumentEvent As IDocumentEvents_OpenDocumentEventHandler Implements IDocumentEvents_Event.OpenDocument
        Public ReadOnly Property FocusMap As IMap Implements IMxDocument.FocusMap
            Get
                Return map
            End Get
        End Property
        Public ReadOnly Property ActiveView As IActiveView Implements IMxDocument.ActiveView
            Get
                Return CType(map, IActiveView)
            End Get
        End Property
        ''' <summary>
        ''' UpdateContents only counts its calls in this stub; in ArcMap it refreshes the table of
        ''' contents.
        ''' </summary>
        Public Sub UpdateContents() Implements IMxDocument.UpdateContents
            ContentsUpdates += 1
        End Sub
        ''' <summary>
        ''' NewDocument and OpenDocument exist only in this stub, so tests can swap the focus map
        ''' and raise the document events that ArcMap raises itself.
        ''' </summary>
        Public Sub NewDocument()
            map = New Map : Title = "Untitled"
            RaiseEvent NewDocumentEvent()
        End Sub
        Public Sub OpenDocument(openedMap As IMap, documentTitle As String)
            map = openedMap : Title = documentTitle
            RaiseEvent OpenDocumentEvent()
        End Sub
    End Class

    ''' <summary>The ArcMap application: New MxApplication() gives an empty map in Document.FocusMap.</summary>
    Public Class MxApplication
        Implements Framework.IApplication, IMxApplication, Framework.IDockableWindowManager
        Private ReadOnly doc As New MxDocument, bar As New Framework.StepProgressor
        Private ReadOnly windows As New Dictionary(Of String, Framework.DockableWindow)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Property Document As Framework.IDocument Implements Framework.IApplication.Document
            Get
                Return doc
            End Get
        End Property
        Public ReadOnly Property StatusBar As Framework.IStatusBar Implements Framework.IApplication.StatusBar
            Get
                Return bar
            End Get
        End Property
        ' The class whose COM class id (ComClass or Guid attribute), ProgId or full name is the uid, created once,
        ' given the application through OnCreate and hosted in a form.
        Public Function GetDockableWindow(dockWindowID As UID) As Framework.IDockableWindow Implements Framework.IDockableWindowManager.GetDockableWindow
            Dim id = CStr(dockWindowID.Value).Trim()
            If Not windows.ContainsKey(id) Then
                Dim t = AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(a) Types(a)).FirstOrDefault(Function(x) Ids(x).Contains(id, StringComparer.OrdinalIgnoreCase))
                If t Is Nothing Then Return Nothing
                Dim d = CType(Activator.CreateInstance(t), Framework.IDockableWindowDef)
                d.OnCreate(Me)
                windows(id) = New Framework.DockableWindow(d)
            End If
            Return windows(id)
        End Function
        Private Shared Function Types(a As Reflection.Assembly) As Type()
            Try
                Return a.GetTypes().Where(Function(x) GetType(Framework.IDockableWindowDef).IsAssignableFrom(x) AndAlso x.IsClass).ToArray()
            Catch
                Return {}
            End Try
        End Function
        Private Shared Function Ids(t As Type) As String()
            Dim c = t.GetCustomAttributes(GetType(Microsoft.VisualBasic.ComClassAttribute), False).Cast(Of Microsoft.VisualBasic.ComClassAttribute)().FirstOrDefault()
            Dim p = t.GetCustomAttributes(GetType(Runtime.InteropServices.ProgIdAttribute), False).Cast(Of Runtime.InteropServices.ProgIdAttribute)().FirstOrDefault()
            Dim g = If(c IsNot Nothing AndAlso Not String.IsNullOrEmpty(c.ClassID), New Guid(c.ClassID), t.GUID)
            Return {g.ToString("B"), g.ToString(), If(p?.Value, t.FullName), t.FullName}
        End Function
    End Class
End Namespace
