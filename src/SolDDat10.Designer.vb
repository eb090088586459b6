<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat10
    Inherits System.Windows.Forms.Form
End Class
