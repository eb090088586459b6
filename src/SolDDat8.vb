Public Class SolDDat8
End Class
