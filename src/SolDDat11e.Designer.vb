<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat11e
    Inherits System.Windows.Forms.Form
End Class
