Public Class SolDDat1
End Class
