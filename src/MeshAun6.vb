Public Class MeshAun6
End Class
