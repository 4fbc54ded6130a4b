<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the folder of the test drawings, a fresh drawing state, and the closing
''' of message boxes that the program opens (MsgBox waits for a click).
''' </summary>
Module Helpers
    Public ReadOnly DataDir As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    ' The drawing state as fileOpen leaves it before a read, with a 400x300 picture.
    Sub ResetDrawing()
        dxfElem = Nothing : grElm = Nothing : regrElm = Nothing : letterCont = Nothing
        ec = 0 : le = 0 : grCounter = 0 : proccesFlg = 0 : zipMode = 0 : ratio = 1
        picData.wi = 400 : picData.hi = 300
    End Sub

    ' Reads a drawing the way Form1.fileOpen does.
    Sub OpenDxf(ByVal name As String)
        ResetDrawing()
        Dim rea As New mainRead.clsMainRead
        rea.readDxf(IO.Path.Combine(DataDir, name))
        rea.zeroModi()
    End Sub

    ' Back to the defaults: every setting of the program is removed.
    Sub ClearSettings()
        Try
            DeleteSetting(regName)
        Catch ex As ArgumentException
        End Try
    End Sub

    Function TempFolder() As String
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "ixrora-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(d)
        Return d
    End Function

    ' The kind, end points, centre, radius, angles and colour of each element, for comparing
    ' two drawings.
    Function Shapes() As String()
        Return Enumerable.Range(0, ec).Select(Function(i) String.Format("{0} ({1:0.###},{2:0.###})-({3:0.###},{4:0.###}) c({5:0.###},{6:0.###}) r{7:0.###} {8:0.####}-{9:0.####} co{10}",
            dxfElem(i).fi Mod 10, dxfElem(i).sx, dxfElem(i).sy, dxfElem(i).ex, dxfElem(i).ey, dxfElem(i).cx, dxfElem(i).cy, dxfElem(i).ra, dxfElem(i).sa, dxfElem(i).ea, dxfElem(i).co)).ToArray()
    End Function

    ' Ends a file dialog by typing path into its name box and accepting it; closes any other window.
    Sub AcceptFileDialog(ByVal d As Form, ByVal path As String)
        Dim controls As New List(Of Control)
        Dim add As Action(Of Control) = Sub(c)
                                            controls.Add(c)
                                            For Each ch As Control In c.Controls : add(ch) : Next
                                        End Sub
        add(d)
        Dim nameBox = controls.Where(Function(c) c.GetType() Is GetType(ComboBox)).LastOrDefault()
        If nameBox Is Nothing Then
            d.Close()
        Else
            nameBox.Text = path
            d.AcceptButton.PerformClick()
        End If
    End Sub

    ' Runs work and ends every message box or dialog that it opens, by closing it unless another
    ' way is given; returns their titles.
    Function DialogTitles(ByVal work As Action, Optional ByVal ending As Action(Of Form) = Nothing) As List(Of String)
        If ending Is Nothing Then ending = Sub(d) d.Close()
        Dim titles As New List(Of String)
        Dim before = Application.OpenForms.Cast(Of Form).ToList()
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   If Not before.Contains(f) And f.Visible Then titles.Add(f.Text) : ending(f)
                               Next
                           End Sub
        t.Start()
        Try
            work()
        Finally
            t.Stop()
        End Try
        Return titles
    End Function
End Module
