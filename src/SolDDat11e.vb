Public Class SolDDat11e
End Class
