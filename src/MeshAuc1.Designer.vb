<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeshAuc1
    Inherits System.Windows.Forms.Form
End Class
