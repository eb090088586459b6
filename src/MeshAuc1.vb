Public Class MeshAuc1
End Class
