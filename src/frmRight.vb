''' <summary>
''' バージョン情報
''' </summary>
Public Class frmRight

    Private Sub frmRight_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The version text comes from the running assembly's metadata.
        Label2.Text = "バージョン " & My.Application.Info.Version.ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
