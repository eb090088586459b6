<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Plate3D2
    Inherits System.Windows.Forms.Form
End Class
