''' <summary>
''' J14: a zipper tear line on a cut line between two limit lines, as lineOperate marks them.
''' </summary>
Public Class ZipperTests
    Private Shared Sub Pick(ByVal cut As Short, ByVal first As Short, ByVal second As Short)
        OpenDxf("zipper.dxf")
        dxfElem(cut).sc = 1
        dxfElem(first).sc = 2
        dxfElem(second).sc = 2
        proccesFlg = 1
        Dim d As New zipper
        d.Show()
        d.Button1.PerformClick()
        Assert.True(proccesDoFlg)
    End Sub

    <Fact>
    Sub TeethLieBetweenTheLimitLines()
        Pick(0, 1, 2)
        Call New writeElm.clsWriteElm().zipSearch()
        Dim teeth = dxfElem.Skip(4).Take(ec - 4).ToArray()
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
        Assert.Equal(4, ec)
    End Sub
End Class
