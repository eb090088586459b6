Public Class SolDDat10
End Class
