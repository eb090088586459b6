<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat8
    Inherits System.Windows.Forms.Form
End Class
