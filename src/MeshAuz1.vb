Public Class MeshAuz1
End Class
