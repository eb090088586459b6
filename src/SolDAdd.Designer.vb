<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDAdd
    Inherits System.Windows.Forms.Form
End Class
