Public Class MeshAuc6
End Class
