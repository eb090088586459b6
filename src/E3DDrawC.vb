Public Class E3DDrawC
End Class
