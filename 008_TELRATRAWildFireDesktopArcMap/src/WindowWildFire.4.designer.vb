<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WindowWildFire
    Inherits System.Windows.Forms.UserControl

End Class
