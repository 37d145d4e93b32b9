Imports ESRI.ArcGIS.Framework
Imports TELRATRA.WildFire.Desktop.Interface
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports TELRATRA.WildFire.Desktop.Description
Imports TELRATRA.WildFire.Desktop.MonitoringResult
Imports TELRATRA.WildFire.Desktop.FireResult
Imports TELRATRA.WildFire.Desktop.Indicator
Imports TELRATRA.WildFire.Desktop.MonitoringManager
Imports TELRATRA.WildFire.Desktop.FireManager
Imports ESRI.ArcGIS.Geometry
Imports TELRATRA.WildFire.Desktop.DangerManager
Imports TELRATRA.WildFire.Desktop
Imports TELRATRA.WildFire.Desktop.Setup

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
 ComClass("a219603d-b52c-4c2d-ad33-eb118ec773c7", "63a5fa86-47bc-4ad4-9a40-8b44c35bab8c", "4f53fa90-5639-47b3-ba47-746b22a07c01"), _
 System.Runtime.InteropServices.ProgId("TELRATRA.WildFire.Desktop.ArcMap.WindowWildFire")> _
Partial Public Class WindowWildFire
    Inherits UserControl
    Implements IDockableWindowDef
End Class
