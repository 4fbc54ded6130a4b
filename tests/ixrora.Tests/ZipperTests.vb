''' <summary>
''' A zipper tear line on a cut line between two limit lines, as lineOperate marks them.
''' </summary>
Public Class ZipperTests
    Private Shared Sub Pick(ByVal cut As Short, ByVal ParamArray limits() As Short)
        OpenDxf("zipper.dxf")
        dxfElem(cut).sc = 1
        For Each l In limits
            dxfElem(l).sc = 2
        Next
        proccesFlg = 1
        Dim d As New zipper
        d.Show()
        d.Button1.PerformClick()
        Assert.True(proccesDoFlg)
    End Sub

    ' Lines marked as limits after the first two are left out.
    <Fact>
    Sub TeethLieBetweenTheLimitLines()
        Pick(0, 1, 2, 3, 4)
        Call New writeElm.clsWriteElm().zipSearch()
        Dim teeth = dxfElem.Skip(5).Take(ec - 5).ToArray()
        Assert.NotEmpty(teeth)
        Assert.Equal(-1, dxfElem(0).gr)
        Assert.All(teeth, Sub(t)
                              Assert.InRange(t.bx, 0, 100)
                              Assert.InRange(t.tx, 0, 100)
                              Assert.Equal(1, t.fi Mod 10)
                          End Sub)
        Assert.Contains(teeth, Function(t) t.by < 0)
        Assert.Contains(teeth, Function(t) t.ty > 0)
    End Sub

    <Fact>
    Sub ALimitLineThatIsNeitherHorizontalNorVerticalIsRefused()
        Pick(0, 1, 3)
        Dim titles = DialogTitles(Sub() Call New writeElm.clsWriteElm().zipSearch())
        Assert.Equal({"両端要素選択エラー3"}, titles)
        Assert.Equal(5, ec)
    End Sub
End Class
