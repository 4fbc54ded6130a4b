''' <summary>
''' HPGL to a file and to a plotter on COM1 (through the serial stand-in), and the settings of
''' Form2 and frmRsSet.
''' </summary>
Public Class HpglTests
    Public Sub New()
        ClearSettings()
    End Sub

    ' A drawing written to a file; by default a line and an arc in colour 1 and a circle in colour 5.
    Private Shared Function WriteHpgl(Optional ByVal drawing As String = "hpgl.dxf") As String()
        OpenDxf(drawing)
        Dim path = IO.Path.Combine(TempFolder(), "out.plt")
        Dim titles = DialogTitles(Sub() Call New mdlHPGL.clsHpgl().hpglOut(path))
        Assert.Equal({"DXFサーバ"}, titles)
        Return IO.File.ReadAllLines(path)
    End Function

    <Fact>
    Sub HpglOutWritesAFile()
        ' Plotter units of 0.025 mm with the 50 mm margins: x = (x + 50) * 40.
        Assert.Equal({
            "IN;IP0,0,47560,33640;SC0,47560,0,33640;",
            "SP1;", "LT;",
            "PU;PA2000,2000;", "PD;PA6000,2000;",
            "PU;PA4800,4000;", "PD;AA4000,4000,90.0000,6.2500;", "PU;PA4000,4800;",
            "SP5;",
            "PU;PA8000,4000;", "PD;CI1000,5.0000;", "PU;PA2000,2000;",
            "PU;PA0,0;SP0;PG;"}, WriteHpgl())
    End Sub

    <Fact>
    Sub HpglGoesToTheplotterOnCom1()
        Dim toFile = String.Concat(WriteHpgl())
        Dim port = TempFolder()
        Environment.SetEnvironmentVariable("IXRORA_PORT_DIR", port)
        ' hpglOut also keeps a copy in C:\test.plt; a working folder without C: stands for a drive
        ' root that cannot be written, and the plot is still sent.
        Dim cwd = Environment.CurrentDirectory
        Environment.CurrentDirectory = TempFolder()
        Dim f As New frmHpout
        f.Show()
        f.Combo1.SelectedIndex = 1
        Dim titles = DialogTitles(Sub() f.Command1.PerformClick())
        Environment.CurrentDirectory = cwd
        Assert.Equal({"完了"}, titles)
        Assert.Equal(toFile, IO.File.ReadAllText(IO.Path.Combine(port, "COM1")))
    End Sub

    ' The serial calls that no menu reaches send the caller's text and read only what arrived.
    <Fact>
    Sub SirialOutSendsItsTextAndReadGivesTheBytesReceived()
        Dim port = TempFolder()
        Environment.SetEnvironmentVariable("IXRORA_PORT_DIR", port)
        sirialOut("COM2", "PU;PA0,0;", 9600, 0, 8, 0)
        Assert.Equal("PU;PA0,0;", IO.File.ReadAllText(IO.Path.Combine(port, "COM2")))
        Dim api As New clsSirialApi2
        Assert.True(api.Connect("COM2"))
        Dim reply As String = Nothing
        Assert.True(api.Read(reply))
        api.Close()
        Assert.Equal("PU;PA0,0;", reply)
    End Sub

    ' A file that cannot be written gets a message instead of nothing.
    <Fact>
    Sub UnwritableFileGetsAMessage()
        OpenDxf("hpgl.dxf")
        Dim f As New frmHpout
        f.Show()
        f.Combo1.SelectedIndex = 0
        Dim titles = DialogTitles(Sub() f.Command1.PerformClick(), Sub(d) AcceptFileDialog(d, "/proc/ixrora.plt"))
        Assert.Equal("出力エラー", titles.Last())
    End Sub

    ' キャンセル in the save dialog asks for a name and writes nothing.
    <Fact>
    Sub CancelledSaveDialogWritesNoFile()
        OpenDxf("hpgl.dxf")
        Dim dir = TempFolder()
        Dim cwd = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Dim f As New frmHpout
        f.Show()
        f.Combo1.SelectedIndex = 0
        Dim titles = DialogTitles(Sub() f.Command1.PerformClick())
        Environment.CurrentDirectory = cwd
        Assert.Equal("ファイル名がありません。", titles.Last())
        Assert.Empty(IO.Directory.GetFiles(dir))
    End Sub

    <Fact>
    Sub Form2SettingsChangeTheOutput()
        Dim f As New Form2
        f.Show()
        f.Text1.Text = "IN;IP0,0,$X,$Y;"
        f.Combo1.SelectedIndex = 0
        f.Combo3.SelectedIndex = 3
        f.Command1.PerformClick()
        ' A step of 0.1 mm: x = (x + 50) * 10; colour 1 goes to pen 4.
        Dim lines = WriteHpgl()
        Assert.Equal("IN;IP0,0,11890,8410;", lines(0))
        Assert.Equal({"SP4;", "LT;", "PU;PA500,500;", "PD;PA1500,500;"}, lines.Skip(1).Take(4))
    End Sub

    ' With PAコマンドのみ an arc from 270° to 90° (centre (50,50), radius 20) is plotted through 0°.
    <Fact>
    Sub PaOnlyPlotsAnArcAcrossZeroDegrees()
        Dim f As New Form2
        f.Show()
        f.Combo1.SelectedIndex = 0
        f.Command1.PerformClick()
        Dim points = WriteHpgl("arc0.dxf").SkipWhile(Function(l) l <> "PU;PA1000,800;").Skip(1).
            TakeWhile(Function(l) l.StartsWith("PD;PA")).Select(Function(l) l.Substring(5).TrimEnd(";"c)).ToArray()
        Assert.Equal({"1000,800", "1000,1200"}, {points.First(), points.Last()})
        For Each p In points
            Dim xy = p.Split(","c).Select(Function(v) CDbl(v) - 1000).ToArray()
            Assert.InRange(Math.Sqrt(xy(0) ^ 2 + xy(1) ^ 2), 198, 202)
        Next
    End Sub

    <Fact>
    Sub FrmRsSetKeepsThePortSettings()
        Dim f As New frmRsSet
        f.Show()
        f.ComboBox1.SelectedIndex = 6
        f.ComboBox2.SelectedIndex = 1
        f.Command1.PerformClick()
        Dim again As New frmRsSet
        again.Show()
        Assert.Equal({"19200", "奇数"}, {again.ComboBox1.Text, again.ComboBox2.Text})
    End Sub
End Class
