Public Class SolDDat11c
End Class
