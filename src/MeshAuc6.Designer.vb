<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeshAuc6
    Inherits System.Windows.Forms.Form
End Class
