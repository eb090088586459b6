<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDel1
    Inherits System.Windows.Forms.Form
End Class
