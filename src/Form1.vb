' Main window of a drawing editor: it loads a DXF file or a JWC_TEMP.TXT exchange file, draws the
' elements into PictureBox1, and lets the user mark elements for bridge, lead, zipper and marker
' processing before saving, opening frmHpout or writing the exchange file back. Drawing data lives
' in shared arrays and counters (dxfElem, regrElm, ec, le, grCounter, proccesFlg, zipMode, ratio)
' that helper classes fill and this form reads and flags. After most changes the form calls
' zeroModi, then calcRaito, then writeGraph, so the picture follows the data. A mouse press either
' starts a rectangle zoom, when arrowRect is armed, or hit-tests an element and hands it to
' lineOperate. shiftPos holds the zoomed canvas offset, and its absolute values are both the
' scroll bar positions and the pixel shifts given to writeGraph.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' This is the ANSI entry point. It is called with HH_DISPLAY_TOPIC and no extra data.
    ''' </summary>
    Private Declare Function HTMLHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" ( _
        ByVal hwnd As Integer, _
        ByVal lpHelpFile As String, _
        ByVal wCommand As Integer, _
        ByVal dwData As Integer) As Integer

    ''' <summary>
    ''' HtmlHelp command 0 opens the given .chm at its default topic, so dwData is passed as 0.
    ''' </summary>
    Const HH_DISPLAY_TOPIC As Short = &H0


    ''' <summary>
    ''' Size in pixels of the whole zoomed canvas; 0 x 0 means no zoom yet, so MouseUp first copies
    ''' the picture box size into it, and graphicFit sets it back to 0.
    ''' </summary>
    Private curBorSize As picSize
    ''' <summary>
    ''' Top (tp) and left (le) offsets of the zoomed canvas against the picture box, clamped to zero
    ''' or below; their absolute values match the scroll bar values.
    ''' </summary>
    Private shiftPos As shifPosElm
    ''' <summary>
    ''' Armed by MenuItem9 or toolbar button 16; the next MouseDown starts a zoom drag instead of
    ''' selecting, and disarms it.
    ''' </summary>
    Public arrowRect As Boolean = False
    ''' <summary>
    ''' True only between the MouseDown and MouseUp of a zoom drag; it gates MouseMove, MouseUp and
    ''' the preview timer.
    ''' </summary>
    Public startDrug As Boolean = False
    ''' <summary>
    ''' Picture box client coordinates of where the zoom drag began; drugEnd below tracks the latest
    ''' mouse position.
    ''' </summary>
    Private drugSt As rectPoint
    Private drugEnd As rectPoint

    ''' <summary>
    ''' Only jwOpen uses this shared reader; the other methods create a fresh clsMainRead each time.
    ''' </summary>
    Private objMainRead As New mainRead.clsMainRead

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public Structure getzipContents
        Dim fl As Short
        Dim fx As Short
        Dim fy As Short
        Dim gx As Short
        Dim gy As Short
        Dim sx As Short
        Dim sy As Short
        Dim tx As Short
        Dim ty As Short
        Dim ss As Boolean
        Dim es As Boolean
        Dim ep As Short
        Dim vc As Short
    End Structure

    Public Structure Person
        Public Name As String '名前 
        Public Age As Integer

        '新しい名前と年齢を既存の値に返す関数を定義する 

        Public Sub setPerson(ByVal n As String, ByVal a As Integer)
            '与えられた値を評価する
            Name = n
            Age = a
        End Sub
    End Structure


    ''' <summary>
    ''' Rebuilds the whole image on a new bitmap the size of the box, one element at a time for the
    ''' first ec entries. The last decimal digit of dxfElem.fi picks the shape: 0 point, 1 line, 2
    ''' arc, 3 circle; other digits draw nothing. Before each shape the matching clsGraphic write
    ''' method is called with the index, and indicPen(ic) then supplies colour, width and dash
    ''' style. shiftX and shiftY are subtracted from the screen coordinates in regrElm, so passing
    ''' the scroll position scrolls the view.
    ''' </summary>
    Private Sub writeGraph(ByVal shiftX As Single, _
                           ByVal shiftY As Single)
        ' With this in place, a failing call on one element moves on to the next statement, so one
        ' bad element does not stop the redraw.
        On Error Resume Next
        Dim ic As Integer
        Dim objCrea As New Graphic.clsGraphic
        Me.PictureBox1.Image = New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(Me.PictureBox1.Image)

        ' Every redraw resets letterCont and le, so callers needing le (fileOpen, jwOpen) size
        ' their arrays before calling writeGraph.
        letterCont = Nothing
        le = Nothing
        For ic = 0 To ec - 1
            ' Example: fi = 12 gives 12 - Int(1.2) * 10 = 2, so the element is drawn as an arc.
            Select Case dxfElem(ic).fi - Int(dxfElem(ic).fi / 10) * 10
                Case 0
                    objCrea.writePoint(ic)
                    Dim objPen As New System.Drawing.Pen(objCrea.indicPen(ic).co, 2)
                    ' A point is a 2 x 2 ellipse whose box starts 1 pixel up and left, which
                    ' centres it on rx, ry.
                    g.DrawEllipse(objPen, regrElm(ic).rx - 1 - shiftX, regrElm(ic).ry - 1 - shiftY, 2, 2)
                    objPen.Dispose()

                Case 1
                    Dim objPen As System.Drawing.Pen
                    objCrea.writeLine(ic)
                    ' sc = 1 marks a picked element; se picks which end gets the 8-pixel black dot
                    ' (False start, True end), centred by the - 4.
                    If dxfElem(ic).sc = 1 Then
                        If dxfElem(ic).se = False Then
                            g.FillEllipse(Brushes.Black, regrElm(ic).sx - shiftX - 4, regrElm(ic).sy - shiftY - 4, 8, 8)
                        Else
                            g.FillEllipse(Brushes.Black, regrElm(ic).ex - shiftX - 4, regrElm(ic).ey - shiftY - 4, 8, 8)
                        End If
                    End If
                    objPen = New System.Drawing.Pen(objCrea.indicPen(ic).co, objCrea.indicPen(ic).wi)
                    ' "Nothing" and any unlisted value leave the pen solid; "DashDot" is drawn as
                    ' DashDotDot.
                    If objCrea.indicPen(ic).va = "Nothing" Then

                    Else
                        If objCrea.indicPen(ic).va = "DashDot" Then
                            objPen.DashStyle = Drawing2D.DashStyle.DashDotDot
                        ElseIf objCrea.indicPen(ic).va = "Dot" Then
                            objPen.DashStyle = Drawing2D.DashStyle.Dot
                        End If
                    End If

                    ' Elements with a negative gr stay in the arrays but are not drawn;
                    ' returnBefore shows one again by setting its gr back to 0.
                    If dxfElem(ic).gr >= 0 Then
                        g.DrawLine(objPen, regrElm(ic).sx - shiftX, regrElm(ic).sy - shiftY, regrElm(ic).ex - shiftX, regrElm(ic).ey - shiftY)
                    End If
                    objPen.Dispose()

                Case 2
                    Dim objPen As System.Drawing.Pen
                    objCrea.writeARC(ic)
                    If dxfElem(ic).sc = 1 Then
                        If dxfElem(ic).se = False Then
                            g.FillEllipse(Brushes.Black, regrElm(ic).sx - shiftX - 4, regrElm(ic).sy - shiftY - 4, 8, 8)
                        Else
                            g.FillEllipse(Brushes.Black, regrElm(ic).ex - shiftX - 4, regrElm(ic).ey - shiftY - 4, 8, 8)
                        End If
                    End If
                    objPen = New System.Drawing.Pen(objCrea.indicPen(ic).co, objCrea.indicPen(ic).wi)
                    If objCrea.indicPen(ic).va = "Nothing" Then

                    Else
                        If objCrea.indicPen(ic).va = "DashDot" Then
                            objPen.DashStyle = Drawing2D.DashStyle.DashDotDot
                        ElseIf objCrea.indicPen(ic).va = "Dot" Then
                            objPen.DashStyle = Drawing2D.DashStyle.Dot
                        End If
                    End If

                    If dxfElem(ic).gr >= 0 Then
                        ' The arc is taken from the bounding rectangle rx, ry, rw, rh, with sa as
                        ' the start angle and sw as the sweep, both in degrees as GDI+ expects.
                        g.DrawArc(objPen, regrElm(ic).rx - shiftX, regrElm(ic).ry - shiftY, regrElm(ic).rw, regrElm(ic).rh, regrElm(ic).sa, regrElm(ic).sw)
                    End If
                    objPen.Dispose()

                Case 3
                    Dim objPen As System.Drawing.Pen
                    ' Circles have no endpoint dot, since sc is not checked here.
                    objCrea.writeCircle(ic)
                    objPen = New System.Drawing.Pen(objCrea.indicPen(ic).co, objCrea.indicPen(ic).wi)
                    If objCrea.indicPen(ic).va = "Nothing" Then

                    Else
                        If objCrea.indicPen(ic).va = "DashDot" Then
                            objPen.DashStyle = Drawing2D.DashStyle.DashDotDot
                        ElseIf objCrea.indicPen(ic).va = "Dot" Then
                            objPen.DashStyle = Drawing2D.DashStyle.Dot
                        End If
                    End If

                    If dxfElem(ic).gr >= 0 Then
                        g.DrawEllipse(objPen, regrElm(ic).rx - shiftX, regrElm(ic).ry - shiftY, regrElm(ic).rw, regrElm(ic).rh)
                    End If
                    objPen.Dispose()
            End Select
        Next
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Calls the delegate with c and appends a backslash; callers pass 7 to get a default folder
    ''' when no path is saved.
    ''' </summary>
    Private Function FolderName(ByVal c As Integer, ByVal IndexMethod As testDelegate.FolderDelegate) As String
        FolderName = IndexMethod.Invoke(c) & "\"
    End Function

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub


    ''' <summary>
    ''' Right button sets whitchButton, which lineOperate treats as "unmark". In zoom mode the press
    ''' records the drag start and starts Timer1 for the preview. Otherwise the click is turned into
    ''' canvas coordinates by adding the scroll values and cursorShihtX/Y before elmSearch.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim whitchButton As Boolean = False
        If e.Button = MouseButtons.Right Then whitchButton = True
        Dim objCrea As New Graphic.clsGraphic
        If arrowRect = True Then
            Timer1.Enabled = True
            startDrug = True
            arrowRect = False
            drugSt.x = e.X
            drugSt.y = e.Y
        Else
            Dim existNo As Short

            existNo = objCrea.elmSearch(HScrollBar1.Value + e.X + cursorShihtX, VScrollBar1.Value + e.Y + cursorShihtY)
            ' A negative search result (nothing hit) or proccesFlg 0 (no operation chosen) ignores
            ' the click, and also skips the clear below.
            If existNo < 0 Or proccesFlg = 0 Then
                Return
            End If

            lineOperate(existNo, whitchButton)
        End If

        ' Wipes what is on screen; the Image bitmap is painted again on the next repaint.
        Using g As Graphics = PictureBox1.CreateGraphics
            g.Clear(PictureBox1.BackColor)
        End Using

        If ratio = 1 Then
            shiftPos.tp = 0
            shiftPos.le = 0
        End If

    End Sub


    ''' <summary>
    ''' Moves the clicked element through its selection states, then runs the step of the current
    ''' operation (proccesFlg 1 zipper, 2 bridge, 3 lead). Paths that return early skip the shared
    ''' recompute and redraw at the end.
    ''' </summary>
    Private Sub lineOperate(ByVal existNo As Int16, ByVal whitchButton As Boolean)
        Dim objWrite As New writeElm.clsWriteElm
        Dim Clm As New mainRead.clsMainRead

        ' The zipper mode only takes elements whose fi is exactly 1; anything else shows a message
        ' and is redrawn unchanged.
        If proccesFlg = 1 And Not dxfElem(existNo).fi = 1 Then
            MsgBox("ジッパーに変換できるのは線分要素のみです", ,"要素が違います")
            Clm.zeroModi()
            Clm.calcRaito()
            writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))
            Return
        End If

        ' 2008/06/29 要素番号ががブリッジ加工された時の処理を追加
        ' 要素番号がどこにも加工されていない時
        If dxfElem(existNo).sc = 0 And whitchButton = False Then
            dxfElem(existNo).sc = 1
            dxfElem(existNo).se = False
            ' 最近取得した要素番号がブリッジ加工要素だった時
        ElseIf dxfElem(existNo).sc = 1 And dxfElem(existNo).se = False And whitchButton = False Then
            dxfElem(existNo).se = True
            ' 要素番号が終点加工点にあった時
        ElseIf dxfElem(existNo).sc = 1 And dxfElem(existNo).se = True And whitchButton = False Then
            dxfElem(existNo).se = False
            ' 要素番号がリード罫に指定されていた時
        ElseIf dxfElem(existNo).sc > 0 And whitchButton = True Then
            dxfElem(existNo).sc = 0
            dxfElem(existNo).se = False
        End If

        ' 直前にサークルへの加工が解除されていれば、ジッパーモードを一つ戻す
        If whitchButton = True And zipMode > 0 Then zipMode = zipMode - 1

        ' A zipper needs three left clicks: the base element (zipMode 0 to 1), the first end line
        ' (1 to 2) and the second end line, which opens the zipper dialog. Clicking an element
        ' already chosen in this round returns without change.
        If proccesFlg = 1 And whitchButton = False Then
            Dim objZip As zipper
            '// ジッパー罫モード指定なっている時
            If zipMode = 0 Then
                zipElm.baseElm = existNo
                StatusBar1.Text = "両端要素１を選択してください"
                zipMode = 1
            ElseIf zipMode = 1 Then
                If existNo = zipElm.baseElm Then Return
                zipElm.fstLine = existNo
                StatusBar1.Text = "両端要素２を選択してください"
                dxfElem(existNo).sc = 2
                dxfElem(existNo).se = False
                zipMode = 2
            ElseIf zipMode = 2 Then
                If existNo = zipElm.baseElm Or existNo = zipElm.fstLine Then Return
                zipElm.sedLine = existNo
                dxfElem(existNo).sc = 2
                dxfElem(existNo).se = False
                ' Redraw before the modal dialog so the chosen elements show behind it.
                writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))
                objZip = New zipper
                Me.Refresh()
                objZip.ShowDialog(Me)
                StatusBar1.Text = "作業を継続してください"
                ' proccesDoFlg False once the dialog closes means cancel: all marks are cleared
                ' through initialStage and zipMode goes back to 0.
                If proccesDoFlg = False Then
                    StatusBar1.Text = "作業を選択ください"
                    initialStage()
                    Return
                End If

                objWrite.zipSearch()
                zipMode = 0
            End If
            ' ブリッジ加工指定なっている時
        ElseIf proccesFlg = 2 And whitchButton = False Then
            Dim objMisLead As New misLead

            Me.Refresh()
            dxfElem(existNo).sc = 2
            dxfElem(existNo).se = False
            writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))
            objMisLead.ShowDialog(Me)

            If proccesDoFlg = False Then
                initialStage()
                StatusBar1.Text = "作業を継続してください"
                Return
            End If

            objWrite.writeCutter("mis", existNo)

            StatusBar1.Text = "作業を継続してください"
            ' リード罫加工処理を追加
        ElseIf proccesFlg = 3 And whitchButton = False Then
            Dim objMisLead As New misLead
            Me.Refresh()
            dxfElem(existNo).sc = 2
            dxfElem(existNo).se = False
            writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))
            objMisLead.ShowDialog(Me)
            If proccesDoFlg = False Then
                initialStage()
                StatusBar1.Text = "作業を選択してください"
                Return
            End If

            objWrite.writeCutter("lead", existNo)

            StatusBar1.Text = "作業を選択してください"
        End If

        ' Recompute and redraw so elements added or changed by the operation appear.
        Clm.zeroModi()
        Clm.calcRaito()
        writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))

    End Sub



    ''' <summary>
    ''' Clears every element's marks, recomputes, redraws and restarts the zipper sequence;
    ''' proccesFlg is left as it was, so callers set the new mode afterwards.
    ''' </summary>
    Private Sub initialStage()
        For i As Short = 0 To ec - 1
            dxfElem(i).sc = 0
            dxfElem(i).se = False
        Next
        Dim Clm As New mainRead.clsMainRead
        Clm.zeroModi()
        Clm.calcRaito()
        writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))
        zipMode = 0
    End Sub


    ''' <summary>
    ''' Only records the position; Timer1_Tick does the drawing, which limits repaints to timer
    ''' ticks.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If startDrug = True Then
            drugEnd.x = e.X
            drugEnd.y = e.Y
            Return

        End If
    End Sub

    ''' <summary>
    ''' Ends a zoom drag: it computes the new zoom ratio and offsets, then moves the scroll bars to
    ''' match. A release with no drag running only redraws.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        If startDrug = True Then
            Timer1.Enabled = False
            startDrug = False
            ' Refresh erases the cyan preview rectangle.
            PictureBox1.Refresh()

            If curBorSize.wi = 0 And curBorSize.he = 0 Then
                curBorSize.wi = Me.PictureBox1.Width
                curBorSize.he = Me.PictureBox1.Height
            End If

            Dim wis As Single
            Dim wie As Single
            Dim hes As Single
            Dim hee As Single

            ' Sorts the drag into low and high edges; a drag with zero width or height returns
            ' here, before the redraw and with the scroll bars unchanged.
            If e.X > drugSt.x Then
                wis = drugSt.x
                wie = e.X
            ElseIf e.X < drugSt.x Then
                wis = e.X
                wie = drugSt.x
            ElseIf e.X = drugSt.x Then
                Return
            End If

            If e.Y > drugSt.y Then
                hes = drugSt.y
                hee = e.Y
            ElseIf e.Y < drugSt.y Then
                hes = e.Y
                hee = drugSt.y
            ElseIf e.Y = drugSt.y Then
                Return
            End If

            ' Picks the ratio that fits the selection into the box by comparing aspect ratios.
            ' Example: canvas 600 x 400 (0.667) and selection 100 wide by 50 high (0.5) gives 600
            ' / 100 = 6; a 50 x 100 selection (2.0) gives 400 / 100 = 4. The selection is measured
            ' on the current canvas, so after an earlier zoom the result is still the zoom against
            ' the unzoomed box.
            If curBorSize.he / curBorSize.wi <= (hee - hes) / (wie - wis) Then
                ratio = curBorSize.he / (hee - hes)
            ElseIf curBorSize.he / curBorSize.wi > (hee - hes) / (wie - wis) Then
                ratio = curBorSize.wi / (wie - wis)
            End If

            Dim sY As Single
            Dim sX As Single

            ' Centre of the selection as a fraction of the whole canvas, counting the current
            ' offset. Example: tp = 0, hes = 100, hee = 150 on a 400-high canvas gives 125 / 400 =
            ' 0.3125.
            sY = (Math.Abs(shiftPos.tp) + ((hes + hee) / 2)) / curBorSize.he
            sX = (Math.Abs(shiftPos.le) + ((wis + wie) / 2)) / curBorSize.wi

            If ratio = 1 Then
                shiftPos.tp = 0
                shiftPos.le = 0
            End If
            ' Makes the canvas ratio times the box size and places the chosen fraction at the box
            ' centre, clamped to the range from box size minus canvas size up to 0 so no empty
            ' border shows. Continuing the example with box height 400 and ratio 4: he = 1600 and
            ' tp = 200 - 500 = -300, which lies within -1200 to 0.
            curBorSize.he = PictureBox1.Height * ratio
            curBorSize.wi = PictureBox1.Width * ratio
            shiftPos.tp = PictureBox1.Height / 2 - curBorSize.he * sY
            If shiftPos.tp > 0 Then
                shiftPos.tp = 0
            ElseIf shiftPos.tp < PictureBox1.Height - curBorSize.he Then
                shiftPos.tp = PictureBox1.Height - curBorSize.he
            End If
            shiftPos.le = PictureBox1.Width / 2 - curBorSize.wi * sX
            If shiftPos.le > 0 Then
                shiftPos.le = 0
            ElseIf shiftPos.le < PictureBox1.Width - curBorSize.wi Then
                shiftPos.le = PictureBox1.Width - curBorSize.wi
            End If

            If ratio = 1 Then
                shiftPos.tp = 0
                shiftPos.le = 0
            End If
            ' The scroll range is how far the canvas overflows the box, or 0 if it does not.
            If curBorSize.wi - PictureBox1.Width >= 0 Then
                HScrollBar1.Maximum = curBorSize.wi - PictureBox1.Width
            Else
                HScrollBar1.Maximum = 0
            End If
            HScrollBar1.Value = Math.Abs(shiftPos.le)
            If curBorSize.he - PictureBox1.Height >= 0 Then
                VScrollBar1.Maximum = curBorSize.he - PictureBox1.Height
            Else
                VScrollBar1.Maximum = 0
            End If
            VScrollBar1.Value = Math.Abs(shiftPos.tp)
            HScrollBar1.Enabled = True
            VScrollBar1.Enabled = True

        End If

        ' Always recompute and redraw, so a plain click release refreshes the view too.
        Dim Clm As New mainRead.clsMainRead
        Clm.zeroModi()
        Clm.calcRaito()
        writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))

    End Sub
    Private Structure rectPoint
        Dim x As Single
        Dim y As Single
    End Structure
    Private Structure picSize
        Dim wi As Single
        Dim he As Single
    End Structure
    Private Structure shifPosElm
        Dim tp As Single
        Dim le As Single
    End Structure
    ''' <summary>
    ''' Last drag end drawn by Timer1; a tick with no mouse movement since then does nothing, which
    ''' avoids flicker.
    ''' </summary>
    Private d As rectPoint

    ''' <summary>
    ''' Draws the zoom preview: Refresh wipes the previous rectangle, then a cyan outline is drawn
    ''' straight on the screen surface.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If d.x = drugEnd.x And d.y = drugEnd.y Then
            Return
        End If
        d.x = drugEnd.x
        d.y = drugEnd.y

        PictureBox1.Refresh()
        Dim g As Graphics = PictureBox1.CreateGraphics()
        ' A drag down and to the right can be drawn as is; other directions are normalised with
        ' Min and Abs so width and height are not negative.
        If drugEnd.x - drugSt.x >= 0 And drugEnd.y - drugSt.y >= 0 Then
            g.DrawRectangle(Pens.Cyan, drugSt.x, drugSt.y, drugEnd.x - drugSt.x, drugEnd.y - drugSt.y)
        Else
            g.DrawRectangle(Pens.Cyan, Math.Min(drugSt.x, drugEnd.x), Math.Min(drugSt.y, drugEnd.y), Math.Abs(drugSt.x - drugEnd.x), Math.Abs(drugSt.y - drugEnd.y))
        End If
        g.Dispose()
    End Sub



    ''' <summary>
    ''' The offset is the negated scroll value; the other axis is read from its own bar so both stay
    ''' in step, and the absolute values go to writeGraph as the shift.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        shiftPos.tp = -1 * e.NewValue
        shiftPos.le = HScrollBar1.Value * -1
        writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        shiftPos.le = -1 * e.NewValue
        shiftPos.tp = VScrollBar1.Value * -1
        writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))

    End Sub
    ''' <summary>
    ''' Asks for a DXF file, starting in the folder saved under "inputName" or, if none is saved,
    ''' the folder from FolderName(7). After a file is picked it saves its folder, clears the shared
    ''' drawing state, reads the file and redraws at zero shift. A cancelled dialog leaves OpFile
    ''' empty, and then nothing is loaded.
    ''' </summary>
    Private Sub fileOpen()
        Dim objOPFile As New System.Windows.Forms.OpenFileDialog
        Dim OpPath As String
        Dim c As New testDelegate.IndexClass
        Dim OpFile As String
        OpPath = GetSetting(regName, "Path", "inputName", "")
        Dim Fl As New fileOperate.clsFileOperate

        '2007/07/18追加必要な処理１（初期ディレクトリの設定とファイルフィルター）
        If OpPath = "" Then
            objOPFile.InitialDirectory = FolderName(7, AddressOf c.IndexFld)
        Else
            objOPFile.InitialDirectory = OpPath
        End If
        objOPFile.Filter = "DXF files (*.dxf)|*.dxf|" & "All files (*.*)|*.*"
        objOPFile.FilterIndex = 1
        objOPFile.RestoreDirectory = True

        If objOPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            OpFile = objOPFile.FileName
        End If



        Dim clm As New commonCalc.clsCommonCalc
        Dim lcount As Integer = 0
        lcount = clm.lineCount(OpFile)
        Dim rea As New mainRead.clsMainRead
        picData.hi = PictureBox1.Height
        picData.wi = PictureBox1.Width

        If OpFile = "" Then
        Else
            SaveSetting(regName, "Path", "inputName", Fl.fileCut(OpFile, False, True))
            ' Setting the shared state to Nothing makes the numeric counters and flags 0 or False
            ' and drops the arrays, so readDxf starts from an empty drawing.
            dxfElem = Nothing
            grElm = Nothing
            regrElm = Nothing
            letterCont = Nothing
            le = Nothing
            ec = Nothing
            grCounter = Nothing
            proccesFlg = Nothing
            proccesDoFlg = Nothing
            zipMode = Nothing

            rea.readDxf(OpFile)


            ' ReDim to ec - 1 gives exactly ec entries, and ec = 0 gives an empty array; Preserve
            ' keeps any entries already filled.
            ReDim Preserve grElm(ec - 1)
            ReDim Preserve regrElm(ec - 1)
            ReDim Preserve grLetterCont(le - 1)
            ReDim Preserve regrLetterCont(le - 1)
            rea.zeroModi()

            writeGraph(0, 0)
            StatusBar1.Text = "作業を選択してください"
        End If

    End Sub
    ''' <summary>
    ''' Asks for a save path, starting in the folder saved under "outName" or the FolderName(7)
    ''' default. It stores the chosen folder back and hands the file to writedxf. An empty or
    ''' cancelled choice writes nothing.
    ''' </summary>
    Private Sub saveHpFile()
        Dim SavePath As String = GetSetting(regName, "Path", "outName", "")
        Dim SaveFileName As String
        Dim dxfSave As New System.Windows.Forms.SaveFileDialog
        Dim Fl As New fileOperate.clsFileOperate
        Dim c As New testDelegate.IndexClass
        If SavePath = "" Then
            dxfSave.InitialDirectory = FolderName(7, AddressOf c.IndexFld)
        Else
            dxfSave.InitialDirectory = SavePath
        End If
        dxfSave.Filter = "DXF files (*.dxf)|*.dxf|" & "All files (*.*)|*.*"
        dxfSave.FilterIndex = 1
        dxfSave.RestoreDirectory = True
        If dxfSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveFileName = dxfSave.FileName
        End If
        If SaveFileName = "" Then
        Else
            SaveSetting(regName, "Path", "outName", Fl.fileCut(SaveFileName, False, False))
            Fl.writedxf(SaveFileName)
            StatusBar1.Text = "作業を選択してください"
        End If


    End Sub

    ''' <summary>
    ''' Same flow as saveHpFile; dxfWite calls it after clearing the marks.
    ''' </summary>
    Private Sub saveFile()
        Dim SavePath As String = GetSetting(regName, "Path", "outName", "")
        Dim SaveFileName As String
        Dim dxfSave As New System.Windows.Forms.SaveFileDialog
        Dim Fl As New fileOperate.clsFileOperate
        Dim c As New testDelegate.IndexClass

        If SavePath = "" Then
            dxfSave.InitialDirectory = FolderName(7, AddressOf c.IndexFld)
        Else
            dxfSave.InitialDirectory = SavePath
        End If
        dxfSave.Filter = "DXF files (*.dxf)|*.dxf|" & "All files (*.*)|*.*"
        dxfSave.FilterIndex = 1
        dxfSave.RestoreDirectory = True
        If dxfSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveFileName = dxfSave.FileName
        End If
        If SaveFileName = "" Then
        Else
            SaveSetting(regName, "Path", "outName", Fl.fileCut(SaveFileName, False, False))

            Fl.writedxf(SaveFileName)
            StatusBar1.Text = "作業を選択してください"
        End If


    End Sub


    ''' <summary>
    ''' Resets the view to the unzoomed fit: ratio 1, offsets 0, scroll bars at 0 and disabled.
    ''' curBorSize 0 makes the next zoom re-read the box size. startDrug is cleared so a pending
    ''' drag release is ignored.
    ''' </summary>
    Private Sub graphicFit()

        startDrug = False
        HScrollBar1.Value = 0
        VScrollBar1.Value = 0
        HScrollBar1.Enabled = False
        VScrollBar1.Enabled = False
        shiftPos.le = 0
        shiftPos.tp = 0
        curBorSize.wi = 0
        curBorSize.he = 0
        ratio = 1
        Dim Clm As New mainRead.clsMainRead
        Clm.zeroModi()
        Clm.calcRaito()
        writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))

    End Sub




    ''' <summary>
    ''' A non-empty bootInfo loads the exchange file before the window is placed. Size and position
    ''' come from the registry, with defaults 10, 10, 600 x 400. If elements were loaded, the form
    ''' goes straight into bridge mode (proccesFlg 2).
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If bootInfo <> "" Then jwOpen()

        Me.Top = GetSetting(regName, "form_pos", "top", 10)
        Me.Left = GetSetting(regName, "form_pos", "left", 10)
        Me.Width = GetSetting(regName, "form_pos", "width", 600)
        Me.Height = GetSetting(regName, "form_pos", "height", 400)

        If ec <> 0 Then
            StatusBar1.Text = "ブリッジ加工要素を指定下さい"
            proccesFlg = 2
        Else
            StatusBar1.Text = "図面データを読み込んでください"
        End If
        HScrollBar1.Enabled = False
        VScrollBar1.Enabled = False

    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' Lays out the picture box under the toolbar with fixed margins, a 16-pixel horizontal bar
        ' below it and a vertical bar to its right. Example: an 800 x 600 form gives a 767 x 481
        ' box.
        PictureBox1.SetBounds(6, 30, Me.Size.Width - 8 - 25, Me.Size.Height - 64 - 50 - 5)
        HScrollBar1.SetBounds(6, PictureBox1.Top + PictureBox1.Height, PictureBox1.Width, 16)
        VScrollBar1.SetBounds(PictureBox1.Left + PictureBox1.Width, 30, 16, PictureBox1.Height)

        '2007/05/11　変更開始
        picData.hi = Me.PictureBox1.Height
        ' picData tells the shared calculations the drawing area size, so it must be set before
        ' calcRaito and the redraw.
        picData.wi = Me.PictureBox1.Width
        '2007/05/11　変更終了

        Dim clm As New mainRead.clsMainRead
        clm.zeroModi()
        clm.calcRaito()
        writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))

    End Sub

    ''' <summary>
    ''' End stops the whole process at once, whichever window is closing.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, _
                         ByVal e As CancelEventArgs) _
                        Handles MyBase.Closing
        
        End

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        dxfOpen()
    End Sub

    ''' <summary>
    ''' After an optional discard prompt (only when elements exist, default answer No), it reads
    ''' JWC_TEMP.TXT from the folder saved under "jwName". It then sizes the element arrays as
    ''' fileOpen does and draws at zero shift.
    ''' </summary>
    Private Sub jwOpen()
        Dim i As Short
        Dim objMes As String
        objMes = "編集中の図面を破棄しますか？"
        Dim objTtl As String
        Dim objStl As Microsoft.VisualBasic.MsgBoxStyle
        objTtl = "確認"
        objStl = MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
        Dim objRes As MsgBoxResult
        If ec > 0 Then
            objRes = MsgBox(objMes, objStl, objTtl)
            If objRes = MsgBoxResult.No Then
                Return
            End If
        End If
        ' Marks are cleared before loading so old selection flags do not carry over to the new
        ' drawing.
        For i = 0 To ec - 1
            dxfElem(i).sc = 0
            dxfElem(i).se = False
        Next
        arrowRect = False
        Dim Fl As New modFile.clsFiler

        Dim objJw As New clsJw
        objJw.readJw(GetSetting(regName, "Path", "jwName", "") & "\JWC_TEMP.TXT")
        ReDim Preserve grElm(ec - 1)
        '2007/05/10以下を追加
        ReDim Preserve regrElm(ec - 1)

        ReDim Preserve grLetterCont(le - 1)
        ReDim Preserve regrLetterCont(le - 1)
        objMainRead.zeroModi()
        writeGraph(0, 0)
        StatusBar1.Text = "作業を選択してください"
    End Sub

    ''' <summary>
    ''' Same discard prompt and mark clearing as jwOpen, then hands over to fileOpen for the DXF
    ''' dialog and read.
    ''' </summary>
    Private Sub dxfOpen()
        Dim i As Short
        Dim objMes As String
        objMes = "編集中の図面を破棄しますか？"
        Dim objTtl As String
        Dim objStl As Microsoft.VisualBasic.MsgBoxStyle
        objTtl = "確認"
        objStl = MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
        Dim objRes As MsgBoxResult
        If ec > 0 Then
            objRes = MsgBox(objMes, objStl, objTtl)
            If objRes = MsgBoxResult.No Then
                Return
            End If
        End If
        For i = 0 To ec - 1
            dxfElem(i).sc = 0
            dxfElem(i).se = False
        Next
'2007/08/20 追加
        arrowRect = False
'２００７０８２０追加終了
        fileOpen()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        dxfWite()
    End Sub

    ''' <summary>
    ''' Refuses when there are no elements. Otherwise it clears all marks, leaves the current
    ''' operation and disarms the zoom before the save dialog.
    ''' </summary>
    Private Sub dxfWite()
        If ec = 0 Then
            MsgBox("保存する要素がありません", , "出力不可")
            Return
        End If
        Dim i As Short
        For i = 0 To ec - 1
            dxfElem(i).sc = 0
            dxfElem(i).se = False
        Next
        proccesFlg = 0
        arrowRect = False
        saveFile()

    End Sub


    ''' <summary>
    ''' Enters bridge mode; initialStage runs first so marks from an earlier operation are cleared.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If ec = 0 Then
            StatusBar1.Text = "まず、データを読み込んでください"
            Return
        End If
        initialStage()
        proccesFlg = 2
        StatusBar1.Text = "ブリッジ加工する要素を選択してください"

    End Sub

    ''' <summary>
    ''' Enters lead mode, with the same reset first.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        If ec = 0 Then
            StatusBar1.Text = "まず、データを読み込んでください"
            Return
        End If
        initialStage()
        proccesFlg = 3
        StatusBar1.Text = "リード罫に加工する要素を選択してください"

    End Sub

    ''' <summary>
    ''' Enters zipper mode, with the same reset first.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If ec = 0 Then
            StatusBar1.Text = "まず、データを読み込んでください"
            Return
        End If
        initialStage()
        If ec = 0 Then
            StatusBar1.Text = "まず、データを読み込んでください"
            Return
        End If
        proccesFlg = 1
        StatusBar1.Text = "ジッパー加工する要素を選択してください"
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        arrowRect = True
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click

        graphicFit()
    End Sub


    ''' <summary>
    ''' End quits the application immediately.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        End
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        returnBefore()

    End Sub
    ''' <summary>
    ''' Undoes the latest operation group. Going back from the last element, entries whose gr equals
    ''' grCounter are set to 0, and the first entry with a lower gr cuts ec to just after it. Then
    ''' the first element hidden as -grCounter is shown again and grCounter drops by one. Example:
    ''' ec = 10, entries 7 to 9 with gr 3 and entry 6 with gr 0 give ec = 7.
    ''' </summary>
    Private Sub returnBefore()
        Dim i As Short
        If grCounter < 1 Then
            MsgBox("元に戻す要素が見つかりません", ,"やり直しできません")
            Return
        End If
        For i = ec - 1 To 0 Step -1
            If dxfElem(i).gr = grCounter Then
                dxfElem(i).gr = 0
            ElseIf dxfElem(i).gr < grCounter Then
                ec = i + 1
                Exit For
            End If
        Next
        For i = 0 To ec - 1
            If dxfElem(i).gr = grCounter * -1 Then
                dxfElem(i).gr = 0
                Exit For
            End If
        Next
        grCounter = grCounter - 1
        Dim rea As New mainRead.clsMainRead
        rea.zeroModi()
        rea.calcRaito()
        writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))
    End Sub


    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        makeTombo()
        StatusBar1.Text = "作業を選択ください"
    End Sub
    ''' <summary>
    ''' Clears marks, enters mode 4 and opens the misLead dialog; a confirmed dialog leads to
    ''' writeMarker and a redraw, while a cancel returns at once.
    ''' </summary>
    Private Sub makeTombo()
        initialStage()

        If ec = 0 Then
            StatusBar1.Text = "まず、データを読み込んでください"
        Else
            StatusBar1.Text = "トンボ罫を作成します"
            proccesFlg = 4
            Dim objMisLead As New misLead

            Me.Refresh()
            objMisLead.ShowDialog(Me)

            If proccesDoFlg = False Then Return
            writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))
            proccesFlg = 0
            StatusBar1.Text = "作業を選択ください"

            Dim objTombo As New writeElm.clsWriteElm
            objTombo.writeMarker()

            Dim Clm As New mainRead.clsMainRead
            Clm.zeroModi()
            Clm.calcRaito()
            writeGraph(Math.Abs(shiftPos.le), Math.Abs(shiftPos.tp))

        End If


    End Sub

    ''' <summary>
    ''' Cancels the current operation and clears all marks.
    ''' </summary>
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        initialStage()
        proccesFlg = 0
        StatusBar1.Text = "作業を選択してください"
    End Sub


    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                     Handles ToolBar1.ButtonClick

        ' Buttons are identified by their position in the collection, so reordering them changes
        ' which action runs. Empty cases do nothing. The active ones mirror the menu items: open,
        ' output, settings forms, undo, cancel, help, zipper, marker, zoom and fit.
        Select Case ToolBar1.Buttons.IndexOf(e.Button)

            Case 0
            Case 1
                dxfOpen()
            Case 2
                hpglWrite()

            Case 3
            Case 4
                Dim frm As New Form2
                Me.Refresh()
                frm.ShowDialog(Me)
            Case 5
                Dim objFrmSerial As New frmRsSet
                Me.Refresh()
                objFrmSerial.ShowDialog(Me)

            Case 6
                returnBefore()
            Case 7
            Case 8
            Case 18
            Case 9
                initialStage()
                proccesFlg = 0
                StatusBar1.Text = "作業を選択してください"

            Case 10
                Dim objFilerHelp As New modFile.clsFiler
                ' The help file is expected in the application folder under a fixed name.
                Dim sSource As String = objFilerHelp.GetAppPath & "\helpfile.chm"
                HTMLHelp(Me.Handle.ToInt32(), sSource, HH_DISPLAY_TOPIC, 0)

            Case 11
                Dim frm As New frmRight
                Me.Refresh()
                frm.ShowDialog(Me)
            Case 12
                If ec = 0 Then
                    StatusBar1.Text = "まず、データを読み込んでください"
                    Return
                End If
                initialStage()
                proccesFlg = 1
                StatusBar1.Text = "ジッパー加工する要素を選択してください"

            Case 13
                makeTombo()
                StatusBar1.Text = "作業を選択ください"
            Case 14
            Case 16
                arrowRect = True
            Case 17
                graphicFit()
            Case 27
            Case 19
            Case 20
        End Select

    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        hpglWrite()
    End Sub
    ''' <summary>
    ''' Clears all marks, then opens frmHpout modally; the dialog handles the output itself.
    ''' </summary>
    Private Sub hpglWrite()
        If ec = 0 Then
            MsgBox("保存する要素がありません", , "出力不可")
            Return
        End If
        Dim i As Short
        For i = 0 To ec - 1
            dxfElem(i).sc = 0
            dxfElem(i).se = False
        Next

        Dim frm As New frmHpout
        Me.Refresh()
        frm.ShowDialog(Me)

    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        Dim frm As New Form2
        Me.Refresh()
        frm.ShowDialog(Me)

    End Sub
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        Dim objFrmSerial As New frmRsSet
        Me.Refresh()
        objFrmSerial.ShowDialog(Me)

    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim objFilerHelp As New modFile.clsFiler

        Dim sSource As String = objFilerHelp.GetAppPath & "\helpfile.chm"

        HTMLHelp(Me.Handle.ToInt32(), sSource, HH_DISPLAY_TOPIC, 0)

    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim frm As New frmRight
        Me.Refresh()
        frm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Writes the drawing back to JWC_TEMP.TXT in the "jwName" folder, after the same empty check
    ''' and mark clearing as dxfWite. It then offers to quit, and OK ends the process.
    ''' </summary>
    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        If ec = 0 Then
            MsgBox("保存する要素がありません", , "出力不可")
            Return
        End If
        Dim i As Short
        For i = 0 To ec - 1
            dxfElem(i).sc = 0
            dxfElem(i).se = False
        Next
        proccesFlg = 0
        arrowRect = False
        Dim Fl As New modFile.clsFiler
        Dim objJw As New clsJw
        objJw.writeJw(GetSetting(regName, "Path", "jwName", "") & "\JWC_TEMP.TXT")

        Dim answer As MsgBoxResult = MsgBox("アプリケーションを終了しますか？", MsgBoxStyle.OkCancel, "データを送りました")
        If answer = MsgBoxResult.Ok Then End

    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        Dim frm As New Form3
        Me.Refresh()
        frm.ShowDialog(Me)

    End Sub

    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        Dim frm As New Form12
        Me.Refresh()
        frm.ShowDialog(Me)

    End Sub


End Class
