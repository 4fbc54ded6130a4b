''' <summary>
''' JW_CAD's external transform, read and written through JWC_TEMP.TXT in the folder that Form3
''' sets.
''' </summary>
Public Class JwTests
    <Fact>
    Sub ReadJwGivesTheElements()
        ResetDrawing()
        Call New clsJw().readJw(IO.Path.Combine(DataDir, "JWC_TEMP.TXT"))
        Assert.Equal({
            "1 (0,0)-(100,0) c(0,0) r0 0-0 co5",
            "3 (60,50)-(60,50) c(50,50) r10 0-0 co5",
            "2 (70,50)-(50,70) c(50,50) r20 0-1.5708 co5",
            "0 (10,10)-(10,10) c(0,0) r0 0-0 co5",
            "1 (0,0)-(0,100) c(0,0) r0 0-0 co2"}, Shapes())
    End Sub

    ' A file longer than 32767 lines, with empty lines, is read to its end.
    <Fact>
    Sub ReadJwReadsALongFileWithEmptyLines()
        Dim path = IO.Path.Combine(TempFolder(), "JWC_TEMP.TXT")
        IO.File.WriteAllLines(path, {"hk 0", "lc5", ""}.Concat(Enumerable.Repeat("hs 1", 33000)).Concat({" 0 0 100 0", "", "#", ""}))
        ResetDrawing()
        Call New clsJw().readJw(path)
        Assert.Equal({"1 (0,0)-(100,0) c(0,0) r0 0-0 co5"}, Shapes())
    End Sub

    <Fact>
    Sub WriteJwGivesBackTheSameDrawing()
        OpenDxf("sample.dxf")
        Dim before = Shapes()
        Dim path = IO.Path.Combine(TempFolder(), "JWC_TEMP.TXT")
        Call New clsJw().writeJw(path)
        ResetDrawing()
        Call New clsJw().readJw(path)
        Assert.Equal(before, Shapes())
    End Sub

    ' The folder saved by Form3 is the one the start with an argument reads.
    <Fact>
    Sub StartWithAnArgumentReadsTheFolderOfForm3()
        Dim folder = TempFolder()
        IO.File.Copy(IO.Path.Combine(DataDir, "JWC_TEMP.TXT"), IO.Path.Combine(folder, "JWC_TEMP.TXT"))
        Dim settings As New Form3
        settings.Show()
        settings.TextBox1.Text = folder
        settings.Button1.PerformClick()
        ResetDrawing()
        bootInfo = "/c"
        Dim f As New Form1
        f.Show()
        f.Hide()
        Assert.Equal(5, ec)
        Assert.Equal(2, proccesFlg)
        Assert.Equal("ブリッジ加工要素を指定下さい", f.StatusBar1.Text)
    End Sub
End Class
