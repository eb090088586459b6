<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat1
    Inherits System.Windows.Forms.Form
End Class
