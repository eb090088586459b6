<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MouseShift
    Inherits System.Windows.Forms.Form
End Class
