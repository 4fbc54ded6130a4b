''' <summary>
''' ジッパー罫の設定(proccesFlg 1)。各コンボの一覧を contents1、選んだ位置を index1、チェックを
''' contents1 に保存し、writeElm.writeZipper がそれを読む。
''' </summary>
Public Class zipper

    'コンボ n (1～6) の既定の一覧
    Public Function putDefaultstring(ByVal n As Short) As String
        ' Any n outside 1 to 6 gives an empty list; the first value of each list is the default
        ' selection.
        Select Case n
            Case 1 : Return "5:3:10:15"
            Case 2 : Return "5:3:10:15"
            Case 3 : Return "8:5:6:10:12"
            Case 4 : Return "4:2:3:5:6"
            Case 5 : Return "4:2:3:5:6"
            Case 6 : Return "30:15:45:60"
        End Select
        Return ""
    End Function

    Private Sub zipper_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '閉じるボタンで閉じた時は取り消しと同じ
        proccesDoFlg = False
        ' Combo n maps to key combo<n> under contents1 and index1; Button1_Click rebuilds the same
        ' array order, so loading and saving line up.
        Dim cmb() As ComboBox = {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6}
        For n As Short = 1 To 6
            misLead.loadCombo(cmb(n - 1), "1", "combo" & n, putDefaultstring(n))
        Next
        ' Each check is stored as the text of a Boolean and read back with CBool, unchecked by
        ' default.
        CheckBox1.Checked = CBool(GetSetting(regName, "contents1", "check1", CStr(False)))
        CheckBox2.Checked = CBool(GetSetting(regName, "contents1", "check2", CStr(False)))
        CheckBox3.Checked = CBool(GetSetting(regName, "contents1", "check3", CStr(False)))
    End Sub

    '水平軸と垂直軸の補正はどちらか一方
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Checking one clears the other and clearing one leaves the other alone, so both may be
        ' off but at most one is on, including after loading.
        If CheckBox1.Checked Then CheckBox2.Checked = False
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then CheckBox1.Checked = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim cmb() As ComboBox = {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6}
        For n As Short = 1 To 6
            misLead.saveCombo(cmb(n - 1), "1", "combo" & n)
        Next
        ' The checks share the contents1 section with the combo lists but use their own keys,
        ' check1 to check3.
        SaveSetting(regName, "contents1", "check1", CStr(CheckBox1.Checked))
        SaveSetting(regName, "contents1", "check2", CStr(CheckBox2.Checked))
        SaveSetting(regName, "contents1", "check3", CStr(CheckBox3.Checked))
        proccesDoFlg = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        proccesDoFlg = False
        Me.Close()
    End Sub
End Class
