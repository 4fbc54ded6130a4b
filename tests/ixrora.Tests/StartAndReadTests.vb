''' <summary>
''' The start, and a DXF drawing read with clsMainRead.readDxf.
''' </summary>
Public Class StartAndReadTests
    <Fact>
    Sub StartShowsTheFirstStatusText()
        ResetDrawing()
        bootInfo = ""
        Dim f As New Form1
        f.Show()
        Assert.Equal("図面データを読み込んでください", f.StatusBar1.Text)
        f.Hide()
    End Sub

    <Fact>
    Sub ReadDxfGivesTheElements()
        OpenDxf("sample.dxf")
        Assert.Equal({
            "1 (0,0)-(100,50) c(0,0) r0 0-0 co1",
            "2 (70,50)-(50,70) c(50,50) r20 0-1.5708 co1",
            "3 (175,50)-(175,50) c(150,50) r25 0-0 co5",
            "1 (200,0)-(260,0) c(0,0) r0 0-0 co1",
            "1 (260,0)-(260,40) c(0,0) r0 0-0 co1",
            "1 (260,40)-(200,40) c(0,0) r0 0-0 co1",
            "2 (200,40)-(200,0) c(200,20) r20 1.5708-4.7124 co1"}, Shapes())
        Assert.Equal(Math.Atan(0.5), dxfElem(0).an, 9)
    End Sub

    ' Codes that are not read, such as handles, subclass markers and Z values, are skipped with
    ' their values, also in a file longer than 32767 lines.
    <Fact>
    Sub ReadDxfSkipsTheCodesItDoesNotRead()
        Dim path = IO.Path.Combine(TempFolder(), "z.dxf")
        IO.File.WriteAllText(path, String.Join(vbLf, {"0", "SECTION", "2", "HEADER"}.Concat(Enumerable.Repeat({"999", "x"}, 17000).SelectMany(Function(l) l)).Concat({
            "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES",
            "0", "LINE", "5", "2A", "100", "AcDbEntity", "8", "外形", "62", "1", "100", "AcDbLine", "10", "0", "20", "0", "30", "0", "11", "100", "21", "50", "31", "0",
            "0", "ARC", "8", "0", "10", "50", "20", "50", "30", "0", "40", "20", "100", "AcDbArc", "50", "0", "51", "90",
            "0", "CIRCLE", "8", "0", "10", "150", "20", "50", "30", "0", "40", "25",
            "0", "POINT", "8", "0", "10", "5", "20", "6", "30", "0", "62", "2",
            "0", "ENDSEC", "0", "EOF", ""})))
        ResetDrawing()
        bootInfo = ""
        Dim f As New Form1
        f.Show()
        DialogTitles(Sub() f.MenuItem2.PerformClick(), Sub(d) AcceptFileDialog(d, path))
        f.Hide()
        Assert.Equal("作業を選択してください", f.StatusBar1.Text)
        Assert.Equal({
            "1 (0,0)-(100,50) c(0,0) r0 0-0 co1",
            "2 (70,50)-(50,70) c(50,50) r20 0-1.5708 co0",
            "3 (175,50)-(175,50) c(150,50) r25 0-0 co0",
            "0 (5,6)-(5,6) c(0,0) r0 0-0 co2"}, Shapes())
        Assert.Equal(34080, New mainRead.clsMainRead().getFileLines(path))
    End Sub

    ' Polylines without bulges give lines, a bulge on a middle vertex gives that side's arc, and
    ' a first vertex at (0,0) or at the previous polyline's end is kept.
    <Fact>
    Sub ReadDxfConvertsPolylinesSideBySide()
        OpenDxf("polylines.dxf")
        Assert.Equal({
            "1 (0,0)-(100,0) c(0,0) r0 0-0 co1",
            "1 (100,0)-(100,50) c(0,0) r0 0-0 co1",
            "1 (100,50)-(0,50) c(0,0) r0 0-0 co1",
            "1 (0,0)-(0,50) c(0,0) r0 0-0 co1",
            "1 (0,50)-(0,80) c(0,0) r0 0-0 co1",
            "1 (0,80)-(40,80) c(0,0) r0 0-0 co1",
            "1 (130,100)-(180,100) c(0,0) r0 0-0 co1",
            "1 (180,100)-(180,130) c(0,0) r0 0-0 co1",
            "2 (180,130)-(130,130) c(155,111.25) r31.25 0.6435-2.4981 co1",
            "1 (130,100)-(130,130) c(0,0) r0 0-0 co1"}, Shapes())
    End Sub

    ' A bulge beyond 1 sweeps more than half a circle around a centre on the other side of the
    ' chord, and a half circle on a slanted chord is drawn although rounding makes its
    ' discriminant slightly negative.
    <Fact>
    Sub ReadDxfTurnsBulgesIntoTheirArcs()
        Assert.Empty(DialogTitles(Sub() OpenDxf("bulges.dxf")))
        Assert.Equal({
            "2 (0,0)-(100,0) c(50,-37.5) r62.5 -3.7851-0.6435 co1",
            "2 (200,0)-(210,30) c(205,15) r15.811 -1.8925-1.249 co1"}, Shapes())
    End Sub

    ' With smoothing stored, a polyline without bulges is fitted: one of two vertices stays a
    ' line, and a closed one (flag 129) gets its closing side although its ends share X. A bulge
    ' on the first vertex of a pair keeps the exact arcs, and nothing of it is left over for the
    ' next polyline.
    <Fact>
    Sub ReadDxfFitsPolylinesWhenSmoothing()
        SaveSetting(regName, "output", "smorthing", "True")
        Try
            OpenDxf("smooth.dxf")
        Finally
            ClearSettings()
        End Try
        Assert.Equal({
            "2 (200,-200)-(250,-200) c(225,-200) r25 -3.1416-0 co1",
            "1 (250,-200)-(300,-200) c(0,0) r0 0-0 co1",
            "1 (300,0)-(340,0) c(0,0) r0 0-0 co0",
            "2 (0,-300)-(200,-300) c(100,-399.167) r140.833 -3.9228-0.7812 co0",
            "2 (200,-300)-(0,-250) c(127.361,-165.556) r152.812 -1.0754-3.7271 co0",
            "2 (0,-250)-(0,-300) c(52.743,-275) r58.368 2.699-3.5842 co0"}, Shapes())
    End Sub

    ' The trial limit: without a registration the read stops after limitCnt elements.
    <Fact>
    Sub TrialLimitStopsTheRead()
        Dim path = IO.Path.Combine(TempFolder(), "many.dxf")
        IO.File.WriteAllText(path, String.Concat(Enumerable.Range(0, limitCnt + 1).Select(
            Function(i) $"0{vbLf}LINE{vbLf}10{vbLf}{i}{vbLf}20{vbLf}0{vbLf}11{vbLf}{i}{vbLf}21{vbLf}5{vbLf}")) & $"0{vbLf}EOF{vbLf}")
        ResetDrawing()
        Dim titles = DialogTitles(Sub() Call New mainRead.clsMainRead().readDxf(path))
        Assert.Equal({"試用中"}, titles)
        Assert.Equal(limitCnt, ec)
    End Sub
End Class
