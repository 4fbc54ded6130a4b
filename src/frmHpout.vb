''' <summary>
''' Dialog that saves the plotter margins and the chosen output port to application settings, then
''' writes HPGL either to a file the user picks or, for a COM port, by passing hpglOut an empty
''' name. The Load handler fills the port list and restores the saved values. The click handler
''' saves them, hides the form, and reads the port back before choosing a branch. DefInstance builds
''' the form lazily.
''' </summary>
Friend Class frmHpout
	Inherits System.Windows.Forms.Form

	Private Shared m_vb6FormDefInstance As frmHpout
	Private Shared m_InitializingDefInstance As Boolean

	Public Shared Property DefInstance() As frmHpout
		Get
			' A disposed form cannot be shown again, so a fresh instance replaces it.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmHpout()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmHpout)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
		Dim fileName, hpinitName As String
		Dim testPort As Short
		Dim clsHP As mdlHPGL.clsHpgl
        Dim clsDlg As SaveFileDialog
        Dim clsFile As fileOperate.clsFileOperate
		
        SaveSetting(regName, "set", "marginx", Text6.Text)
        SaveSetting(regName, "set", "marginy", Text5.Text)
		SaveSetting(regName, "comset", "port", CStr(Combo1.SelectedIndex))
		
		Me.Hide()
		
		' Index 0 is the file entry and indexes 1 to 16 are COM ports, as set up in the Load
		' handler.
		testPort = CShort(GetSetting(regName, "comset", "port", CStr(0)))
		
		clsHP = New mdlHPGL.clsHpgl
		clsDlg = New SaveFileDialog
		
		If testPort = 0 Then
			'ファイル出力
			On Error GoTo hpglOut_Err
			
			hpinitName = GetSetting(regName, "Path", "hpinitName", "")
			
			clsDlg.Filter = "HPGLファイル (*.hp;*.hpg;*.plt)|*.hp;*.hpg;*.plt|すべてのファイル (*.*)|*.*"
			clsDlg.InitialDirectory = hpinitName
			clsDlg.FileName = "無題.plt"
			' On cancel, fileName stays Nothing, and VB's = "" treats Nothing as equal to an empty
			' string, so the check below also catches a cancelled dialog.
			If clsDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then fileName = clsDlg.FileName
			
			If fileName = "" Then
                MsgBox("ファイル名を指定してください。", MsgBoxStyle.OkOnly, "ファイル名がありません。")
				' Err.Number is still 0 here, so no error box appears and the form just closes.
				GoTo hpglOut_Err
			End If
			
            clsFile = New fileOperate.clsFileOperate
			' The fileCut result for the chosen file becomes the dialog's starting folder next
			' time.
			SaveSetting(regName, "Path", "hpinitName", clsFile.fileCut(fileName, False, False))
			
			clsHP.hpglOut(fileName)
			
		Else
			clsHP.hpglOut("")
			
		End If
		
hpglOut_Err: 
		If Err.Number <> 0 Then MsgBox("HPGLを書き出せませんでした" & vbCrLf & Err.Description, MsgBoxStyle.Critical, "出力エラー")
		Me.Close()
	End Sub
	
	Private Sub frmHpout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim testPort As Short
		
		
        ' Both margins default to "50" when no setting exists.
        Me.Text5.Text = GetSetting(regName, "set", "marginy", "50")
        Me.Text6.Text = GetSetting(regName, "set", "marginx", "50")
		
		testPort = CShort(GetSetting(regName, "comset", "port", CStr(0)))
		
		
		With Combo1
			.Items.Add(("ファイル"))
			.Items.Add(("COM 1"))
			.Items.Add(("COM 2"))
			.Items.Add(("COM 3"))
			.Items.Add(("COM 4"))
			.Items.Add(("COM 5"))
			.Items.Add(("COM 6"))
			.Items.Add(("COM 7"))
			.Items.Add(("COM 8"))
			.Items.Add(("COM 9"))
			.Items.Add(("COM10"))
			.Items.Add(("COM11"))
			.Items.Add(("COM12"))
			.Items.Add(("COM13"))
			.Items.Add(("COM14"))
			.Items.Add(("COM15"))
			.Items.Add(("COM16"))
			' The saved index lines up with the item order above, so 0 restores file output.
			.SelectedIndex = testPort
		End With
		
	End Sub

	Private Sub Combo1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.TextChanged

	End Sub
	
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		
	End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Text5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text5.TextChanged

    End Sub
End Class
