''' <summary>
''' Lets the user choose a colour, a line width and (for slots 1 to 7) a number from 1 to 255 for
''' each of eight slots, storing every choice through VB's GetSetting and SaveSetting under regName
''' with keys "01" to "08". On load it reads the stored values, fills the combo boxes, paints the
''' colour swatches and width previews, and draws the pop-up palettes. Clicking a colour or width
''' swatch records its slot in picFlg and moves the shared palette PictureBox17 or PictureBox18
''' beside it. MouseUp on that palette turns the click height into an entry, updates the slot's
''' swatch, saves the choice and hides the palette again. The combo boxes save their index directly,
''' whether an entry is picked or a number is typed.
''' </summary>
Public Class Form12
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Slot number 1 to 8 of the swatch clicked last, in either the colour column or the width
    ''' column. Both palette MouseUp handlers read it to pick the swatch to update and the key to
    ''' save. Until a swatch is clicked it holds 0, which matches no Case in either handler, so
    ''' nothing is updated or saved.
    ''' </summary>
    Dim picFlg As Short

    ''' <summary>
    ''' This draws the width palette into PictureBox18. Stripe i lies at y = 6 + 12*i with pen width
    ''' i + 1, the width that PictureBox18_MouseUp saves for it, so the seven stripes end at y = 78
    ''' inside the 88-pixel box.
    ''' </summary>
    Private Sub selectWidth()
        Dim myGraphics As Graphics
        Dim myPen As Pen
        Dim i As Short
        ' グラフィックスの設定
        PictureBox18.Image = New Bitmap(PictureBox18.Width, PictureBox18.Height)
        ' Graphics.FromImage draws into the bitmap, and the box shows the result because that
        ' bitmap is its Image.
        myGraphics = Graphics.FromImage(PictureBox18.Image)
        myPen = New Pen(Color.Black, 1)

        '直線を描く
        For i = 0 To 6
            myPen.Width = i + 1
            myGraphics.DrawLine(myPen, 0, 6 + 12 * i, 86, 6 + 12 * i)
        Next i
        ' Pen オブジェクトの解放
        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' Paints the seven entries of showColor as 10-pixel stripes into PictureBox17, centred at y =
    ''' 6 + 12*i (6, 18, ..., 78). Each stripe covers its centre plus or minus 5, and the hit bands
    ''' in PictureBox17_MouseUp sit inside these stripes. For example, stripe 2 centred at 30 covers
    ''' 25 to 35, and its click band is 28 to 36.
    ''' </summary>
    Private Sub selectColor()
        Dim myGraphics As Graphics
        Dim myPen As Pen
        Dim i As Short
        ' グラフィックスの設定
        PictureBox17.Image = New Bitmap(PictureBox17.Width, PictureBox17.Height)
        myGraphics = Graphics.FromImage(PictureBox17.Image)
        ' The starting colour does not matter, because every stripe sets its own colour before it
        ' is drawn.
        myPen = New Pen(Color.White, 10)

        '直線を描く
        For i = 0 To 6
            ' Index i of showColor is drawn at the height that PictureBox17_MouseUp turns back
            ' into i, so the order here and the order of showColor's cases must stay in step.
            myPen.Color = showColor(i)
            myGraphics.DrawLine(myPen, 0, 6 + 12 * i, 86, 6 + 12 * i)
        Next i
        ' Pen オブジェクトの解放
        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' Restores every slot from the stored settings, then builds the palettes. By default slot k
    ''' gets combo entry k (index k-1), colour index k-1 and width 1. Slot 8 defaults to colour 0
    ''' and has no combo box.
    ''' </summary>
    Private Sub Form12_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The background palette starts hidden, and its image is drawn below so it is ready
        ' whenever it is shown.
        PictureBox19.Visible = False

        Dim colerNum As Short
        Dim backNum As Short
        Dim lineNum As Short
        Dim widthNum As Short

        backNum = GetSetting(regName, "graph", "backcolor", 0)

        PictureBox3.Visible = True


        Dim myGraphics As Graphics
        Dim myPen As Pen
        Dim i As Short

        ' Draws the five showBack colours as 10-pixel stripes centred at y = 6, 18, 30, 42 and 54,
        ' matching the bands in PictureBox19_MouseUp.
        PictureBox19.Image = New Bitmap(PictureBox19.Width, PictureBox19.Height)
        myGraphics = Graphics.FromImage(PictureBox19.Image)
        myPen = New Pen(Color.White, 10)

        For i = 0 To 4
            myPen.Color = showBack(i)
            myGraphics.DrawLine(myPen, 0, 6 + 12 * i, 86, 6 + 12 * i)
        Next i
        ' Pen オブジェクトの解放
        myPen.Dispose()

        ' GetSetting returns the stored text or the given default, and assigning it to a Short
        ' converts it, so a stored "3" becomes 3.
        lineNum = GetSetting(regName, "linekind", "01", 0)
        ' All 255 entries are added before SelectedIndex is set, so index n shows the number n+1.
        ' Setting the index raises SelectedIndexChanged, which writes the same value back. A
        ' stored -1 leaves the list with no selection.
        With ComboBox1
            For i = 1 To 255
                ' Str puts a leading space before a positive number, and Trim removes it, so the
                ' entries read "1" to "255".
                .Items.Add(Trim(Str(i)))
            Next
            .SelectedIndex = lineNum
        End With
        colerNum = GetSetting(regName, "colerkind", "01", 0)
        ' The stored colour index goes through showColor. An index outside 0 to 6 matches no case
        ' and gives an empty Color.
        PictureBox1.BackColor = showColor(colerNum)
        ' The width preview is a black line across y = 6, drawn with the stored width as the pen
        ' width. It matches what PictureBox18_MouseUp draws after a choice.
        widthNum = GetSetting(regName, "widthkind", "01", 1)
        With PictureBox2
            .Image = New Bitmap(PictureBox2.Width, PictureBox2.Height)
            myGraphics = Graphics.FromImage(.Image)
            myPen = New Pen(Color.Black, widthNum)
            myGraphics.DrawLine(myPen, 0, 6, 86, 6)
        End With

        ' Slots 2 to 7 repeat slot 1's steps with their own keys and controls; their defaults are
        ' combo index k-1, colour index k-1 and width 1.
        lineNum = GetSetting(regName, "linekind", "02", 1)
        With ComboBox2
            For i = 1 To 255
                .Items.Add(Trim(Str(i)))
            Next
            .SelectedIndex = lineNum
        End With
        colerNum = GetSetting(regName, "colerkind", "02", 1)
        PictureBox3.BackColor = showColor(colerNum)
        widthNum = GetSetting(regName, "widthkind", "02", 1)
        With PictureBox4
            .Image = New Bitmap(PictureBox4.Width, PictureBox4.Height)
            myGraphics = Graphics.FromImage(.Image)
            myPen = New Pen(Color.Black, widthNum)
            myGraphics.DrawLine(myPen, 0, 6, 86, 6)
        End With

        lineNum = GetSetting(regName, "linekind", "03", 2)
        With ComboBox3
            For i = 1 To 255
                .Items.Add(Trim(Str(i)))
            Next
            .SelectedIndex = lineNum
        End With
        colerNum = GetSetting(regName, "colerkind", "03", 2)
        PictureBox5.BackColor = showColor(colerNum)
        widthNum = GetSetting(regName, "widthkind", "03", 1)
        With PictureBox6
            .Image = New Bitmap(PictureBox6.Width, PictureBox6.Height)
            myGraphics = Graphics.FromImage(.Image)
            myPen = New Pen(Color.Black, widthNum)
            myGraphics.DrawLine(myPen, 0, 6, 86, 6)
        End With

        lineNum = GetSetting(regName, "linekind", "04", 3)
        With ComboBox4
            For i = 1 To 255
                .Items.Add(Trim(Str(i)))
            Next
            .SelectedIndex = lineNum
        End With
        colerNum = GetSetting(regName, "colerkind", "04", 3)
        PictureBox7.BackColor = showColor(colerNum)
        widthNum = GetSetting(regName, "widthkind", "04", 1)
        With PictureBox8
            .Image = New Bitmap(PictureBox8.Width, PictureBox8.Height)
            myGraphics = Graphics.FromImage(.Image)
            myPen = New Pen(Color.Black, widthNum)
            myGraphics.DrawLine(myPen, 0, 6, 86, 6)
        End With

        lineNum = GetSetting(regName, "linekind", "05", 4)
        With ComboBox5
            For i = 1 To 255
                .Items.Add(Trim(Str(i)))
            Next
            .SelectedIndex = lineNum
        End With
        colerNum = GetSetting(regName, "colerkind", "05", 4)
        PictureBox9.BackColor = showColor(colerNum)
        widthNum = GetSetting(regName, "widthkind", "05", 1)
        With PictureBox10
            .Image = New Bitmap(PictureBox10.Width, PictureBox10.Height)
            myGraphics = Graphics.FromImage(.Image)
            myPen = New Pen(Color.Black, widthNum)
            myGraphics.DrawLine(myPen, 0, 6, 86, 6)
        End With

        lineNum = GetSetting(regName, "linekind", "06", 5)
        With ComboBox6
            For i = 1 To 255
                .Items.Add(Trim(Str(i)))
            Next
            .SelectedIndex = lineNum
        End With
        colerNum = GetSetting(regName, "colerkind", "06", 5)
        PictureBox11.BackColor = showColor(colerNum)
        widthNum = GetSetting(regName, "widthkind", "06", 1)
        With PictureBox12
            .Image = New Bitmap(PictureBox12.Width, PictureBox12.Height)
            myGraphics = Graphics.FromImage(.Image)
            myPen = New Pen(Color.Black, widthNum)
            myGraphics.DrawLine(myPen, 0, 6, 86, 6)
        End With

        lineNum = GetSetting(regName, "linekind", "07", 6)
        With ComboBox7
            For i = 1 To 255
                .Items.Add(Trim(Str(i)))
            Next
            .SelectedIndex = lineNum
        End With
        colerNum = GetSetting(regName, "colerkind", "07", 6)
        PictureBox13.BackColor = showColor(colerNum)
        widthNum = GetSetting(regName, "widthkind", "07", 1)
        With PictureBox14
            .Image = New Bitmap(PictureBox14.Width, PictureBox14.Height)
            myGraphics = Graphics.FromImage(.Image)
            myPen = New Pen(Color.Black, widthNum)
            myGraphics.DrawLine(myPen, 0, 6, 86, 6)
        End With

        ' Slot 8 has only a colour swatch and a width preview, so no linekind value is read for
        ' it.
        colerNum = GetSetting(regName, "colerkind", "08", 0)
        PictureBox15.BackColor = showColor(colerNum)
        widthNum = GetSetting(regName, "widthkind", "08", 1)
        With PictureBox16
            .Image = New Bitmap(PictureBox16.Width, PictureBox16.Height)
            myGraphics = Graphics.FromImage(.Image)
            myPen = New Pen(Color.Black, widthNum)
            myGraphics.DrawLine(myPen, 0, 6, 86, 6)
        End With

        ' Both palettes are drawn once here and reused for every slot; the swatch Click handlers
        ' only move them and show them.
        selectColor()
        selectWidth()
    End Sub

    ''' <summary>
    ''' Maps palette index 0 to 6 to red, yellow, green, cyan, blue, magenta and black, the same
    ''' order selectColor paints. RGB builds an OLE colour value, and ColorTranslator.FromOle turns
    ''' it into a Color. Any other index skips every case and returns the default Color value,
    ''' Color.Empty.
    ''' </summary>
    Private Function showColor(ByVal colorNum As Short) As Color
        Dim retColor As Color
        Select Case colorNum
            Case 0
                'RGBのカラーコードを指定する場合
                retColor = Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            Case 1
                retColor = Drawing.ColorTranslator.FromOle(RGB(255, 255, 0))
            Case 2
                retColor = Drawing.ColorTranslator.FromOle(RGB(0, 255, 0))
            Case 3
                retColor = Drawing.ColorTranslator.FromOle(RGB(0, 255, 255))
            Case 4
                retColor = Drawing.ColorTranslator.FromOle(RGB(0, 0, 255))
            Case 5
                retColor = Drawing.ColorTranslator.FromOle(RGB(255, 0, 255))
            Case 6
                'デフォルト・カラーの設定
                retColor = Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
        End Select
        showColor = retColor
    End Function

    Private Sub PictureBox20_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        PictureBox19.Visible = True

        Dim myGraphics As Graphics
        Dim myPen As Pen
        Dim i As Short
        ' グラフィックスの設定
        PictureBox19.Image = New Bitmap(PictureBox19.Width, PictureBox19.Height)
        myGraphics = Graphics.FromImage(PictureBox19.Image)
        myPen = New Pen(Color.White, 10)

        '直線を描く
        For i = 0 To 4
            myPen.Color = showBack(i)
            myGraphics.DrawLine(myPen, 0, 6 + 12 * i, 86, 6 + 12 * i)
        Next i
        ' Pen オブジェクトの解放
        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' Maps background index 0 to 4 to white, RGB(255,255,200), RGB(255,200,200), RGB(200,255,255)
    ''' and grey RGB(200,200,200). Any other index returns Color.Empty.
    ''' </summary>
    Private Function showBack(ByVal colorNum As Short) As Color
        Dim retColor As Color
        Select Case colorNum
            Case 0
                'RGBのカラーコードを指定する場合
                retColor = Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
            Case 1
                retColor = Drawing.ColorTranslator.FromOle(RGB(255, 255, 200))
            Case 2
                retColor = Drawing.ColorTranslator.FromOle(RGB(255, 200, 200))
            Case 3
                retColor = Drawing.ColorTranslator.FromOle(RGB(200, 255, 255))
            Case 4
                retColor = Drawing.ColorTranslator.FromOle(RGB(200, 200, 200))
        End Select
        showBack = retColor
    End Function

    Private Sub PictureBox3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim myGraphics As Graphics
        Dim mypen As Pen
        Dim colorNum As Short
        Dim posY As Short

        posY = e.Y

        If posY < 13 Then
            colorNum = 0
        ElseIf posY > 15 And posY < 25 Then
            colorNum = 1
        ElseIf posY > 27 And posY < 37 Then
            colorNum = 2
        ElseIf posY > 39 And posY < 49 Then
            colorNum = 3
        ElseIf posY > 51 Then
            colorNum = 4
        End If

        'グラフィックスの設定
        With PictureBox2
            .Image = New Bitmap(PictureBox2.Width, PictureBox2.Height)
            myGraphics = Graphics.FromImage(.Image)
            mypen = New Pen(showBack(colorNum), 12)
            myGraphics.DrawLine(mypen, 0, 6, 86, 6)
            mypen.Dispose()
        End With

        SaveSetting(regName, "graph", "backcolor", colorNum)

        PictureBox3.Visible = False
    End Sub

    ''' <summary>
    ''' The colour swatches PictureBox1, 3, ..., 15 are slots 1 to 8 in that order. Each Click
    ''' handler stores its slot in picFlg and moves palette PictureBox17 to x = 56 at a height set
    ''' per slot. It also hides the swatch of the slot four places away (slot 1 hides slot 5, and
    ''' slot 5 hides slot 1), and PictureBox17_MouseUp shows that swatch again.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        picFlg = 1
        PictureBox17.Visible = True
        PictureBox17.Location = New Point(56, 48)
        PictureBox9.Visible = False
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        picFlg = 2
        PictureBox17.Visible = True
        PictureBox17.Location = New Point(56, 72)
        PictureBox11.Visible = False
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        picFlg = 3
        PictureBox17.Visible = True
        PictureBox17.Location = New Point(56, 96)
        PictureBox13.Visible = False
    End Sub

    Private Sub PictureBox7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        picFlg = 4
        PictureBox17.Visible = True
        PictureBox17.Location = New Point(56, 120)
        PictureBox15.Visible = False
    End Sub
    ''' <summary>
    ''' Slots 5 to 8 place the palette at y = 40, 64, 88 and 112, eight pixels above the 48, 72, 96
    ''' and 120 used for slots 1 to 4. Each hides the swatch of slot k-4.
    ''' </summary>
    Private Sub PictureBox9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox9.Click
        picFlg = 5
        PictureBox17.Visible = True
        PictureBox17.Location = New Point(56, 40)
        PictureBox1.Visible = False
    End Sub

    Private Sub PictureBox11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox11.Click
        picFlg = 6
        PictureBox17.Visible = True
        PictureBox17.Location = New Point(56, 64)
        PictureBox3.Visible = False
    End Sub

    Private Sub PictureBox13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox13.Click
        picFlg = 7
        PictureBox17.Visible = True
        PictureBox17.Location = New Point(56, 88)
        PictureBox5.Visible = False
    End Sub
    Private Sub PictureBox15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox15.Click
        picFlg = 8
        PictureBox17.Visible = True
        PictureBox17.Location = New Point(56, 112)
        PictureBox7.Visible = False
    End Sub
    ''' <summary>
    ''' The width swatches PictureBox2, 4, ..., 16 follow the same scheme with palette PictureBox18
    ''' at x = 144 and the same heights. Because picFlg is shared with the colour column, whichever
    ''' swatch was clicked last decides the slot that either palette updates.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        picFlg = 1
        PictureBox18.Visible = True
        PictureBox18.Location = New Point(144, 48)
        PictureBox10.Visible = False
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        picFlg = 2
        PictureBox18.Visible = True
        PictureBox18.Location = New Point(144, 72)
        PictureBox12.Visible = False
    End Sub
    Private Sub PictureBox6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        picFlg = 3
        PictureBox18.Visible = True
        PictureBox18.Location = New Point(144, 96)
        PictureBox14.Visible = False
    End Sub
    Private Sub PictureBox8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        picFlg = 4
        PictureBox18.Visible = True
        PictureBox18.Location = New Point(144, 120)
        PictureBox16.Visible = False
    End Sub
    Private Sub PictureBox10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox10.Click
        picFlg = 5
        PictureBox18.Visible = True
        PictureBox18.Location = New Point(144, 40)
        PictureBox2.Visible = False
    End Sub

    Private Sub PictureBox12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox12.Click
        picFlg = 6
        PictureBox18.Visible = True
        PictureBox18.Location = New Point(144, 64)
        PictureBox4.Visible = False
    End Sub
    Private Sub PictureBox14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox14.Click
        picFlg = 7
        PictureBox18.Visible = True
        PictureBox18.Location = New Point(144, 88)
        PictureBox6.Visible = False
    End Sub
    Private Sub PictureBox16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox16.Click
        picFlg = 8
        PictureBox18.Visible = True
        PictureBox18.Location = New Point(144, 112)
        PictureBox8.Visible = False
    End Sub

    ''' <summary>
    ''' Picking from the list saves the zero-based index, so choosing "12" stores 11. This is the
    ''' same value the KeyUp handler saves when 12 is typed.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        SaveSetting(regName, "linekind", "01", ComboBox1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' This handles a pen number typed into the box. Val reads the leading number from the text,
    ''' anything above 255 is clamped to "255" and a negative number is set to "1". The number minus 1 is saved so that it matches
    ''' the list index, e.g. typing 12 stores 11. Empty or non-numeric text gives 0 and stores -1,
    ''' which on the next load leaves the list with no selection.
    ''' </summary>
    Private Sub ComboBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyUp
        ' Val reads the current text in each test and again when saving, so the clamped text is
        ' what gets stored. For example, typing 300 sets the text to "255" and saves 254.
        If Val(ComboBox1.Text) > 255 Then
            ComboBox1.Text = "255"
        ElseIf Val(ComboBox1.Text) < 0 Then
            ComboBox1.Text = "1"
        End If
        SaveSetting(regName, "linekind", "01", Val(ComboBox1.Text) - 1)
    End Sub

    ''' <summary>
    ''' Same as ComboBox1's handler, for slot 2 under key "02".
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        SaveSetting(regName, "linekind", "02", ComboBox2.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Same clamping and minus-one saving as ComboBox1_KeyUp, under key "02". KeyUp fires on every
    ''' key release, arrows included, so the value is saved again each time.
    ''' </summary>
    Private Sub ComboBox2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox2.KeyUp
        If Val(ComboBox2.Text) > 255 Then
            ComboBox2.Text = "255"
        ElseIf Val(ComboBox2.Text) < 0 Then
            ComboBox2.Text = "1"
        End If
        SaveSetting(regName, "linekind", "02", Val(ComboBox2.Text) - 1)
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        SaveSetting(regName, "linekind", "03", ComboBox3.SelectedIndex)
    End Sub

    Private Sub ComboBox3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox3.KeyUp
        If Val(ComboBox3.Text) > 255 Then
            ComboBox3.Text = "255"
        ElseIf Val(ComboBox3.Text) < 0 Then
            ComboBox3.Text = "1"
        End If
        SaveSetting(regName, "linekind", "03", Val(ComboBox3.Text) - 1)
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        SaveSetting(regName, "linekind", "04", ComboBox4.SelectedIndex)
    End Sub

    Private Sub ComboBox4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox4.KeyUp
        If Val(ComboBox4.Text) > 255 Then
            ComboBox4.Text = "255"
        ElseIf Val(ComboBox4.Text) < 0 Then
            ComboBox4.Text = "1"
        End If
        SaveSetting(regName, "linekind", "04", Val(ComboBox4.Text) - 1)
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        SaveSetting(regName, "linekind", "05", ComboBox5.SelectedIndex)
    End Sub

    Private Sub ComboBox5_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox5.KeyUp
        If Val(ComboBox5.Text) > 255 Then
            ComboBox5.Text = "255"
        ElseIf Val(ComboBox5.Text) < 0 Then
            ComboBox5.Text = "1"
        End If
        SaveSetting(regName, "linekind", "05", Val(ComboBox5.Text) - 1)
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        SaveSetting(regName, "linekind", "06", ComboBox6.SelectedIndex)
    End Sub

    Private Sub ComboBox6_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox6.KeyUp
        If Val(ComboBox6.Text) > 255 Then
            ComboBox6.Text = "255"
        ElseIf Val(ComboBox6.Text) < 0 Then
            ComboBox6.Text = "1"
        End If
        SaveSetting(regName, "linekind", "06", Val(ComboBox6.Text) - 1)
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        SaveSetting(regName, "linekind", "07", ComboBox7.SelectedIndex)
    End Sub

    Private Sub ComboBox7_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox7.KeyUp
        If Val(ComboBox7.Text) > 255 Then
            ComboBox7.Text = "255"
        ElseIf Val(ComboBox7.Text) < 0 Then
            ComboBox7.Text = "1"
        End If
        SaveSetting(regName, "linekind", "07", Val(ComboBox7.Text) - 1)
    End Sub

    ''' <summary>
    ''' Turns the click height into a colour index and applies it to the slot in picFlg. Below 13
    ''' gives 0; the bands 16–24, 28–36, 40–48, 52–60 and 64–72 give 1 to 5; anything past 75 gives
    ''' 6. For example, y = 30 gives 2, which is green.
    ''' </summary>
    Private Sub PictureBox17_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox17.MouseUp
        Dim colorNum As Short
        Dim posY As Short


        ' e.Y is measured from the palette's own top edge, so the bands hold wherever the Click
        ' handlers moved it.
        posY = e.Y

        ' A click in a gap such as y = 14 or 26 matches no branch and leaves colorNum at its
        ' initial 0, so red is applied and saved.
        If posY < 13 Then
            colorNum = 0
        ElseIf posY > 15 And posY < 25 Then
            colorNum = 1
        ElseIf posY > 27 And posY < 37 Then
            colorNum = 2
        ElseIf posY > 39 And posY < 49 Then
            colorNum = 3
        ElseIf posY > 51 And posY < 61 Then
            colorNum = 4
        ElseIf posY > 63 And posY < 73 Then
            colorNum = 5
        ElseIf posY > 75 Then
            colorNum = 6
        End If

        ' Each case sets the chosen colour as the BackColor of that slot's odd-numbered swatch and
        ' saves the index under the slot's key. Form12_Load later maps the saved index back
        ' through showColor.
        Select Case picFlg
            Case 1
                PictureBox1.BackColor = showColor(colorNum)
                SaveSetting(regName, "colerkind", "01", colorNum)
            Case 2
                PictureBox3.BackColor = showColor(colorNum)
                SaveSetting(regName, "colerkind", "02", colorNum)
            Case 3
                PictureBox5.BackColor = showColor(colorNum)
                SaveSetting(regName, "colerkind", "03", colorNum)
            Case 4
                PictureBox7.BackColor = showColor(colorNum)
                SaveSetting(regName, "colerkind", "04", colorNum)
            Case 5
                PictureBox9.BackColor = showColor(colorNum)
                SaveSetting(regName, "colerkind", "05", colorNum)
            Case 6
                PictureBox11.BackColor = showColor(colorNum)
                SaveSetting(regName, "colerkind", "06", colorNum)
            Case 7
                PictureBox13.BackColor = showColor(colorNum)
                SaveSetting(regName, "colerkind", "07", colorNum)
            Case 8
                PictureBox15.BackColor = showColor(colorNum)
                SaveSetting(regName, "colerkind", "08", colorNum)
        End Select

        ' Hiding the palette and showing all eight colour swatches undoes whichever swatch the
        ' Click handler hid, without having to know which one it was.
        PictureBox17.Visible = False

        PictureBox1.Visible = True
        PictureBox3.Visible = True
        PictureBox5.Visible = True
        PictureBox7.Visible = True
        PictureBox9.Visible = True
        PictureBox11.Visible = True
        PictureBox13.Visible = True
        PictureBox15.Visible = True
    End Sub

    ''' <summary>
    ''' Turns the click height on the width palette into a width from 1 to 7, using the same bands
    ''' as PictureBox17_MouseUp. It then redraws the slot's preview and saves the width under
    ''' widthkind.
    ''' </summary>
    Private Sub PictureBox18_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox18.MouseUp
        Dim myGraphics As Graphics
        Dim mypen As Pen
        Dim widthNum As Short
        Dim posY As Short


        posY = e.Y

        ' The bands are the same as in the colour palette, but they yield widths 1 to 7 instead of
        ' indexes from 0. A click in a gap leaves widthNum at 0, and that value is drawn and saved
        ' as the width.
        If posY < 13 Then
            widthNum = 1
        ElseIf posY > 15 And posY < 25 Then
            widthNum = 2
        ElseIf posY > 27 And posY < 37 Then
            widthNum = 3
        ElseIf posY > 39 And posY < 49 Then
            widthNum = 4
        ElseIf posY > 51 And posY < 61 Then
            widthNum = 5
        ElseIf posY > 63 And posY < 73 Then
            widthNum = 6
        ElseIf posY > 75 Then
            widthNum = 7
        End If

        ' Each case replaces the preview with a new bitmap, so a thicker earlier line does not
        ' stay behind the new one. The saved width is what Form12_Load uses as the pen width for
        ' this preview.
        Select Case picFlg
            Case 1
                'グラフィックスの設定
                With PictureBox2
                    .Image = New Bitmap(PictureBox2.Width, PictureBox2.Height)
                    myGraphics = Graphics.FromImage(.Image)
                    ' The Short width becomes the pen's Single width, so a choice of 3 draws a
                    ' 3-pixel line.
                    mypen = New Pen(Color.Black, widthNum)
                    myGraphics.DrawLine(mypen, 0, 6, 86, 6)
                    mypen.Dispose()
                End With
                SaveSetting(regName, "widthkind", "01", widthNum)
            Case 2
                'グラフィックスの設定
                With PictureBox4
                    .Image = New Bitmap(PictureBox4.Width, PictureBox4.Height)
                    myGraphics = Graphics.FromImage(.Image)
                    mypen = New Pen(Color.Black, widthNum)
                    myGraphics.DrawLine(mypen, 0, 6, 86, 6)
                    mypen.Dispose()
                End With
                SaveSetting(regName, "widthkind", "02", widthNum)
            Case 3
                'グラフィックスの設定
                With PictureBox6
                    .Image = New Bitmap(PictureBox6.Width, PictureBox6.Height)
                    myGraphics = Graphics.FromImage(.Image)
                    mypen = New Pen(Color.Black, widthNum)
                    myGraphics.DrawLine(mypen, 0, 6, 86, 6)
                    mypen.Dispose()
                End With
                SaveSetting(regName, "widthkind", "03", widthNum)
            Case 4
                'グラフィックスの設定
                With PictureBox8
                    .Image = New Bitmap(PictureBox8.Width, PictureBox8.Height)
                    myGraphics = Graphics.FromImage(.Image)
                    mypen = New Pen(Color.Black, widthNum)
                    myGraphics.DrawLine(mypen, 0, 6, 86, 6)
                    mypen.Dispose()
                End With
                SaveSetting(regName, "widthkind", "04", widthNum)
            Case 5
                'グラフィックスの設定
                With PictureBox10
                    .Image = New Bitmap(PictureBox10.Width, PictureBox10.Height)
                    myGraphics = Graphics.FromImage(.Image)
                    mypen = New Pen(Color.Black, widthNum)
                    myGraphics.DrawLine(mypen, 0, 6, 86, 6)
                    mypen.Dispose()
                End With
                SaveSetting(regName, "widthkind", "05", widthNum)
            Case 6
                'グラフィックスの設定
                With PictureBox12
                    .Image = New Bitmap(PictureBox12.Width, PictureBox12.Height)
                    myGraphics = Graphics.FromImage(.Image)
                    mypen = New Pen(Color.Black, widthNum)
                    myGraphics.DrawLine(mypen, 0, 6, 86, 6)
                    mypen.Dispose()
                End With
                SaveSetting(regName, "widthkind", "06", widthNum)
            Case 7
                'グラフィックスの設定
                With PictureBox14
                    .Image = New Bitmap(PictureBox14.Width, PictureBox14.Height)
                    myGraphics = Graphics.FromImage(.Image)
                    mypen = New Pen(Color.Black, widthNum)
                    myGraphics.DrawLine(mypen, 0, 6, 86, 6)
                    mypen.Dispose()
                End With
                SaveSetting(regName, "widthkind", "07", widthNum)
            Case 8
                'グラフィックスの設定
                With PictureBox16
                    .Image = New Bitmap(PictureBox16.Width, PictureBox16.Height)
                    myGraphics = Graphics.FromImage(.Image)
                    mypen = New Pen(Color.Black, widthNum)
                    myGraphics.DrawLine(mypen, 0, 6, 86, 6)
                    mypen.Dispose()
                End With
                SaveSetting(regName, "widthkind", "08", widthNum)
        End Select

        ' Showing all eight width previews again restores the one the Click handler hid.
        PictureBox18.Visible = False

        PictureBox2.Visible = True
        PictureBox4.Visible = True
        PictureBox6.Visible = True
        PictureBox8.Visible = True
        PictureBox10.Visible = True
        PictureBox12.Visible = True
        PictureBox14.Visible = True
        PictureBox16.Visible = True
    End Sub

    Private Sub PictureBox19_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PictureBox20_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        PictureBox19.Visible = True
    End Sub

    ''' <summary>
    ''' Maps a click on the background palette to index 0 to 4, using the same band edges as the
    ''' other palettes. The last band has no upper limit, so any y above 51 gives 4, and a gap click
    ''' leaves 0 (white). The choice is only saved, under "graph" and "backcolor", and the palette
    ''' is then hidden.
    ''' </summary>
    Private Sub PictureBox19_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox19.MouseUp
        Dim colorNum As Short
        Dim posY As Short

        posY = e.Y

        If posY < 13 Then
            colorNum = 0
        ElseIf posY > 15 And posY < 25 Then
            colorNum = 1
        ElseIf posY > 27 And posY < 37 Then
            colorNum = 2
        ElseIf posY > 39 And posY < 49 Then
            colorNum = 3
        ElseIf posY > 51 Then
            colorNum = 4
        End If

        SaveSetting(regName, "graph", "backcolor", colorNum)
        PictureBox19.Visible = False
    End Sub

    Private Sub PictureBox18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox18.Click

    End Sub

    Private Sub PictureBox17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox17.Click

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveSetting(regName, "output", "smorthing", True)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveSetting(regName, "output", "smorthing", False)
    End Sub

    Private Sub PictureBox19_Click_2(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox19.Click

    End Sub
End Class
