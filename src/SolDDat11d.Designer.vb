<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat11d
    Inherits System.Windows.Forms.Form
End Class
