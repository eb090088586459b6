<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Plate3D1
    Inherits System.Windows.Forms.Form
End Class
