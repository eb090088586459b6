Public Class SolDDat11a
End Class
