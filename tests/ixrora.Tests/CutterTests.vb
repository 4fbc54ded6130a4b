''' <summary>
''' Bridges (and lead rules, which take the same path through writeCutter) and registration
''' marks, with the settings saved by the misLead dialog.
''' </summary>
Public Class CutterTests
    ' Saves the chosen positions of three combos through the dialog's OK, as a user does.
    Private Shared Sub SaveDialog(ByVal mode As Short, ByVal ParamArray picks() As String)
        proccesFlg = mode
        Dim d As New misLead
        d.Show()
        Dim combos = If(mode = 4, {d.ComboBox5, d.ComboBox6, d.ComboBox7}, {d.ComboBox2, d.ComboBox3, d.ComboBox4})
        For i = 0 To 2
            combos(i).SelectedIndex = combos(i).FindStringExact(picks(i))
        Next
        d.Button1.PerformClick()
        Assert.True(proccesDoFlg)
    End Sub

    Private Shared Function Length(ByVal i As Integer) As Double
        Return Math.Round(dxfElem(i).le, 6)
    End Function

    <Fact>
    Sub BridgesOnALine()
        OpenDxf("sample.dxf")
        SaveDialog(2, "3", "2", "10")
        Dim n = ec
        Call New writeElm.clsWriteElm().writeCutter("mis", 0)
        Assert.Equal(-1, dxfElem(0).gr)
        ' 3 bridges of 2 leave 4 pieces: 10, two equal inner ones, 10, along the line.
        Dim inner = Math.Round((Math.Sqrt(100 ^ 2 + 50 ^ 2) - 20 - 6) / 2, 6)
        Assert.Equal({10, inner, inner, 10}, Enumerable.Range(n, 4).Select(AddressOf Length).ToArray())
        Assert.Equal(n + 4, ec)
        For i = n + 1 To n + 3
            Assert.Equal(2, Math.Round(New commonCalc.clsCommonCalc().LenghtL(dxfElem(i - 1).ex, dxfElem(i - 1).ey, dxfElem(i).sx, dxfElem(i).sy), 6))
            Assert.Equal(dxfElem(0).an, dxfElem(i).an, 9)
        Next
        Assert.Equal(100, dxfElem(n + 3).ex, 6)
    End Sub

    <Fact>
    Sub BridgesOnAnArc()
        OpenDxf("sample.dxf")
        SaveDialog(3, "2", "1", "5")
        Dim n = ec
        Call New writeElm.clsWriteElm().writeCutter("lead", 1)
        ' 2 bridges of 1 leave an end piece of 5 at each end and one piece between, on radius 20.
        Assert.Equal(n + 3, ec)
        Dim expected = {0, 5 / 20, 6 / 20, pie / 2 - 6 / 20, pie / 2 - 5 / 20, pie / 2}.Select(Function(v) Math.Round(v, 6))
        Assert.Equal(expected, dxfElem.Skip(n).SelectMany(Function(e) {e.sa, e.ea}).Select(Function(v) Math.Round(v, 6)))
    End Sub

    ' Perforating a circle (no menu reaches it): cuts of 10 with gaps of 3 fill what the two
    ' margins of 10 leave of the circumference, and the leftover widens both margins alike.
    <Fact>
    Sub CircleCutterKeepsBothMargins()
        ClearSettings()
        SaveSetting(regName, "contents2", "combo2_m", "10")
        SaveSetting(regName, "contents2", "combo3_m", "10")
        SaveSetting(regName, "contents2", "combo4_m", "3")
        OpenDxf("sample.dxf")
        Dim n = ec
        Call New writeElm.clsWriteElm().writeCircleCutter("mis", 2)
        Assert.Equal(10, ec - n)
        Assert.Equal(2 * pie - dxfElem(n).sa, dxfElem(ec - 1).ea, 6)
    End Sub

    <Fact>
    Sub RegistrationMarksAroundTheDrawing()
        OpenDxf("sample.dxf")
        SaveDialog(4, "3", "10", "15")
        Dim n = ec
        Call New writeElm.clsWriteElm().writeMarker()
        Dim marks = dxfElem.Skip(n).Take(ec - n).ToArray()
        Assert.Equal(24, marks.Length)
        Assert.All(marks, Sub(m) Assert.Equal(3, m.co))
        ' The drawing spans (0,0)-(260,75); the marks reach inset + length beyond it.
        Assert.Equal({-25, -25, 285, 100}, {marks.Min(Function(m) m.bx), marks.Min(Function(m) m.by), marks.Max(Function(m) m.tx), marks.Max(Function(m) m.ty)})
    End Sub

    <Fact>
    Sub CancelLeavesProccesDoFlgFalse()
        proccesDoFlg = True
        proccesFlg = 2
        Dim d As New misLead
        d.Show()
        d.Button2.PerformClick()
        Assert.False(proccesDoFlg)
    End Sub
End Class
