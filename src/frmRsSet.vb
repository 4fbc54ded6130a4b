''' <summary>
''' A dialog for choosing serial line settings (baud rate, parity, data length and stop bits). On
''' load it reads each setting from the "comset" section under regName, fills a combo box with its
''' choices and selects the stored value. Each selection change copies the combo's SelectedIndex
''' into a matching field, and the button writes those four fields back and closes the form. The
''' settings are stored as list positions, not as the displayed values, so the order in which Load
''' adds items defines what each saved number means. A shared default instance gives VB6-style
''' access to the form.
''' </summary>
Friend Class frmRsSet
    Inherits System.Windows.Forms.Form
    Private hComm As Integer   'シリアルポートのハード公開
    Private stDCB As DCB       'シリアルポートの各種設定のための構造体
    Private timeOut As COMMTIMEOUTS
    Private stBps As Short       'ボーレートを指定する
    Private stParity As Short    'パリティを設定する
    Private stData As Short      'データ長
    Private stBit As Short       'ストップビット
    Private stPort As Short      'シリアルポート

#Region "Windows フォーム デザイナで生成されたコード "
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            ' If DefInstance is constructing this form, the new object becomes the default
            ' instance. Otherwise, only the first instance of the startup form claims that role.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any failure while inspecting the entry point is swallowed, and the default
                ' instance stays unset.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'Visual Basic 6.0/Visual Basic .NET の互換性を維持するために必要です
    Private Shared m_vb6FormDefInstance As frmRsSet
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmRsSet
        Get
            ' A missing or disposed default form is replaced by a new one. The flag makes the
            ' constructor adopt it.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmRsSet
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmRsSet)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Setting SelectedIndex in Load also fires this handler, so the field is rewritten with
        ' the value just read.
        stBps = ComboBox1.SelectedIndex
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        stParity = ComboBox2.SelectedIndex
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        stData = ComboBox3.SelectedIndex
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        stBit = ComboBox4.SelectedIndex
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        ' Each value is saved as the index text. For example, stBps 6 is stored as "6", which
        ' means 19200 in the list order below.
        SaveSetting(regName, "comset", "bit", CStr(stBit))
        SaveSetting(regName, "comset", "bps", CStr(stBps))
        SaveSetting(regName, "comset", "parity", CStr(stParity))
        SaveSetting(regName, "comset", "data", CStr(stData))
        Me.Close()

    End Sub

    ''' <summary>
    ''' Items are added here with no clearing, which is safe only because Load fires once per
    ''' instance.
    ''' </summary>
    Private Sub frmRsSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim folderIndex As String

        ' GetSetting returns a string, and comparing it with 1 converts it to a number.
        If GetSetting(regName, "choiceMethod", "forf", CStr(0)) = 1 Then
            folderIndex = GetSetting(regName, "folder", "index", "")
        Else
            Me.Text = "設定" & folderIndex                                                          '№2680
        End If
        ' The default of 5 selects the sixth item, 9600. A stored index outside 0–7 makes the
        ' SelectedIndex assignment throw.
        stBps = GetSetting(regName, "comset", "bps", CStr(5))
        With ComboBox1
            .Items.Add("110")
            .Items.Add("300")
            .Items.Add("1200")
            .Items.Add("2400")
            .Items.Add("4800")
            .Items.Add("9600")
            .Items.Add("19200")
            .Items.Add("38400")
            .SelectedIndex = stBps
        End With

        'パリティビット位置を決める
        stParity = GetSetting(regName, "comset", "parity", CStr(2))
        With ComboBox2
            .Items.Add("偶数")
            .Items.Add("奇数")
            .Items.Add("なし")
            .SelectedIndex = stParity
        End With

        'データ長を設定ファイルから読み込む
        stData = GetSetting(regName, "comset", "data", CStr(3))
        With ComboBox3
            .Items.Add("5")
            .Items.Add("6")
            .Items.Add("7")
            .Items.Add("8")
            .SelectedIndex = stData
        End With

        'ストップビット数を設定ファイルから読み込む
        stBit = GetSetting(regName, "comset", "bit", CStr(0))
        With ComboBox4
            .Items.Add("1")
            .Items.Add("1.5")
            .Items.Add("2")
            .SelectedIndex = stBit
        End With
    End Sub
End Class
