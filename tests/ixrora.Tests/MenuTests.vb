''' <summary>
''' The jobs that the main menu reaches: save as DXF, undo, cancel, fit, display settings.
''' </summary>
Public Class MenuTests
    Private Shared ReadOnly main As Form1 = ShownForm1()

    Private Shared Function ShownForm1() As Form1
        bootInfo = ""
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    <Fact>
    Sub SaveWithNoDrawingShowsAMessage()
        ResetDrawing()
        Dim titles = DialogTitles(Sub() main.MenuItem3.PerformClick())
        Assert.Equal({"出力不可"}, titles)
    End Sub
End Class
