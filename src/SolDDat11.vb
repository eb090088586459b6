''' <summary>
''' Tube (axis X, length L, radii r..R) with a round hole of radius a through the top of its wall
''' (along Z) at mid-length. The unrolled wall is meshed in (X, u) as blocks: a patch |u| ≤ b round
''' the hole (an O-grid between the hole and a square), strips beside it, and the rest of the
''' circumference, swept through the wall from r to R. A patch node at radius ρ goes to
''' (X, u, √(ρ² − u²)), so the hole's wall is exact; the other nodes take their angle round X.
''' </summary>
Public Class SolDDat11
    Dim Fx As String

    Private Function Boxes() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8}
    End Function
    Private Sub SolDDat11_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fx = DirOpen & "\SolDDat11.tmp"
        Plate3D1.TmpBoxesIn(Fx, Boxes())
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim v() As Single = SolDDat11c.BoxValues(Fx, Boxes())
        Dim len As Double = v(0), ro As Double = v(1), ri As Double = v(2), a As Double = v(3)
        Dim m1 As Integer = v(4), m2 As Integer = v(5), m3 As Integer = v(6), m4 As Integer = v(7)
        Dim b As Double = 2 * a, xc As Double = len / 2
        If len <= 0 Or a <= 0 Or ri >= ro Or b >= ri Or b >= len / 2 Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If m1 < 1 Or m2 < 1 Or m3 < 1 Or m4 < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' 展開面 (X, u) と半径 ρ から座標へ：パッチ内は (X, u, √(ρ²−u²))、残りは角度 t (0..1)
        Dim patch = Function(x As Double, u As Double, rho As Double) New Double() {x, u, Math.Sqrt(rho * rho - u * u)}
        Dim around = Function(x As Double, t As Double, rho As Double) As Double()
                         Dim thb = Math.Asin(b / rho)
                         Dim th = thb + t * (2 * Math.PI - 2 * thb)
                         Return {x, rho * Math.Sin(th), rho * Math.Cos(th)}
                     End Function
        Dim radius = Function(s As Double) ri + s * (ro - ri)
        SolDDat11d.BlockReset()
        For Each zone In {({0.0, xc - b, m1}), ({xc - b, xc + b, m4}), ({xc + b, len, m1})}
            Dim x0 = zone(0), x1 = zone(1)
            SolDDat11d.BlockMesh(Function(p, q, s) around(x0 + p * (x1 - x0), q, radius(s)), zone(2), m2, m3)
            If x0 <> xc - b Then
                SolDDat11d.BlockMesh(Function(p, q, s) patch(x0 + p * (x1 - x0), b - 2 * b * q, radius(s)), zone(2), m4, m3)
            End If
        Next
        ' 穴の周りの O-grid：正方形の各辺と穴の 1/4 円の間
        For side = 0 To 3
            Dim sd = side
            SolDDat11d.BlockMesh(Function(p, q, s)
                                     Dim ang = Math.PI / 4 * (2 * sd - 1 + 2 * p)
                                     ' the square's side runs evenly, as the strips beside it do
                                     Dim sx = {1, 1 - 2 * p, -1, 2 * p - 1}(sd)
                                     Dim sy = {2 * p - 1, 1, 1 - 2 * p, -1}(sd)
                                     Dim px = xc + (1 - q) * a * Math.Cos(ang) + q * b * sx
                                     Dim pu = (1 - q) * a * Math.Sin(ang) + q * b * sy
                                     Return patch(px, pu, radius(s))
                                 End Function, m4, m4, m3)
        Next
        SolDDat11d.BlockFinish()
        Title = "横穴付き円筒（外半径" & LTrim(Str(v(1))) & "×内半径" & LTrim(Str(v(2))) & "×長さ" & LTrim(Str(v(0))) & "×穴半径" & LTrim(Str(v(3))) & "）"
        SolDDat11b.SweepEnd()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
