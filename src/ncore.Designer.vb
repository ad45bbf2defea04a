<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ncore
    Inherits System.Windows.Forms.Form
End Class
