Public Class SolDDat11g
End Class
