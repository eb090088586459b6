<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat11c
    Inherits System.Windows.Forms.Form
End Class
