Public Class Plate3D1
End Class
