''' <summary>
''' The geometry of commonCalc that reading, drawing and picking rest on.
''' </summary>
Public Class CommonCalcTests
    Private ReadOnly calc As New commonCalc.clsCommonCalc

    Private Shared Function Box(r As rectPoint) As String
        Return String.Format("({0:0.##},{1:0.##})-({2:0.##},{3:0.##})", r.bx, r.by, r.tx, r.ty)
    End Function

    <Fact>
    Sub ArcBoxHoldsTheQuadrantPointsItPasses()
        Assert.Equal("(0,0)-(10,10)", Box(calc.rectangSearchA(0, 0, 10, 0, pie / 2)))
        Assert.Equal("(-7.07,7.07)-(7.07,10)", Box(calc.rectangSearchA(0, 0, 10, pie / 4, pie * 3 / 4)))
        Assert.Equal("(7.07,-7.07)-(10,7.07)", Box(calc.rectangSearchA(0, 0, 10, -pie / 4, pie / 4)))
        Assert.Equal("(7.07,-7.07)-(10,7.07)", Box(calc.rectangSearchA(0, 0, 10, pie * 7 / 4, pie / 4)))
        Assert.Equal("(-10,-10)-(10,10)", Box(calc.rectangSearchA(0, 0, 10, pie / 2, pie * 2)))
    End Sub

    <Fact>
    Sub ArcLengthAcrossZero()
        Assert.Equal(5 * pie, calc.LenghtARC(0, pie / 2, 10), 9)
        Assert.Equal(10 * pie, calc.LenghtARC(pie * 3 / 2, pie / 2, 10), 9)
    End Sub

    <Fact>
    Sub LineAnglesInAllFourQuadrants()
        OpenDxf("quadrants.dxf")
        Assert.Equal({pie / 4, pie * 3 / 4, pie * 5 / 4, pie * 7 / 4, pie * 3 / 2}.Select(Function(v) Math.Round(v, 6)),
                     dxfElem.Take(ec).Select(Function(e) Math.Round(e.an, 6)))
        ' stocker compares the direction of a vertical line with this exact value.
        Assert.Equal(4.7123889803834995, dxfElem(4).an)
    End Sub

    <Fact>
    Sub RuberCalcOverSeveralElementsAndNone()
        OpenDxf("sample.dxf")
        Dim r = calc.ruberCalc(0, ec - 1)
        Assert.Equal({0, 0, 260, 75, 260, 75}, {r.ix, r.iy, r.ax, r.ay, r.rw, r.rh}.Select(Function(v) Math.Round(v, 6)).ToArray())
        ResetDrawing()
        r = calc.ruberCalc(0, ec - 1)
        Assert.Equal({0, 0, 0, 0}, {r.ix, r.iy, r.ax, r.ay})
    End Sub

    ' The circle through three points and the arc of a bulge, as polylines are converted.
    <Fact>
    Sub CircleThroughThreePointsAndArcOfABulge()
        Dim c = New threePoint.clsThreePoint().cir_3Point(0, 0, 10, 0, 10, 10)
        Assert.True(c.er)
        Assert.Equal({5, 5, 7.071068}, {c.cx, c.cy, c.ra}.Select(Function(v) Math.Round(v, 6)))
        Assert.False(New threePoint.clsThreePoint().cir_3Point(0, 0, 0, 0, 10, 10).er)
        ' From 300° to 20° on radius 10: the midpoint is at 340°.
        Dim a = New DxfConv.clsDxfConv().getArc(5, -8.660254, 9.396926, 3.420201, Math.Tan(pie / 9))
        Assert.Equal({9.3969, -3.4202}, {a.mx, a.my}.Select(Function(v) Math.Round(v, 4)))
    End Sub

    ' A click on the screen picks the element drawn there (Graphic.elmSearch).
    <Fact>
    Sub AClickPicksTheLineTheArcAndTheCircle()
        OpenDxf("sample.dxf")
        Dim g As New Graphic.clsGraphic
        g.writeLine(0) : g.writeARC(1) : g.writeCircle(2)
        Dim a = regrElm(1)
        Assert.Equal(0, g.elmSearch((regrElm(0).sx + regrElm(0).ex) / 2, (regrElm(0).sy + regrElm(0).ey) / 2))
        ' 45° lies on the arc from 0° to 90°; 225° (down and to the left on the screen) does not.
        Assert.Equal(1, g.elmSearch(a.cx + a.ra * 0.7071, a.cy - a.ra * 0.7071))
        Assert.Equal(-1, g.elmSearch(a.cx - a.ra * 0.7071, a.cy + a.ra * 0.7071))
        Assert.Equal(2, g.elmSearch(regrElm(2).cx, regrElm(2).cy - regrElm(2).ra))
        ' congnizeNo (which no menu reaches) finds the circle after testing the arc before it.
        Assert.Equal(2, g.congnizeNo(regrElm(2).cx, regrElm(2).cy - regrElm(2).ra))
    End Sub
End Class
