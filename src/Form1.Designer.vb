Option Strict Off
Option Explicit On 
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームはコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton15 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton18 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton19 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton20 As System.Windows.Forms.ToolBarButton

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
	    Me.components = New System.ComponentModel.Container()
	    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
	    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
	    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
	    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
	    Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
	    Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
	    Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
	    Me.MenuItem1 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem2 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem19 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem14 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem16 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem18 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem21 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem22 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem11 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem12 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem13 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem3 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem4 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem5 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem6 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem7 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem8 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem9 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem10 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem15 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem17 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem20 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem23 = New System.Windows.Forms.MenuItem()
	    Me.MenuItem24 = New System.Windows.Forms.MenuItem()
	    Me.ToolBar1 = New System.Windows.Forms.ToolBar()
	    Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton18 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton19 = New System.Windows.Forms.ToolBarButton()
	    Me.ToolBarButton20 = New System.Windows.Forms.ToolBarButton()
	    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
	    Me.StatusBar1 = New System.Windows.Forms.StatusBar()
	    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
	    Me.SuspendLayout()
	    '
	    'PictureBox1
	    '
	    Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
	    Me.PictureBox1.Location = New System.Drawing.Point(176, 88)
	    Me.PictureBox1.Name = "PictureBox1"
	    Me.PictureBox1.Size = New System.Drawing.Size(320, 208)
	    Me.PictureBox1.TabIndex = 3
	    Me.PictureBox1.TabStop = False
	    '
	    'Timer1
	    '
	    Me.Timer1.Interval = 50
	    '
	    'HScrollBar1
	    '
	    Me.HScrollBar1.Location = New System.Drawing.Point(184, 304)
	    Me.HScrollBar1.Name = "HScrollBar1"
	    Me.HScrollBar1.Size = New System.Drawing.Size(112, 16)
	    Me.HScrollBar1.TabIndex = 5
	    '
	    'VScrollBar1
	    '
	    Me.VScrollBar1.Location = New System.Drawing.Point(512, 80)
	    Me.VScrollBar1.Name = "VScrollBar1"
	    Me.VScrollBar1.Size = New System.Drawing.Size(16, 224)
	    Me.VScrollBar1.TabIndex = 6
	    '
	    'MainMenu1
	    '
	    Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem16, Me.MenuItem4, Me.MenuItem8, Me.MenuItem11})
	    '
	    'MenuItem1
	    '
	    Me.MenuItem1.Index = 0
	    Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3, Me.MenuItem19, Me.MenuItem23, Me.MenuItem14})
	    Me.MenuItem1.Text = "ファイル(&F)"
	    '
	    'MenuItem2
	    '
	    Me.MenuItem2.Index = 0
	    Me.MenuItem2.Text = "開く(&O)"
	    '
	    'MenuItem19
	    '
	    Me.MenuItem19.Index = 2
	    Me.MenuItem19.Text = "HPGL出力(&H)"
	    '
	    'MenuItem14
	    '
	    Me.MenuItem14.Index = 4
	    Me.MenuItem14.Text = "終了(&Q)"
	    '
	    'MenuItem16
	    '
	    Me.MenuItem16.Index = 1
	    Me.MenuItem16.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem18, Me.MenuItem21, Me.MenuItem22, Me.MenuItem24})
	    Me.MenuItem16.Text = "編集(&E)"
	    '
	    'MenuItem18
	    '
	    Me.MenuItem18.Index = 0
	    Me.MenuItem18.Text = "HPGL設定(&H)"
	    '
	    'MenuItem21
	    '
	    Me.MenuItem21.Index = 1
	    Me.MenuItem21.Text = "シリアルポート設定(&S)"
	    '
	    'MenuItem22
	    '
	    Me.MenuItem22.Index = 2
	    Me.MenuItem22.Text = "外部変形設定(&O)"
	    '
	    'MenuItem3
	    '
	    Me.MenuItem3.Index = 1
	    Me.MenuItem3.Text = "DXF保存(&S)"
	    '
	    'MenuItem23
	    '
	    Me.MenuItem23.Index = 3
	    Me.MenuItem23.Text = "JW_CADへ送る(&J)"
	    '
	    'MenuItem24
	    '
	    Me.MenuItem24.Index = 3
	    Me.MenuItem24.Text = "表示設定(&D)"
	    '
	    'MenuItem4
	    '
	    Me.MenuItem4.Index = 2
	    Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem17, Me.MenuItem15, Me.MenuItem20})
	    Me.MenuItem4.Text = "加工(&K)"
	    '
	    'MenuItem5
	    '
	    Me.MenuItem5.Index = 0
	    Me.MenuItem5.Text = "ブリッジ加工(&B)"
	    '
	    'MenuItem6
	    '
	    Me.MenuItem6.Index = 1
	    Me.MenuItem6.Text = "リード罫(&L)"
	    '
	    'MenuItem7
	    '
	    Me.MenuItem7.Index = 2
	    Me.MenuItem7.Text = "ジッパー加工(&Z)"
	    '
	    'MenuItem17
	    '
	    Me.MenuItem17.Index = 3
	    Me.MenuItem17.Text = "トンボ罫(&T)"
	    '
	    'MenuItem15
	    '
	    Me.MenuItem15.Index = 4
	    Me.MenuItem15.Text = "元に戻す(&U)"
	    '
	    'MenuItem20
	    '
	    Me.MenuItem20.Index = 5
	    Me.MenuItem20.Text = "作業取消(&C)"
	    '
	    'MenuItem8
	    '
	    Me.MenuItem8.Index = 3
	    Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem9, Me.MenuItem10})
	    Me.MenuItem8.Text = "表示(&V)"
	    '
	    'MenuItem9
	    '
	    Me.MenuItem9.Index = 0
	    Me.MenuItem9.Text = "拡大(&Z)"
	    '
	    'MenuItem10
	    '
	    Me.MenuItem10.Index = 1
	    Me.MenuItem10.Text = "全体表示(&A)"
	    '
	    'MenuItem11
	    '
	    Me.MenuItem11.Index = 4
	    Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12, Me.MenuItem13})
	    Me.MenuItem11.Text = "ヘルプ(&H)"
	    '
	    'MenuItem12
	    '
	    Me.MenuItem12.Index = 0
	    Me.MenuItem12.Text = "目次(&C)"
	    '
	    'MenuItem13
	    '
	    Me.MenuItem13.Index = 1
	    Me.MenuItem13.Text = "バージョン(&V)"
	    '
	    'ToolBar1
	    '
	    Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton9, Me.ToolBarButton10, Me.ToolBarButton15, Me.ToolBarButton18, Me.ToolBarButton19, Me.ToolBarButton20})
	    Me.ToolBar1.DropDownArrows = True
	    Me.ToolBar1.ImageList = Me.ImageList1
	    Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
	    Me.ToolBar1.Name = "ToolBar1"
	    Me.ToolBar1.ShowToolTips = True
	    Me.ToolBar1.Size = New System.Drawing.Size(560, 28)
	    Me.ToolBar1.TabIndex = 9
	    '
	    'ToolBarButton1
	    '
	    Me.ToolBarButton1.ImageIndex = 0
	    Me.ToolBarButton1.Name = "ToolBarButton1"
	    Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
	    '
	    'ToolBarButton2
	    '
	    Me.ToolBarButton2.ImageIndex = 0
	    Me.ToolBarButton2.Name = "ToolBarButton2"
	    Me.ToolBarButton2.ToolTipText = "開く"
	    '
	    'ToolBarButton4
	    '
	    Me.ToolBarButton4.ImageIndex = 2
	    Me.ToolBarButton4.Name = "ToolBarButton4"
	    Me.ToolBarButton4.ToolTipText = "HPGL出力"
	    '
	    'ToolBarButton5
	    '
	    Me.ToolBarButton5.Name = "ToolBarButton5"
	    Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
	    '
	    'ToolBarButton7
	    '
	    Me.ToolBarButton7.ImageIndex = 4
	    Me.ToolBarButton7.Name = "ToolBarButton7"
	    Me.ToolBarButton7.ToolTipText = "HPGL設定"
	    '
	    'ToolBarButton8
	    '
	    Me.ToolBarButton8.ImageIndex = 5
	    Me.ToolBarButton8.Name = "ToolBarButton8"
	    Me.ToolBarButton8.ToolTipText = "シリアルポート設定"
	    '
	    'ToolBarButton9
	    '
	    Me.ToolBarButton9.Name = "ToolBarButton9"
	    Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
	    '
	    'ToolBarButton10
	    '
	    Me.ToolBarButton10.ImageIndex = 6
	    Me.ToolBarButton10.Name = "ToolBarButton10"
	    Me.ToolBarButton10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
	    '
	    'ToolBarButton15
	    '
	    Me.ToolBarButton15.Name = "ToolBarButton15"
	    Me.ToolBarButton15.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
	    '
	    'ToolBarButton18
	    '
	    Me.ToolBarButton18.Name = "ToolBarButton18"
	    Me.ToolBarButton18.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
	    '
	    'ToolBarButton19
	    '
	    Me.ToolBarButton19.ImageIndex = 13
	    Me.ToolBarButton19.Name = "ToolBarButton19"
	    Me.ToolBarButton19.ToolTipText = "目次"
	    '
	    'ToolBarButton20
	    '
	    Me.ToolBarButton20.ImageIndex = 14
	    Me.ToolBarButton20.Name = "ToolBarButton20"
	    Me.ToolBarButton20.ToolTipText = "バージョン"
	    '
	    'ImageList1
	    '
	    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
	    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
	    Me.ImageList1.Images.SetKeyName(0, "")
	    Me.ImageList1.Images.SetKeyName(1, "")
	    Me.ImageList1.Images.SetKeyName(2, "")
	    Me.ImageList1.Images.SetKeyName(3, "")
	    Me.ImageList1.Images.SetKeyName(4, "")
	    Me.ImageList1.Images.SetKeyName(5, "")
	    Me.ImageList1.Images.SetKeyName(6, "")
	    Me.ImageList1.Images.SetKeyName(7, "")
	    Me.ImageList1.Images.SetKeyName(8, "")
	    Me.ImageList1.Images.SetKeyName(9, "")
	    Me.ImageList1.Images.SetKeyName(10, "")
	    Me.ImageList1.Images.SetKeyName(11, "")
	    Me.ImageList1.Images.SetKeyName(12, "")
	    Me.ImageList1.Images.SetKeyName(13, "")
	    Me.ImageList1.Images.SetKeyName(14, "")
	    Me.ImageList1.Images.SetKeyName(15, "OOFL.ICO")
	    '
	    'StatusBar1
	    '
	    Me.StatusBar1.Location = New System.Drawing.Point(0, 334)
	    Me.StatusBar1.Name = "StatusBar1"
	    Me.StatusBar1.Size = New System.Drawing.Size(560, 16)
	    Me.StatusBar1.TabIndex = 10
	    Me.StatusBar1.Text = "StatusBar1"
	    '
	    'Form1
	    '
	    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
	    Me.ClientSize = New System.Drawing.Size(560, 350)
	    Me.Controls.Add(Me.StatusBar1)
	    Me.Controls.Add(Me.ToolBar1)
	    Me.Controls.Add(Me.VScrollBar1)
	    Me.Controls.Add(Me.HScrollBar1)
	    Me.Controls.Add(Me.PictureBox1)
	    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
	    Me.Menu = Me.MainMenu1
	    Me.Name = "Form1"
	    Me.Text = "HPGLライタ"
	    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
	    Me.ResumeLayout(False)
	    Me.PerformLayout()

    End Sub
End Class
