Public Class MeshAuz6
End Class
