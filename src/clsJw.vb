''' <summary>
''' Reads a JW external-transformation text file, decoded as Shift_JIS, into the shared dxfElem
''' array, and writes that array back out in the same tag format. readJw walks the file line by
''' line. It tracks the current layer and colour from ly and lc tags, and hands each point, line,
''' arc or circle to a Read* helper that fills slot ec and then increments ec. writeJw calls
''' writeHeader to recreate the file, and each write* helper then reopens it in append mode for one
''' element. currentColor is shared between the writers, so an lc tag is written only when an
''' element's colour differs from the one last emitted.
''' </summary>
Public Class clsJw
    Private jwLines() As String
    ''' <summary>
    ''' Colour of the most recent lc tag written to the output; writeJw seeds it and every write*
    ''' helper updates it.
    ''' </summary>
    Private currentColor As Short

    Public Sub readJw(ByVal myfileName As String)

        ' Clearing happens before the read, so a file that cannot be opened still leaves an empty
        ' element list behind.
        dxfElem = Nothing : ec = 0 : verteCnt = 0

        Dim strTransitStr As String
        ' Code page 932 is Shift_JIS, the encoding the JW text is read in.
        Dim enc_SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim strlines() As String
        Dim intLineCNT As Short = 0
        Dim KK As Integer
        Dim strLayer As String, shoColor As Short
        Dim mySplitStr() As String
        Dim editID As String

        ' Any exception while reading is reported as a missing external-transformation setting,
        ' and nothing is parsed.
        Try
            strlines = System.IO.File.ReadAllLines(myfileName, enc_SJIS)
        Catch ex As Exception
            MsgBox("外部変形の設定をおこなって下さい", MsgBoxStyle.OkOnly, "JW設定")
            Exit Sub
        End Try

        ' The stored ID decides below whether the trial element cap applies; GetSetting returns
        ' the empty default when the key is absent, which keeps the cap in force.
        editID = GetSetting(regName, "editReg", "ID", "")

        For KK = 0 To strlines.Length - 1

            ' Tags beginning with "l", "c" or "p" are matched on two characters. Every other line
            ' is matched on its first character only, so a line starting with a space is a line
            ' segment.
            If Left(strlines(KK), 1) = "l" Or Left(strlines(KK), 1) = "c" Or Left(strlines(KK), 1) = "p" Then
                strTransitStr = Left(strlines(KK), 2)
            Else
                strTransitStr = Left(strlines(KK), 1)
            End If

            Select Case strTransitStr
                Case "ly"
                    ' The layer after ly and the colour after lc stay in force for every following
                    ' element until the next such tag; elements before any tag get an unset layer
                    ' and colour 0.
                    strLayer = strlines(KK).Substring(2)
                Case "lc"
                    ' A non-numeric colour makes CShort throw, and this method does not catch it.
                    shoColor = CShort(strlines(KK).Substring(2))
                Case "lc"
                    shoColor = CShort(strlines(KK).Substring(2))
                Case " "
                    ' Line records are a leading space followed by x1 y1 x2 y2, separated by
                    ' single spaces; for example " 0 0 10 5" stores a segment from (0,0) to
                    ' (10,5).
                    mySplitStr = strlines(KK).Substring(1).Split(" "c)
                    Call ReadLine(strLayer, "CONTINUOUS", shoColor, CDbl(mySplitStr(0)), CDbl(mySplitStr(1)), CDbl(mySplitStr(2)), CDbl(mySplitStr(3)))
                    intLineCNT = intLineCNT + 1
                Case "pt"
                    ' Substring(3) skips the tag and its space, so "pt 3 4" gives a point at
                    ' (3,4).
                    mySplitStr = strlines(KK).Substring(3).Split(" "c)
                    Call readPoint(strLayer, "CONTINUOUS", shoColor, CDbl(mySplitStr(0)), CDbl(mySplitStr(1)))
                    intLineCNT = intLineCNT + 1
                Case "ci"
                    mySplitStr = strlines(KK).Substring(3).Split(" "c)
                    ' Seven fields mean an arc: centre x, y, radius, and start and end angle in
                    ' degrees are read, and the last two fields are ignored; any other count is
                    ' read as a circle from the first three fields.
                    If mySplitStr.Length = 7 Then
                        Call ReadARC(strLayer, "CONTINUOUS", shoColor, CDbl(mySplitStr(0)), CDbl(mySplitStr(1)), CDbl(mySplitStr(2)), CDbl(mySplitStr(3)), CDbl(mySplitStr(4)))
                        intLineCNT = intLineCNT + 1
                    Else
                        Call ReadCircle(strLayer, "CONTINUOUS", shoColor, CDbl(mySplitStr(0)), CDbl(mySplitStr(1)), CDbl(mySplitStr(2)))
                        intLineCNT = intLineCNT + 1
                    End If
            End Select

            ' This runs after every line, so the read stops as soon as the count reaches limitCnt;
            ' with limitCnt 100 the loop exits right after the 100th element is stored.
            If editID <> "EDIT_ID_PLACEHOLDER" And limitCnt - 1 < intLineCNT Then
                MsgBox("試用中に扱える要素数は" + Str(limitCnt) + "個までです。" + vbCrLf + _
                       "読み込むファイルは" + Str(limitCnt) + "要素数以下の図面でお願いします" + vbCrLf + _
                       "途中までの読み込みになります　　・・・・すみません。", _
                       MsgBoxStyle.OkOnly, "試用中")
                Exit For
            ElseIf editID <> "EDIT_ID_PLACEHOLDER" And limitCnt - 1 < verteCnt Then
                MsgBox("試用中にポリラインの頂点数の" + Str(limitCnt) + "個を越えています" + vbCrLf + _
                       "グループ内の要素は読み込まれますが、途中までの読み込みになります" + vbCrLf + _
                       "　　・・・・すみません。", _
                        MsgBoxStyle.OkOnly, "試用中")
                Exit For
            End If


        Next

        ' calcRaito runs only after the loop, whether the loop finished or stopped at the trial
        ' cap.
        Dim raitoObj As New mainRead.clsMainRead
        Call raitoObj.calcRaito()


    End Sub


    ''' <summary>
    ''' Stores a point as fi 0 with start and end equal, so its bounds bx/by/tx/ty collapse onto the
    ''' point itself.
    ''' </summary>
    Sub readPoint(ByVal la As String, ByVal va As String, ByVal co As Short, _
                   ByVal sx As Double, ByVal sy As Double)

        ReDim Preserve dxfElem(ec)
        dxfElem(ec).fi = 0
        dxfElem(ec).la = la
        dxfElem(ec).va = va
        dxfElem(ec).co = co
        dxfElem(ec).sx = sx
        dxfElem(ec).sy = sy
        dxfElem(ec).ex = sx
        dxfElem(ec).ey = sy
        dxfElem(ec).bx = dxfElem(ec).sx
        dxfElem(ec).by = dxfElem(ec).sy
        dxfElem(ec).tx = dxfElem(ec).sx
        dxfElem(ec).ty = dxfElem(ec).sy
        ' ec always indexes the next free slot, so each Read* helper grows the array to ec and
        ' increments ec last.
        ec = ec + 1

    End Sub


    Private Sub ReadLine(ByVal la As String, ByVal va As String, ByVal co As Short, _
                   ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal ey As Double)

        ReDim Preserve dxfElem(ec)

        ' fi 1 marks a line; writeJw chooses the writer from this code.
        dxfElem(ec).fi = 1

        '基礎
        dxfElem(ec).la = la
        dxfElem(ec).va = va
        dxfElem(ec).co = co

        '座標
        dxfElem(ec).sx = sx
        dxfElem(ec).sy = sy
        dxfElem(ec).ex = ex
        dxfElem(ec).ey = ey

        Dim mtsObj As New commonCalc.clsCommonCalc
        Dim rectPt As rectPoint

        '計算
        dxfElem(ec).le = mtsObj.LenghtL(dxfElem(ec).sx, dxfElem(ec).sy, _
                                        dxfElem(ec).ex, dxfElem(ec).ey)

        ' Khantei receives dy first, then dx, and its result is stored as the line angle.
        dxfElem(ec).an = mtsObj.Khantei(dxfElem(ec).ey - dxfElem(ec).sy, _
                                        dxfElem(ec).ex - dxfElem(ec).sx)

        ' Midpoint of the segment; for example (0,0)-(10,4) gives (5,2).
        dxfElem(ec).mx = (dxfElem(ec).sx + dxfElem(ec).ex) / 2
        dxfElem(ec).my = (dxfElem(ec).sy + dxfElem(ec).ey) / 2

        rectPt = mtsObj.rectangSearchL(dxfElem(ec).sx, dxfElem(ec).sy, _
                                        dxfElem(ec).ex, dxfElem(ec).ey)
        dxfElem(ec).bx = rectPt.bx
        dxfElem(ec).by = rectPt.by
        dxfElem(ec).tx = rectPt.tx
        dxfElem(ec).ty = rectPt.ty

        ec = ec + 1

    End Sub


    ''' <summary>
    ''' Stores an arc as fi 2: the degree angles become radians and are adjusted by 2π steps before
    ''' the endpoints, length and bounds are derived from them.
    ''' </summary>
    Private Sub ReadARC(ByVal la As String, ByVal va As String, _
                        ByVal co As Short, ByVal cx As Double, ByVal cy As Double, _
                        ByVal ra As Double, ByVal sa As Double, ByVal ea As Double)

        ReDim Preserve dxfElem(ec)

        Dim mtsObj As New commonCalc.clsCommonCalc
        Dim rectPt As rectPoint

        '基礎
        dxfElem(ec).fi = 2
        dxfElem(ec).la = la
        dxfElem(ec).va = va
        dxfElem(ec).co = co

        '座標
        dxfElem(ec).cx = cx
        dxfElem(ec).cy = cy
        dxfElem(ec).ra = ra

        '角度交換
        dxfElem(ec).sa = sa * pie / 180
        dxfElem(ec).ea = ea * pie / 180

        Dim grpObj As Graphic.clsGraphic

        '※始点と終点が一致するならば、円と同じ扱い
        If dxfElem(ec).ea = 0 Then dxfElem(ec).ea = 6.283185307178

        ' Both angles negative: -90° to -30° becomes 270° to 330°, while -30° to -90° keeps sa and
        ' moves ea to 270°.
        If dxfElem(ec).sa < 0 And dxfElem(ec).ea < 0 Then
            If dxfElem(ec).sa < dxfElem(ec).ea Then
                dxfElem(ec).sa = dxfElem(ec).sa + 6.283185307178
                dxfElem(ec).ea = dxfElem(ec).ea + 6.283185307178
            Else
                dxfElem(ec).sa = dxfElem(ec).sa
                dxfElem(ec).ea = dxfElem(ec).ea + 6.283185307178
            End If
        End If

        ' Both non-negative with sa above ea: 300° to 30° becomes -60° to 30°, so ea ends up
        ' greater than sa.
        If dxfElem(ec).sa >= 0 And dxfElem(ec).ea > 0 Then
            If dxfElem(ec).sa > dxfElem(ec).ea Then
                dxfElem(ec).sa = dxfElem(ec).sa - 6.283185307178
                dxfElem(ec).ea = dxfElem(ec).ea
            End If
        End If

        ' For example, -90° to 300° becomes 270° to 300°, while -30° to 90° is left as is.
        If dxfElem(ec).sa < 0 And dxfElem(ec).ea > 0 Then
            If dxfElem(ec).sa + 6.283185307178 < dxfElem(ec).ea Then
                dxfElem(ec).sa = dxfElem(ec).sa + 6.283185307178
                dxfElem(ec).ea = dxfElem(ec).ea
            Else
                dxfElem(ec).sa = dxfElem(ec).sa
                dxfElem(ec).ea = dxfElem(ec).ea
            End If
        End If

        ' For example, 30° to -90° becomes 30° to 270°.
        If dxfElem(ec).sa >= 0 And dxfElem(ec).ea < 0 Then
            dxfElem(ec).sa = dxfElem(ec).sa
            dxfElem(ec).ea = dxfElem(ec).ea + 6.283185307178
        End If

        grpObj = New Graphic.clsGraphic

        '計算
        dxfElem(ec).sx = grpObj.zahyouX(dxfElem(ec).sa, dxfElem(ec).ra, dxfElem(ec).cx)
        dxfElem(ec).sy = grpObj.zahyouY(dxfElem(ec).sa, dxfElem(ec).ra, dxfElem(ec).cy)
        dxfElem(ec).ex = grpObj.zahyouX(dxfElem(ec).ea, dxfElem(ec).ra, dxfElem(ec).cx)
        dxfElem(ec).ey = grpObj.zahyouY(dxfElem(ec).ea, dxfElem(ec).ra, dxfElem(ec).cy)

        ' LenghtARC takes the adjusted sa and ea, so the adjustments above feed directly into the
        ' stored length.
        dxfElem(ec).le = mtsObj.LenghtARC(dxfElem(ec).sa, dxfElem(ec).ea, dxfElem(ec).ra)

        rectPt = mtsObj.rectangSearchA(dxfElem(ec).cx, dxfElem(ec).cy, _
                            dxfElem(ec).ra, dxfElem(ec).sa, dxfElem(ec).ea)
        dxfElem(ec).bx = rectPt.bx
        dxfElem(ec).by = rectPt.by
        dxfElem(ec).tx = rectPt.tx
        dxfElem(ec).ty = rectPt.ty

        ' rx/ry/rw/rh describe the full circle's square from rectangSearchC, while bx to ty hold
        ' the arc's own bounds from rectangSearchA.
        rectPt = mtsObj.rectangSearchC(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra)
        dxfElem(ec).rx = rectPt.bx
        dxfElem(ec).ry = rectPt.ty
        dxfElem(ec).rw = dxfElem(ec).ra * 2
        dxfElem(ec).rh = dxfElem(ec).ra * 2

        ec = ec + 1

    End Sub


    ''' <summary>
    ''' Stores a circle as fi 3 with start and end both at (cx + r, cy); for example, centre (0,0)
    ''' and radius 5 gives (5,0).
    ''' </summary>
    Private Sub ReadCircle(ByVal la As String, ByVal va As String, ByVal co As Short, ByVal cx As Double, _
                          ByVal cy As Double, ByVal ra As Double)

        ReDim Preserve dxfElem(ec)

        Dim mtsObj As New commonCalc.clsCommonCalc
        Dim rectPt As rectPoint

        '基礎
        dxfElem(ec).fi = 3
        dxfElem(ec).la = la
        dxfElem(ec).va = va
        dxfElem(ec).co = co

        '座標
        dxfElem(ec).cx = cx
        dxfElem(ec).cy = cy
        dxfElem(ec).ra = ra

        '計算始点
        dxfElem(ec).sx = dxfElem(ec).cx + dxfElem(ec).ra
        dxfElem(ec).sy = dxfElem(ec).cy
        dxfElem(ec).ex = dxfElem(ec).cx + dxfElem(ec).ra
        dxfElem(ec).ey = dxfElem(ec).cy

        '計算
        dxfElem(ec).le = dxfElem(ec).ra * 2 * pie

        rectPt = mtsObj.rectangSearchC(dxfElem(ec).cx, dxfElem(ec).cy, _
                                                                        dxfElem(ec).ra)
        dxfElem(ec).bx = rectPt.bx
        dxfElem(ec).by = rectPt.by
        dxfElem(ec).tx = rectPt.tx
        dxfElem(ec).ty = rectPt.ty

        ' The same rectangSearchC result fills both the bx to ty bounds and the rx/ry/rw/rh set.
        dxfElem(ec).rx = rectPt.bx
        dxfElem(ec).ry = rectPt.ty
        dxfElem(ec).rw = dxfElem(ec).ra * 2
        dxfElem(ec).rh = dxfElem(ec).ra * 2

        ec = ec + 1

    End Sub


    '■JW書き込み
    Sub writeJw(ByVal myfileName As String)

        Dim KK As Integer
        ' Seeding from the first element makes the header's lc tag match it; dxfElem(0) is read
        ' even when ec is 0, so at least one element must exist.
        currentColor = dxfElem(0).co

        ' The header is written first because it recreates the file; every later writer appends to
        ' it.
        Call writeHeader(myfileName)

        For KK = 0 To ec - 1

            ' Elements with a negative gr are skipped.
            If Not dxfElem(KK).gr < 0 Then

                ' Only the last decimal digit of fi picks the writer; for example, fi 12 gives 12
                ' - 1*10 = 2 and is written as an arc.
                Select Case dxfElem(KK).fi - Int(dxfElem(KK).fi / 10) * 10
                    Case 0
                        Call writePoint(dxfElem(KK).la, dxfElem(KK).va, dxfElem(KK).co, dxfElem(KK).sx, dxfElem(KK).sy, myfileName)
                    Case 1
                        Call writeLine(dxfElem(KK).la, dxfElem(KK).va, dxfElem(KK).co, dxfElem(KK).sx, dxfElem(KK).sy, _
                                                dxfElem(KK).ex, dxfElem(KK).ey, myfileName)
                                    'layer,varaiety, colors, 始点x,y, 終点x,y
                    Case 2
                        ' Angles go back from radians to degrees for the file.
                        Call writeArc(dxfElem(KK).la, dxfElem(KK).va, dxfElem(KK).co, dxfElem(KK).cx, dxfElem(KK).cy, _
                                        dxfElem(KK).ra, dxfElem(KK).sa * 180 / pie, dxfElem(KK).ea * 180 / pie, myfileName)
                                    'layer,varaiety, colors, 中心点x,y, 半径, 始点角度, 終点角度
                    Case 3
                        Call writeCircle(dxfElem(KK).la, dxfElem(KK).va, dxfElem(KK).co, dxfElem(KK).cx, dxfElem(KK).cy, _
                                   dxfElem(KK).ra, myfileName)
                                    'layer,varaiety, colors, 中心点x,y, 半径
                End Select


            End If


        Next KK


    End Sub


    '■ヘッダー
    Private Sub writeHeader(ByVal fileNmae As String)

        ' Opened with append False, so an existing file is truncated; the header is the fixed
        ' tags, an lc tag from currentColor, and a closing "#".
        Dim objWrit As New System.IO.StreamWriter(fileNmae, False, System.Text.Encoding.Default)

        objWrit.Write("hk 0")
        objWrit.Write(vbCrLf + "hs 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1")
        objWrit.Write(vbCrLf + "hcw 2 2.5 3 4 5 6 7 8 9 10")
        objWrit.Write(vbCrLf + "hch 2 2.5 3 4 5 6 7 8 9 10")
        objWrit.Write(vbCrLf + "hcd 0 0 0.5 0.5 0.5 0.5 1 1 1 1")
        objWrit.Write(vbCrLf + "hcc      1      1      2      2      3      3      4      4      5      5")
        objWrit.Write(vbCrLf + "hp1   0 3.14550264550269")
        objWrit.Write(vbCrLf + "lg0")
        objWrit.Write(vbCrLf + "ly1")
        objWrit.Write(vbCrLf + "lc" + currentColor.ToString)
        objWrit.Write(vbCrLf + "cn3")
        objWrit.Write(vbCrLf + "cn""""$<ＭＳ ゴシック>")
        objWrit.Write(vbCrLf + "#")

        objWrit.Close()

    End Sub


    '■点書き込み
    Private Sub writePoint(ByVal Layor As String, ByVal Varaiety As String, _
                    ByVal Color As Integer, ByVal firstX As Double, ByVal firstY As Double, ByVal fileNmae As String)

        ' Each writer opens its own append-mode stream for a single element and closes it before
        ' returning.
        Dim objWrit As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

        ' An lc tag is emitted only on a colour change; for example, colours 1, 1, 3 add a single
        ' lc3 before the third element.
        If currentColor <> Color Then
            currentColor = CShort(Color)
            objWrit.Write(vbCrLf + "lc" + currentColor.ToString)
        End If

        objWrit.Write(vbCrLf + "pt " + numberTrim(firstX, 13) + " " + numberTrim(firstY, 13))

        objWrit.Close()

    End Sub


    '■線書き込み
    Private Sub writeLine(ByVal Layor As String, ByVal Varaiety As String, _
                    ByVal Color As Integer, ByVal firstX As Double, ByVal firstY As Double, _
                    ByVal secondX As Double, ByVal secondY As Double, ByVal fileNmae As String)

        Dim objWrit As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

        If currentColor <> Color Then
            currentColor = CShort(Color)
            objWrit.Write(vbCrLf + "lc" + currentColor.ToString)
        End If

        ' A leading space plus four numbers is the same layout readJw parses as a line, with each
        ' coordinate rounded to 13 places by numberTrim.
        objWrit.Write(vbCrLf + " " + numberTrim(firstX, 13) + " " + numberTrim(firstY, 13) + _
                               " " + numberTrim(secondX, 13) + " " + numberTrim(secondY, 13))

        objWrit.Close()
    End Sub


    '■円書き込み
    Sub writeCircle(ByVal Layor As String, ByVal Varaiety As String, _
            ByVal Color As Integer, ByVal centpointX As Double, ByVal centpointY As Double, _
            ByVal c_Rad As Double, ByVal fileNmae As String)

        Dim objWrit As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

        If currentColor <> Color Then
            currentColor = CShort(Color)
            objWrit.Write(vbCrLf + "lc" + currentColor.ToString)
        End If

        ' Three numbers after ci are not seven fields, so readJw reads this record back as a
        ' circle.
        objWrit.Write(vbCrLf + "ci " + numberTrim(centpointX, 13) + " " + numberTrim(centpointY, 13) + _
                            " " + numberTrim(c_Rad, 13))

        objWrit.Close()

    End Sub


    '■円弧書き込み
    Private Sub writeArc(ByVal Layor As String, ByVal Varaiety As String, _
                    ByVal Color As Integer, ByVal centpointX As Double, ByVal centpointY As Double, _
                    ByVal c_Rad As Double, ByVal a_Sta As Double, ByVal a_End As Double, ByVal fileNmae As String)

        Dim objWrit As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

        If currentColor <> Color Then
            currentColor = CShort(Color)
            objWrit.Write(vbCrLf + "lc" + currentColor.ToString)
        End If

        ' The trailing " 1 0" makes seven fields, so readJw reads this record back as an arc.
        objWrit.Write(vbCrLf + "ci " + numberTrim(centpointX, 13) + " " + numberTrim(centpointY, 13) + _
                                                    " " + numberTrim(c_Rad, 13) + " " + numberTrim(a_Sta, 13) + _
                                                    " " + numberTrim(a_End, 13) + " 1 0")

        objWrit.Close()

    End Sub


    '■JWファイルのフッダー
    Sub writeFooter(ByVal fileNmae As String)

        ' Appends to the existing file; writeJw does not call this method.
        Dim objWrit As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

        objWrit.Write(vbCrLf + "ENDSEC")
        objWrit.Write(vbCrLf + "0")
        objWrit.Write(vbCrLf + "ENDSEC")
        objWrit.Write(vbCrLf + "  0")
        objWrit.Write(vbCrLf + "EOF")

        objWrit.Close()

    End Sub


    '■小数点第○位を丸める
    Function numberTrim(ByVal originNbr As Double, ByVal figureNum As Short) As String

        ' Rounding is done on a Decimal; for example, 0.12345678901235 at 13 places becomes
        ' 0.1234567890124, because the 14th digit 5 rounds away from zero; CDec throws
        ' OverflowException for values outside Decimal's range.
        Dim decNbr As Decimal = CDec(originNbr)

        Return CStr(System.Math.Round(decNbr, figureNum, MidpointRounding.AwayFromZero))

    End Function

End Class
