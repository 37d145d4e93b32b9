' Stand-in for ArcObjects ESRI.ArcGIS.Catalog and ESRI.ArcGIS.CatalogUI: catalog objects, object filters and the
' GxDialog, shown as a small modal form (a path box, OK, Cancel) that a test drives like any modal dialog.
Imports System.Windows.Forms

Namespace ESRI.ArcGIS.Catalog
    Public Interface IGxObject
        ReadOnly Property FullName As String
    End Interface
    Public Interface IEnumGxObject
        Function [Next]() As IGxObject
    End Interface
    Public Interface IGxObjectFilter : End Interface
    ''' <summary>A catalog object for a path: GxDatabase (a .gdb folder), GxShapefileDataset (a .shp file) or GxFolder.</summary>
    Public MustInherit Class GxObject
        Implements IGxObject
        Friend Path As String
        Public ReadOnly Property FullName As String Implements IGxObject.FullName
            Get
                Return Path
            End Get
        End Property
        ''' <summary>
        ''' The kind of object is chosen from the path's suffix alone, and nothing checks that the
        ''' path exists. The ArcObjects dialog returns only objects browsed in the catalog.
        ''' </summary>
        Friend Shared Function ForPath(p As String) As GxObject
            Dim t = p.TrimEnd("/"c, "\"c)
            If t.EndsWith(".gdb", StringComparison.OrdinalIgnoreCase) Then Return New GxDatabase With {.Path = t}
            If t.EndsWith(".shp", StringComparison.OrdinalIgnoreCase) Then Return New GxShapefileDataset With {.Path = t}
            Return New GxFolder With {.Path = t}
        End Function
    End Class
    Public Class GxDatabase : Inherits GxObject : End Class
    Public Class GxFolder : Inherits GxObject : End Class
    Public Class GxShapefileDataset : Inherits GxObject : End Class
    Public Class EnumGxObject
        Implements IEnumGxObject
        Friend Items As New List(Of IGxObject), Pos As Integer
        Public Function [Next]() As IGxObject Implements IEnumGxObject.Next
            Pos += 1
            Return If(Pos <= Items.Count, Items(Pos - 1), Nothing)
        End Function
    End Class
    Public Class GxFilterFileGeodatabases
        Implements IGxObjectFilter
    End Class
    Public Class GxFilterFileGeodatabasesClass : Inherits GxFilterFileGeodatabases : End Class
    Public Class GxFilterFeatureClasses
        Implements IGxObjectFilter
    End Class
    Public Class GxFilterFeatureClassesClass : Inherits GxFilterFeatureClasses : End Class
End Namespace

Namespace ESRI.ArcGIS.CatalogUI
    Public Interface IGxDialog
        Property ObjectFilter As Catalog.IGxObjectFilter
        Property Title As String
        Property Name As String
        ReadOnly Property FinalLocation As Catalog.IGxObject
        Function DoModalOpen(parentWindow As Integer, ByRef Selection As Catalog.IEnumGxObject) As Boolean
        Function DoModalSave(parentWindow As Integer) As Boolean
    End Interface
    ''' <summary>The dialog's form: type a path into PathBox and press OkButton (or CancelButton).</summary>
    Public Class GxDialogForm
        Inherits Form
        Public ReadOnly PathBox As New TextBox With {.Dock = DockStyle.Top}
        Public ReadOnly OkButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Right}
        Public ReadOnly CancelButton_ As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}
        Public Sub New(title As String)
            Text = title : Width = 480 : Height = 100 : StartPosition = FormStartPosition.CenterScreen
            Dim p As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
            p.Controls.AddRange({OkButton, CancelButton_})
            Controls.AddRange({p, PathBox})
            AcceptButton = OkButton : CancelButton = CancelButton_
        End Sub
    End Class
    ''' <summary>Open: the typed path is the selection. Save: its parent is FinalLocation and its last part is Name.</summary>
    Public Class GxDialog
        Implements IGxDialog
        Private final As Catalog.IGxObject
        ''' <summary>
        ''' ObjectFilter is stored but never consulted: whatever path is typed is returned. The
        ''' ArcObjects dialog lets the user pick only objects that the filter accepts.
        ''' </summary>
        Public Property ObjectFilter As Catalog.IGxObjectFilter Implements IGxDialog.ObjectFilter
        Public Property Title As String = "" Implements IGxDialog.Title
        Public Property Name As String = "" Implements IGxDialog.Name
        Public ReadOnly Property FinalLocation As Catalog.IGxObject Implements IGxDialog.FinalLocation
            Get
                Return final
            End Get
        End Property
        Private Function Ask() As String
            Using f As New GxDialogForm(Title)
                f.PathBox.Text = Name
                Return If(f.ShowDialog() = DialogResult.OK AndAlso f.PathBox.Text.Trim() <> "", f.PathBox.Text.Trim(), Nothing)
            End Using
        End Function
        ''' <summary>
        ''' parentWindow is ignored here, and the form centres itself on the screen instead of being
        ''' owned by that window.
        ''' </summary>
        Public Function DoModalOpen(parentWindow As Integer, ByRef Selection As Catalog.IEnumGxObject) As Boolean Implements IGxDialog.DoModalOpen
            Dim p = Ask()
            If p Is Nothing Then Return False
            Dim e As New Catalog.EnumGxObject
            e.Items.Add(Catalog.GxObject.ForPath(p))
            Selection = e
            Return True
        End Function
        Public Function DoModalSave(parentWindow As Integer) As Boolean Implements IGxDialog.DoModalSave
            Dim p = Ask()
            If p Is Nothing Then Return False
            p = p.TrimEnd("/"c, "\"c)
            Dim i = p.LastIndexOfAny({"/"c, "\"c})
            final = Catalog.GxObject.ForPath(If(i < 0, ".", p.Substring(0, i)))
            Name = p.Substring(i + 1)
            Return True
        End Function
    End Class
    Public Class GxDialogClass : Inherits GxDialog : End Class
End Namespace
