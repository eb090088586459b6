<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeshAuz1
    Inherits System.Windows.Forms.Form
End Class
