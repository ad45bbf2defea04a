Public Class nsync
End Class
