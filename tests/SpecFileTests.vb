''' <summary>部分データ and 交差データ › 仕様データ: MeshAuz6 and MeshAuc6 read, save and recent files.</summary>
Public Class SpecFileTests

    <Fact>
    Public Sub PartSpecReadSaveAndRecent()
        Dim file = CopyOf("part1.auz")
        Dim saved = Path.Combine(Path.GetDirectoryName(file), "part2.auz")
        Using menu = StartMenu()
            ' KdataChange3 = 0, so only the file name is queued for the read.
            KdataChange3 = 0
            Using ui As New UiDriver(file)
                menu.PartData0a.PerformClick()
                UiDriver.Pump()
            End Using
            Assert.Equal("Part sample", Title)
            Assert.Equal("sect1.aum", Faum)
            Assert.Equal(2, Nsect)
            Using ui As New UiDriver(saved)
                menu.PartData0c.PerformClick()
                UiDriver.Pump()
                Assert.Equal("ファイル保存完了|データをファイルへ保存しました。", ui.LastMessage)
            End Using
            ' UFile(3, …) lists recent part spec files with the newest first.
            Assert.Equal({saved, file}, {UFile(3, 1), UFile(3, 2)})
            Title = "" : Faum = ""
            Using ui As New UiDriver(saved)
                ' UseFileC1 reopens the first recent part file, and the cleared Title and Faum
                ' come back from it.
                menu.UseFileC1.PerformClick()
                UiDriver.Pump()
            End Using
            Assert.Equal("Part sample", Title)
            Assert.Equal("sect1.aum", Faum)
            ' The third line of SolidData.tmp records the part spec file last used.
            Assert.Equal(saved, IO.File.ReadAllLines(Path.Combine(DirOpen, "SolidData.tmp"))(2))
        End Using
    End Sub

    <Fact>
    Public Sub CrossingSpecReadSaveAndRecent()
        Dim file = CopyOf("cros1.auc")
        Dim saved = Path.Combine(Path.GetDirectoryName(file), "cros2.auc")
        Using menu = StartMenu()
            KdataChange4 = 1
            Using ui As New UiDriver(DialogResult.Yes, file)
                menu.CrosData0a.PerformClick()
                UiDriver.Pump()
            End Using
            Assert.Equal(0, KdataChange4)
            Assert.Equal({1.0!, 10.0!, 90.0!}, {KindBase, Vbase, AngleMesh})
            Using ui As New UiDriver(saved)
                menu.CrosData0c.PerformClick()
                UiDriver.Pump()
            End Using
            Title = "" : Vbase = 0
            Using ui As New UiDriver(saved)
                menu.UseFileD1.PerformClick()
                UiDriver.Pump()
            End Using
            Assert.Equal("Cross sample", Title)
            Assert.Equal(10.0!, Vbase)
            Assert.Equal("sect1.aum", Faum)
            Assert.Equal(saved, IO.File.ReadAllLines(Path.Combine(DirOpen, "UseFile.tmp"))(18))
        End Using
    End Sub

    <Fact>
    Public Sub SpecTypedInAFreshStartIsSavedWithItsOwnSection()
        Using menu = StartMenu()
            ' SolidData.tmp is written with A.aum on its first line and six blank lines.
            IO.File.WriteAllLines(Path.Combine(DirOpen, "SolidData.tmp"), {"A.aum", "", "", "", "", "", ""})
            For Each save In {menu.PartData0c, menu.CrosData0c}
                Dim file = Path.Combine(NewFolder(), If(save Is menu.PartData0c, "b.auz", "b.auc"))
                If save Is menu.PartData0c Then AuzFileInputU(Path.Combine(DataDir, "part1.auz")) Else AucFileInputU(Path.Combine(DataDir, "cros1.auc"))
                ' Both spec names are cleared and Faum is set to B.aum. The save must keep B.aum
                ' and write it into the file, not the A.aum from SolidData.tmp.
                Fauz = "" : Fauc = "" : Faum = "B.aum"
                Using ui As New UiDriver(file)
                    save.PerformClick()
                    UiDriver.Pump()
                End Using
                Assert.Equal("B.aum", Faum)
                Assert.Contains(",B.aum", IO.File.ReadAllText(file))
            Next
        End Using
    End Sub

    Private Shared Function PartSpecState() As String
        ' The fields that apply to every kind come first, and the kind-specific ones are added
        ' below as they apply.
        Dim parts As New List(Of Object) From {Title, KindBody, KindSect, KindConnect, Nsect, AngleMesh, Faum, XBL, YBL}
        If KindSect = 1 And KindBody = 0 Then parts.Add(RatioSim)
        If KindSect = 2 Then parts.AddRange({Fadd, KeLeft, KpLeft, KeRight, KpRight, XBR, YBR})
        If KindBody = 1 Then parts.Add(AngleMesh2)
        If KindBody = 0 Then
            parts.AddRange(CosLX.Skip(1).Concat(CosLY.Skip(1)).Concat(CosRX.Skip(1)).Concat(CosRY.Skip(1)).Cast(Of Object))
            ' When KindConnect > 0 every section point from 0 to 2·Nsect is compared. Otherwise
            ' only the two ends are compared: with Nsect = 2 those are j = 0 and j = 4.
            Dim stepJ = If(KindConnect > 0, 1, 2 * Nsect)
            For j = 0 To 2 * Nsect Step stepJ
                parts.AddRange({Xsect(j), Ysect(j), Zsect(j)})
            Next
        End If
        Return String.Join("|", parts)
    End Function

    <Theory>
    <InlineData(0, 0, 0)>
    <InlineData(0, 1, 1)>
    <InlineData(0, 2, 0)>
    <InlineData(1, 0, 0)>
    Public Sub PartSpecRoundTripKeepsEveryValue(kindBodyIn As Integer, kindSectIn As Integer, kindConnectIn As Integer)
        ' The cases cover one combination of KindBody, KindSect and KindConnect each.
        Title = "round trip" : KindBody = kindBodyIn : KindSect = kindSectIn : KindConnect = kindConnectIn
        Nsect = 2 : AngleMesh = 15 : AngleMesh2 = 120 : RatioSim = 0.5
        Faum = "left.aum" : Fadd = "right.aum"
        KeLeft = 2 : KpLeft = 3 : KeRight = 4 : KpRight = 5
        XBL = 1.5 : YBL = -2 : XBR = 3 : YBR = 4
        For i = 1 To 3
            CosLX(i) = i : CosLY(i) = i + 3 : CosRX(i) = i + 6 : CosRY(i) = i + 9
        Next
        ' The section arrays need indices 0 to 2·Nsect, which is 4 here.
        ReDim Xsect(4), Ysect(4), Zsect(4)
        For j = 0 To 4
            Xsect(j) = j : Ysect(j) = 10 * j : Zsect(j) = -j
        Next
        Dim before = PartSpecState()
        Dim file = Path.Combine(NewFolder(), "spec.auz")
        Using ui As New UiDriver()
            AuzFileOutU(file)
        End Using
        Title = "" : Faum = "" : Fadd = "" : XBR = 0 : AngleMesh = 0 : AngleMesh2 = 0 : RatioSim = 0
        ReDim Xsect(0), Ysect(0), Zsect(0)
        AuzFileInputU(file)
        Assert.Equal(before, PartSpecState())
    End Sub
End Class
