<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat11a
    Inherits System.Windows.Forms.Form
End Class
