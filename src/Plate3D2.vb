Public Class Plate3D2
End Class
