<ComClass("a219603d-b52c-4c2d-ad33-eb118ec773c7", "63a5fa86-47bc-4ad4-9a40-8b44c35bab8c", "4f53fa90-5639-47b3-ba47-746b22a07c01")>
<System.Runtime.InteropServices.ProgId("TELRATRA.WildFire.Desktop.ArcMap.WindowWildFire")>
Partial Public Class WindowWildFire
    Inherits UserControl
    Implements ESRI.ArcGIS.Framework.IDockableWindowDef

End Class
