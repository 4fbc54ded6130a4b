''' <summary>
''' The jobs that the main menu reaches through Form1's own handlers: save as DXF, undo, cancel,
''' zoom and scroll, fit, display settings, help and version.
''' </summary>
Public Class MenuTests
    Private Shared ReadOnly main As Form1 = ShownForm1()

    Private Shared Function ShownForm1() As Form1
        ResetDrawing()
        bootInfo = ""
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    ' Raises a protected event method of a control, as Windows Forms does for a real event.
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    <Fact>
    Sub SaveAsDxfAndReadItBack()
        OpenDxf("sample.dxf")
        Dim before = Shapes()
        Dim path = IO.Path.Combine(TempFolder(), "saved.dxf")
        Call New fileOperate.clsFileOperate().writedxf(path)
        Dim lines = IO.File.ReadAllLines(path)
        Assert.Equal({"HEADER", "TABLES", "BLOCKS", "ENTITIES"}, Enumerable.Range(1, lines.Length - 2).Where(Function(i) lines(i - 1) = "SECTION").Select(Function(i) lines(i + 1)))
        Assert.Equal(4, lines.Count(Function(l) l = "ENDSEC"))
        Assert.Equal({"ENDSEC", "  0", "EOF"}, lines.Skip(lines.Length - 3))
        OpenDxf(path)
        Assert.Equal(before, Shapes())
    End Sub

    <Fact>
    Sub SaveWithNoDrawingShowsAMessage()
        ResetDrawing()
        Assert.Equal({"出力不可"}, DialogTitles(Sub() main.MenuItem3.PerformClick()))
    End Sub

    <Fact>
    Sub UndoBringsTheLineBackAndDropsItsPieces()
        ClearSettings()
        OpenDxf("sample.dxf")
        Call New writeElm.clsWriteElm().writeCutter("mis", 0)
        Assert.Equal(-1, dxfElem(0).gr)
        main.MenuItem15.PerformClick()
        Assert.Equal(7, ec)
        Assert.Equal(0, dxfElem(0).gr)
        Assert.Equal({"やり直しできません"}, DialogTitles(Sub() main.MenuItem15.PerformClick()))
    End Sub

    <Fact>
    Sub CancelClearsTheMarks()
        OpenDxf("sample.dxf")
        dxfElem(1).sc = 1
        proccesFlg = 2
        zipMode = 1
        main.MenuItem20.PerformClick()
        Assert.All(dxfElem.Take(ec), Sub(e) Assert.Equal(0, e.sc))
        Assert.Equal({0, 0}, {proccesFlg, zipMode})
        Assert.Equal("作業を選択してください", main.StatusBar1.Text)
    End Sub

    <Fact>
    Sub ZoomToADraggedBoxScrollThenFit()
        OpenDxf("sample.dxf")
        picData.wi = main.PictureBox1.Width : picData.hi = main.PictureBox1.Height
        main.MenuItem9.PerformClick()
        Raise(main.PictureBox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0))
        Raise(main.PictureBox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 120, 80, 0))
        Assert.True(ratio > 1)
        Assert.True(main.HScrollBar1.Enabled And main.HScrollBar1.Maximum > 0)
        Dim zoomed = New Bitmap(main.PictureBox1.Image)
        Raise(main.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, main.HScrollBar1.Maximum))
        Dim scrolled = New Bitmap(main.PictureBox1.Image)
        Assert.Contains(Enumerable.Range(0, zoomed.Width * zoomed.Height \ 4), Function(i) zoomed.GetPixel(i * 4 Mod zoomed.Width, i * 4 \ zoomed.Width) <> scrolled.GetPixel(i * 4 Mod zoomed.Width, i * 4 \ zoomed.Width))

        main.MenuItem10.PerformClick()
        Assert.Equal(1, ratio)
        Assert.False(main.HScrollBar1.Enabled Or main.VScrollBar1.Enabled)
    End Sub

    ' In bridge mode a click 4 pixels above a line picks it and opens the bridge dialog.
    <Fact>
    Sub AClickInBridgeModeOpensTheDialogForTheLine()
        OpenDxf("sample.dxf")
        main.MenuItem10.PerformClick()
        proccesFlg = 2
        Dim line = regrElm(3)
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, CInt((line.sx + line.ex) / 2) - cursorShihtX - main.HScrollBar1.Value, CInt(line.sy) - 4 - main.VScrollBar1.Value, 0)
        Assert.Equal({"加工設定"}, DialogTitles(Sub() Raise(main.PictureBox1, "OnMouseDown", click)))
        proccesFlg = 0
    End Sub

    ' A negative pen number typed into a row is kept as pen 1, so the settings open again.
    <Fact>
    Sub DisplaySettingsAreKept()
        Dim f As New Form12
        f.Show()
        f.ComboBox1.SelectedIndex = 4
        f.ComboBox2.Text = "-3"
        Raise(f.ComboBox2, "OnKeyUp", New KeyEventArgs(Keys.D3))
        f.Close()
        Assert.Equal("0", GetSetting(regName, "linekind", "02"))
        Dim again As New Form12
        again.Show()
        Assert.Equal({"5", "1"}, {again.ComboBox1.Text, again.ComboBox2.Text})
        again.Close()
    End Sub

    ' The help stand-in answers HtmlHelpA; a missing library or entry point would throw here.
    <Fact>
    Sub HelpContentsReachTheHelpViewer()
        main.MenuItem12.PerformClick()
    End Sub

    ' A settings dialog ended by its own OK leaves the main window taking input.
    <Fact>
    Sub SettingsOkLeavesTheWindowEnabled()
        DialogTitles(Sub() main.MenuItem13.PerformClick())
        DialogTitles(Sub() main.MenuItem18.PerformClick(), Sub(f) CType(f, Form2).Command1.PerformClick())
        Assert.True(main.Enabled)
    End Sub

    <Fact>
    Sub VersionDialogOpens()
        Assert.Equal({"バージョン情報"}, DialogTitles(Sub() main.MenuItem13.PerformClick()))
    End Sub
End Class
