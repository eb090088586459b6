<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeshAun6
    Inherits System.Windows.Forms.Form
End Class
