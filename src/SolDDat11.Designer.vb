<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat11
    Inherits System.Windows.Forms.Form
End Class
