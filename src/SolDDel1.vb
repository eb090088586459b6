Public Class SolDDel1
End Class
