<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class nsync
    Inherits System.Windows.Forms.Form
End Class
