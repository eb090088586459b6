<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeshAuz6
    Inherits System.Windows.Forms.Form
End Class
