Public Class SolDDat11d
End Class
