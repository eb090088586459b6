<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat11g
    Inherits System.Windows.Forms.Form
End Class
