<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat5
    Inherits System.Windows.Forms.Form
End Class
