''' <summary>
''' JW_CAD 外部変形の設定。JWC_TEMP.TXT を置くフォルダを Path/jwName に保存する。
''' </summary>
Public Class Form3

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With nothing saved yet the box starts empty.
        TextBox1.Text = GetSetting(regName, "Path", "jwName", "")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim dlg As New FolderBrowserDialog
        ' The browser opens at the folder already typed; cancelling leaves the text as it was.
        dlg.SelectedPath = TextBox1.Text
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then TextBox1.Text = dlg.SelectedPath
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The text is stored as typed, even when empty; Button2 closes without storing it.
        SaveSetting(regName, "Path", "jwName", TextBox1.Text)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
