<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class E3DDrawC
    Inherits System.Windows.Forms.Form
End Class
