Public Class SolDDat5
End Class
