Public Class SolDDat11
End Class
