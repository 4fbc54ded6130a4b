''' <summary>
''' ブリッジ・リード罫(proccesFlg 2, 3)とトンボ(proccesFlg 4)の設定。各コンボの一覧を contents2、
''' 選んだ位置を index2 に保存し、writeElm がそれを読む。
''' </summary>
Public Class misLead

    'コンボ n (1～7) の既定の一覧
    Public Function MLputDefaultstring(ByVal n As Short) As String
        ' Any n outside 1 to 7 gives an empty list; the first value of each list is what index 0
        ' selects when nothing has been saved.
        Select Case n
            Case 1 : Return "1:2:3:4:5"
            Case 2 : Return "1:2:3:4:5:6"
            Case 3 : Return "1:2:3:4:5"
            Case 4 : Return "10:5:15:20:30"
            Case 5 : Return "1:2:3:4:5:6:7"
            Case 6 : Return "5:10:15:20"
            Case 7 : Return "10:15:20:30"
        End Select
        Return ""
    End Function

    Private Sub misLead_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '閉じるボタンで閉じた時は取り消しと同じ
        proccesDoFlg = False
        ' Mode 4 shows GroupBox2 and any other mode GroupBox1, matching the combos Button1_Click
        ' saves in each mode.
        GroupBox1.Visible = (proccesFlg <> 4)
        GroupBox2.Visible = (proccesFlg = 4)
        ' Combos 2 to 7 are all filled, whichever group is visible.
        loadCombo(ComboBox2, "2", "combo2_bq", MLputDefaultstring(2))
        loadCombo(ComboBox3, "2", "combo3_bl", MLputDefaultstring(3))
        loadCombo(ComboBox4, "2", "combo4_bh", MLputDefaultstring(4))
        loadCombo(ComboBox5, "2", "combo5", MLputDefaultstring(5))
        loadCombo(ComboBox6, "2", "combo6", MLputDefaultstring(6))
        loadCombo(ComboBox7, "2", "combo7", MLputDefaultstring(7))
    End Sub

    ' 一覧を contents<no>、選んだ位置を index<no> の同じキーから読む(zipper も使う)
    Friend Shared Sub loadCombo(ByVal cmb As ComboBox, ByVal no As String, ByVal key As String, ByVal defaultList As String)
        cmb.Items.AddRange(Split(GetSetting(regName, "contents" & no, key, defaultList), ":"))
        ' The position comes from the same key under index<no>, default 0, so with nothing saved
        ' the first item is selected.
        cmb.SelectedIndex = CInt(GetSetting(regName, "index" & no, key, CStr(0)))
    End Sub

    ' 入力された値が一覧に無ければ一覧に加えて選び、一覧と位置を保存する(zipper も使う)
    Friend Shared Sub saveCombo(ByVal cmb As ComboBox, ByVal no As String, ByVal key As String)
        ' A typed value missing from the list is appended before its position is looked up;
        ' FindStringExact ignores case, so text matching an item in another case adds nothing.
        If cmb.FindStringExact(cmb.Text) < 0 Then cmb.Items.Add(cmb.Text)
        Dim i As Short = cmb.FindStringExact(cmb.Text)
        Dim items(cmb.Items.Count - 1) As String
        cmb.Items.CopyTo(items, 0)
        ' The list is stored joined with colons, the form loadCombo splits, alongside the selected
        ' position.
        SaveSetting(regName, "contents" & no, key, Join(items, ":"))
        SaveSetting(regName, "index" & no, key, CStr(i))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If proccesFlg = 4 Then
            saveCombo(ComboBox5, "2", "combo5")
            saveCombo(ComboBox6, "2", "combo6")
            saveCombo(ComboBox7, "2", "combo7")
        Else
            saveCombo(ComboBox2, "2", "combo2_bq")
            saveCombo(ComboBox3, "2", "combo3_bl")
            saveCombo(ComboBox4, "2", "combo4_bh")
        End If
        proccesDoFlg = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        proccesDoFlg = False
        Me.Close()
    End Sub
End Class
