Public Class SolDAdd
End Class
