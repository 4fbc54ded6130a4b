' Loads a DXF drawing into the shared element array dxfElem, scales the picture to fit it, and
' builds numeric labels out of stored glyph records. readDxf reads the file line by line and hands
' each POINT, POLYLINE, LINE, ARC or CIRCLE entity to a reader. Each reader fills dxfElem(ec) and
' then increments the shared counter ec. After loading, calcRaito sets picData's scale and margins
' from the extent of elements 0 to ec-1, and zeroModi copies the elements into grElm shifted to
' that extent's origin. readLetter appends the line, arc and circle elements of each digit glyph
' to the same array through readPosition and doModify, so ec and dxfElem must be consistent before
' it is called.
Imports System.IO

Module mainRead
    '読み込む領域が見えるかどうか
    Private Structure poleExp
        Dim x As Double
        Dim y As Double
        Dim ex As Boolean
    End Structure

    ''' <summary>
    ''' Every reader shares ec, dxfElem, verteCnt, picData, grElm, letterCont and le with the rest
    ''' of the program, so each call changes global drawing state rather than returning a result.
    ''' </summary>
    Public Class clsMainRead

        Private Structure numberPos
            Dim sn As Short
            Dim en As Short
        End Structure

        ''' <summary>
        ''' Opens the file with the system default encoding and reads it to the end, writing each
        ''' line to debug output. Returns the number of lines read, which is 0 for an empty file.
        ''' </summary>
        Public Function getFileLines(ByVal tergrtName As String) As Integer
            Dim s As String
            Dim lineCnt As Integer
            Dim fil As New StreamReader(tergrtName, System.Text.Encoding.Default)
            Do Until fil.Peek = -1
                s = fil.ReadLine()
                '読み込み処理
                Debug.WriteLine(s)
                lineCnt = lineCnt + 1
            Loop
            fil.Close()
            getFileLines = lineCnt
        End Function

        ''' <summary>
        ''' Clears dxfElem and resets ec, verteCnt and the element count gCnt, then scans the file
        ''' one line at a time for entity names. A matching reader consumes that entity's
        ''' group-code/value pairs, including the closing code 0 line. The next line the main loop
        ''' reads is therefore the next entity's name.
        ''' </summary>
        Public Sub readDxf(ByVal myfileName As String)
            Dim dxfStr As String
            Dim gCnt As Short
            Dim p As String
            Erase dxfElem
            ec = 0
            verteCnt = 0
            gCnt = 0
            ' The trial limits below are skipped only when the stored editReg/ID setting under
            ' regName equals "REGISTRATION_KEY"; a missing setting yields the empty default and
            ' the limits apply.
            p = GetSetting(regName, "editReg", "ID", "")
            ' POLYLINE entities are read by clsPolyTask and not by this class, using the same open
            ' file number Fun.
            Dim clsPoly As New PolyTask.clsPolyTask
            Dim Fun As Short
            Fun = FreeFile()
            FileOpen(Fun, myfileName, OpenMode.Input)
            Do Until EOF(Fun)
                dxfStr = LineInput(Fun)
                Select Case dxfStr
                    Case "POINT"
                        readPoint(Fun)
                        gCnt = gCnt + 1
                    Case "POLYLINE"
                        Call clsPoly.readPolyline(Fun)
                        gCnt = gCnt + 1
                    Case "LINE"
                        Call ReadLine(Fun)
                        gCnt = gCnt + 1
                    Case "ARC"
                        Call ReadARC(Fun)
                        gCnt = gCnt + 1
                    Case "CIRCLE"
                        Call ReadCircle(Fun)
                        gCnt = gCnt + 1
                    ' TEXT is matched, but nothing is read and gCnt is not increased, so its pairs
                    ' fall through to the main loop as unmatched lines.
                    Case "TEXT"

                End Select
                ' With limitCnt = 100, the check trips once gCnt reaches 100, after the 100th
                ' counted entity is stored. The loop stops there, so the drawing is only partly
                ' loaded.
                If p <> "REGISTRATION_KEY" And gCnt > limitCnt - 1 Then
                    MsgBox("試用中に扱える要素数は" + Str(limitCnt) + "個までです。" + vbNewLine + _
                    "読み込むファイルは" + Str(limitCnt) + "要素数以下の図面でお願いします" + vbNewLine + _
                    "途中までの読み込みになります　　・・・・すみません。", MsgBoxStyle.OkOnly, "試用中")
                    Exit Do
                End If

                ' verteCnt is reset above and no reader in this class changes it, so this check
                ' depends on what readPolyline adds to it.
                If p <> "REGISTRATION_KEY" And verteCnt > limitCnt - 1 Then
                    MsgBox("試用中にポリラインの頂点数の" + Str(limitCnt) + "個を越えています" + vbNewLine + _
                    "グループ内の要素は読み込まれますが、途中までの読み込みになります" + vbNewLine + _
                    "　　・・・・すみません。", MsgBoxStyle.OkOnly, "試用中")
                    Exit Do
                End If
            Loop
            Debug.WriteLine("ファイルの最後まで読み終えました")
            FileClose(Fun)
            ' The view is fitted only after the whole loop, so every loaded element counts toward
            ' the extent.
            calcRaito()

        End Sub

        ''' <summary>
        ''' Fits the drawing extent into picData with a 30-unit margin and stores the scale in re
        ''' and the offsets in mx and my. It sets no return value.
        ''' </summary>
        Public Function calcRaito() As Single
            Dim rr As Single
            Dim Hr As Single
            Dim sr As Single
            Dim retrect As limAeraElm
            Dim offset As Short = 30
            Dim clsComCal As commonCalc.clsCommonCalc
            ' With no elements loaded, picData keeps its previous scale and offsets.
            If ec = 0 Then

            Else
                clsComCal = New commonCalc.clsCommonCalc
                retrect = clsComCal.ruberCalc(0, ec - 1)
                ' A zero-width extent would divide by zero below, so the method leaves picData
                ' unchanged.
                If retrect.rw = 0 Then Exit Function
                rr = retrect.rh / retrect.rw

                ' Hr is the picture's height-to-width ratio after removing the margin, and rr is
                ' the same ratio for the drawing.
                Hr = (picData.hi - offset) / (picData.wi - offset)
                sr = Hr
                ' When the picture is relatively flatter than the drawing, height limits the scale
                ' and the drawing is centred horizontally. Example: wi=430, hi=330, and a 100x100
                ' extent give Hr=300/400=0.75 < rr=1. Then re=300/100=3, my=-17, and
                ' mx=17+(400-300)/2=67.
                If sr < rr Then
                    picData.re = (picData.hi - offset) / retrect.rh
                    picData.my = -(offset / 2 + 2)
                    picData.mx = offset / 2 + 2 + (picData.wi - offset - retrect.rw * picData.re) / 2
                Else
                    ' Otherwise width limits the scale: the left margin is fixed at 17 and the
                    ' drawing is centred vertically through my, which is negative.
                    picData.re = (picData.wi - offset) / retrect.rw
                    picData.mx = offset / 2 + 2
                    picData.my = -(offset / 2 + 2) - (picData.hi - offset - retrect.rh * picData.re) / 2
                End If
            End If
        End Function

        ''' <summary>
        ''' Copies each element into grElm with its coordinates moved so that the extent's ix,iy
        ''' corner becomes the origin. Sizes rw and rh are copied unchanged because a shift does not
        ''' alter them.
        ''' </summary>
        Public Sub zeroModi()
            Dim i As Long
            Dim retrect As limAeraElm
            Dim clsComCal As New commonCalc.clsCommonCalc
            retrect = clsComCal.ruberCalc(0, ec - 1)

            ' Both arrays get ec+1 slots, one more than the elements copied; regrElm is only
            ' resized here and not filled.
            ReDim Preserve grElm(ec)
            ReDim Preserve regrElm(ec)
            For i = 0 To ec - 1
                ' Only the last decimal digit of fi picks the case: fi=12 gives 12-1*10=2 and is
                ' treated as an arc. Points (0) move only the start, lines (1) move start and end,
                ' arcs (2) also move the enclosing square and centre, and circles (3) move only
                ' the square and centre.
                Select Case dxfElem(i).fi - Int(dxfElem(i).fi / 10) * 10
                    Case 0
                        grElm(i).sx = dxfElem(i).sx - retrect.ix
                        grElm(i).sy = dxfElem(i).sy - retrect.iy
                    Case 1
                        grElm(i).sx = dxfElem(i).sx - retrect.ix
                        grElm(i).sy = dxfElem(i).sy - retrect.iy
                        grElm(i).ex = dxfElem(i).ex - retrect.ix
                        grElm(i).ey = dxfElem(i).ey - retrect.iy
                    Case 2
                        grElm(i).sx = dxfElem(i).sx - retrect.ix
                        grElm(i).sy = dxfElem(i).sy - retrect.iy
                        grElm(i).ex = dxfElem(i).ex - retrect.ix
                        grElm(i).ey = dxfElem(i).ey - retrect.iy
                        grElm(i).rx = dxfElem(i).rx - retrect.ix
                        grElm(i).ry = dxfElem(i).ry - retrect.iy
                        grElm(i).rw = dxfElem(i).rw
                        grElm(i).rh = dxfElem(i).rh
                        grElm(i).cx = dxfElem(i).cx - retrect.ix
                        grElm(i).cy = dxfElem(i).cy - retrect.iy
                    Case 3
                        grElm(i).rx = dxfElem(i).rx - retrect.ix
                        grElm(i).ry = dxfElem(i).ry - retrect.iy
                        grElm(i).rw = dxfElem(i).rw
                        grElm(i).rh = dxfElem(i).rh
                        grElm(i).cx = dxfElem(i).cx - retrect.ix
                        grElm(i).cy = dxfElem(i).cy - retrect.iy
                End Select
            Next

        End Sub

        ''' <summary>
        ''' Stores the rounded number as a text label in letterCont(le) at the given midpoint and
        ''' then advances le. It builds no geometry. Only the vh flag depends on verOrhorFlg; every
        ''' branch places the label at midposX, midposY.
        ''' </summary>
        Public Sub readLetterPos_(ByVal dimentionNum As Double, ByVal midposX As Double, ByVal midposY As Double, ByVal verOrhorFlg As Boolean)
            Dim Keta As Short
            Dim fileStr As String
            Dim tate As Single
            Dim yoko As Single
            Dim fileContents As modFile.clsFiler
            Dim clsPath As mdlHPGL.clsHpgl
            Dim gTate As Short
            Dim gYoko As Short
            Dim offYpos As Single
            ' letterCont grows to le+1 slots so index le is free for this label.
            ReDim Preserve letterCont(le)
            clsPath = New mdlHPGL.clsHpgl
            fileContents = New modFile.clsFiler
            gTate = 2
            gYoko = 2
            yoko = 0
            tate = 0

            fileStr = Trim(Str(dimentionNum))
            With New mdlHPGL.clsHpgl
                fileStr = .clcRound(fileStr, 2, 2, True)
            End With
            'フォントの中心点を中央に移動移動してから計算

            letterCont(le).le = fileStr
            Keta = Len(fileStr)

            If Not verOrhorFlg Then
                letterCont(le).vh = False
                If Keta Mod 2 = 0 Then
                    letterCont(le).sx = midposX
                    letterCont(le).sy = midposY
                Else
                    letterCont(le).sx = midposX
                    letterCont(le).sy = midposY
                End If
            Else
                letterCont(le).vh = True
                offYpos = gTate + tate / 2
                If Keta Mod 2 = 0 Then
                    letterCont(le).sy = midposY
                    letterCont(le).sx = midposX
                Else
                    letterCont(le).sy = midposY
                    letterCont(le).sx = midposX
                End If
            End If
            le = le + 1
        End Sub

        ''' <summary>
        ''' Draws a number by copying glyph records from dimention.dll into dxfElem, one glyph per
        ''' character, spaced 7 units apart (gYoko 2 plus ysize 5) and centred on the midpoint.
        ''' </summary>
        Public Sub readLetter(ByVal dimentionNum As Double, ByVal midposX As Double, ByVal midposY As Double, ByVal verOrhorFlg As Boolean)
            Dim strPath As String
            Dim fileStr As String
            Dim i As Short
            Dim Keta As Short
            Dim ysize As Single
            Dim xsize As Single
            Dim X1 As numberPos
            Dim tate As Single
            Dim yoko As Single
            Dim fileContents As modFile.clsFiler
            Dim clsPath As mdlHPGL.clsHpgl
            Dim gTate As Short
            Dim gYoko As Short
            Dim offXpos As Single
            Dim offYpos As Single
            clsPath = New mdlHPGL.clsHpgl
            fileContents = New modFile.clsFiler
            gTate = 2
            gYoko = 2
            xsize = 9.5
            ysize = 5

            fileStr = Trim(Str(dimentionNum))
            With New mdlHPGL.clsHpgl
                fileStr = .clcRound(fileStr, 2, 2, True)
            End With
            Keta = Len(fileStr)

            ' The file opens as number 1 with 252-byte records. readPosition reads through that
            ' fixed number, so the file must stay open until every character is placed.
            strPath = fileContents.GetAppPath + "dimention.dll"
            FileOpen(1, strPath, OpenMode.Random, , , 252)
            ' Each glyph record is read into the free slot at ec, and doModify keeps one free
            ' slot after every element it adds. The last free slot is dropped at the end.
            ReDim Preserve dxfElem(ec)
            If Not verOrhorFlg Then

                ' When the flag is False, glyphs use the keys ending in "a". They are stacked
                ' along Y and shifted 6.75 (gTate 2 plus half of xsize 9.5) toward negative X.
                offYpos = gTate + xsize / 2
                ' For an even count the glyphs sit at half steps on either side of the centre.
                ' With 4 characters, the first loop gives offsets -10.5 and -3.5, and the second
                ' gives 3.5 and 10.5. yoko walks the string left to right across both loops.
                If Keta Mod 2 = 0 Then
                    yoko = 1
                    For i = Keta / 2 - 1 To 0 Step -1
                        offXpos = -(gYoko + ysize) * (i + 0.5)
                        Call readPosition("h" + Mid(fileStr, yoko, 1) + ("a"), (midposX - offYpos), (midposY + offXpos))
                        yoko = yoko + 1
                    Next
                    For i = 0 To Keta / 2 - 1
                        offXpos = (gYoko + ysize) * (i + 0.5)
                        Call readPosition("h" + Mid(fileStr, yoko, 1) + "a", (midposX - offYpos), (midposY + offXpos))
                        yoko = yoko + 1
                    Next
                Else
                    yoko = 1
                    ' For an odd count the middle glyph sits on the centre. With 3 characters, i
                    ' runs -1, 0, 1, giving offsets -7, 0 and 7.
                    For i = -(Keta - 1) / 2 To (Keta - 1) / 2
                        offXpos = (gYoko + ysize) * i
                        Call readPosition("h" + Mid(fileStr, yoko, 1) + ("a"), (midposX - offYpos), (midposY + offXpos))
                        yoko = yoko + 1
                    Next
                End If

            Else
                ' When the flag is True, glyphs use the keys without "a", spread along X, and
                ' shift 6.75 toward positive Y; the spacing is the same as the other branch.
                offXpos = gTate + xsize / 2
                If Keta Mod 2 = 0 Then
                    yoko = 1
                    For i = Keta / 2 - 1 To 0 Step -1
                        offYpos = -(gYoko + ysize) * (i + 0.5)
                        Call readPosition("h" + Mid(fileStr, yoko, 1), (midposX + offYpos), (midposY + offXpos))
                        yoko = yoko + 1
                    Next
                    For i = 0 To Keta / 2 - 1
                        offYpos = (gYoko + ysize) * (i + 0.5)
                        Call readPosition("h" + Mid(fileStr, yoko, 1), (midposX + offYpos), (midposY + offXpos))
                        yoko = yoko + 1
                    Next
                Else
                    yoko = 1
                    For i = -(Keta - 1) / 2 To (Keta - 1) / 2
                        offYpos = (gYoko + ysize) * i
                        Call readPosition("h" + Mid(fileStr, yoko, 1), (midposX + offYpos), (midposY + offXpos))
                        yoko = yoko + 1
                    Next
                End If
            End If
            ' Trims the free slot left after the last added element, so the array again ends at
            ' index ec-1.
            ReDim Preserve dxfElem(ec - 1)
            FileClose(1)
        End Sub

        ''' <summary>
        ''' Moves a glyph element read into dxfElem(indexNo) by modifyX, modifyY, recomputes its
        ''' derived values, and advances ec for lines, arcs and circles. Callers pass ec as indexNo,
        ''' so each new element lands in the next slot.
        ''' </summary>
        Private Sub doModify(ByVal indexNo As Short, ByVal modifyX As Double, ByVal modifyY As Double)
            Dim clsComCal As commonCalc.clsCommonCalc
            Dim clsGraphic As Graphic.clsGraphic
            Dim srec As rectPoint
            Dim erec As rectPoint
            Dim crec As rectPoint
            clsComCal = New commonCalc.clsCommonCalc
            clsGraphic = New Graphic.clsGraphic

            ' Grows the array to ec+1 before ec advances, so the slot that becomes the new ec
            ' already exists for the next FileGet.
            ReDim Preserve dxfElem(ec + 1)
            ' Start, end and centre all shift together; arc endpoints are recomputed afterwards
            ' from the shifted centre.
            dxfElem(indexNo).sx = dxfElem(indexNo).sx + modifyX
            dxfElem(indexNo).sy = dxfElem(indexNo).sy + modifyY
            dxfElem(indexNo).ex = dxfElem(indexNo).ex + modifyX
            dxfElem(indexNo).ey = dxfElem(indexNo).ey + modifyY
            dxfElem(indexNo).cx = dxfElem(indexNo).cx + modifyX
            dxfElem(indexNo).cy = dxfElem(indexNo).cy + modifyY

            ' Here fi is used directly, without the last-digit reduction: fi=1 is a line, 2 an arc
            ' and 3 a circle. A point (fi=0) gives -1, matches no case, and leaves ec unchanged,
            ' so the next glyph record overwrites it.
            Select Case dxfElem(indexNo).fi - 1
                Case 0
                    ' Length, angle and midpoint are computed the same way as in ReadLine; Khantei
                    ' receives dy first and then dx.
                    dxfElem(indexNo).le = clsComCal.LenghtL(dxfElem(indexNo).sx, dxfElem(indexNo).sy, _
                    dxfElem(indexNo).ex, dxfElem(indexNo).ey)
                    dxfElem(indexNo).an = clsComCal.Khantei(dxfElem(indexNo).ey - dxfElem(indexNo).sy, _
                    dxfElem(indexNo).ex - dxfElem(indexNo).sx)
                    dxfElem(indexNo).mx = (dxfElem(indexNo).sx + dxfElem(indexNo).ex) / 2
                    dxfElem(indexNo).my = (dxfElem(indexNo).sy + dxfElem(indexNo).ey) / 2
                    srec = clsComCal.rectangSearchL(dxfElem(ec).sx, dxfElem(ec).sy, _
                        dxfElem(ec).ex, dxfElem(ec).ey)
                    dxfElem(indexNo).bx = srec.bx
                    dxfElem(indexNo).by = srec.by
                    dxfElem(indexNo).tx = srec.tx
                    dxfElem(indexNo).ty = srec.ty
                    ec = ec + 1
                Case 1
                    ' Arc endpoints come from the stored angles sa and ea, the radius, and the
                    ' moved centre.
                    dxfElem(indexNo).sx = clsGraphic.zahyouX(dxfElem(indexNo).sa, _
                            dxfElem(indexNo).ra, dxfElem(indexNo).cx)
                    dxfElem(indexNo).sy = clsGraphic.zahyouY(dxfElem(indexNo).sa, _
                            dxfElem(indexNo).ra, dxfElem(indexNo).cy)
                    dxfElem(indexNo).ex = clsGraphic.zahyouX(dxfElem(indexNo).ea, _
                            dxfElem(indexNo).ra, dxfElem(indexNo).cx)
                    dxfElem(indexNo).ey = clsGraphic.zahyouY(dxfElem(indexNo).ea, _
                            dxfElem(indexNo).ra, dxfElem(indexNo).cy)
                    dxfElem(indexNo).le = clsComCal.LenghtARC(dxfElem(indexNo).sa, dxfElem(indexNo).ea, dxfElem(indexNo).ra)
                    erec = clsComCal.rectangSearchA(dxfElem(indexNo).cx, dxfElem(indexNo).cy, _
                            dxfElem(indexNo).ra, dxfElem(indexNo).sa, dxfElem(indexNo).ea)
                    dxfElem(indexNo).bx = erec.bx
                    dxfElem(indexNo).by = erec.by
                    dxfElem(indexNo).tx = erec.tx
                    dxfElem(indexNo).ty = erec.ty
                    ' rx and ry are the left and top of the full circle's bounding square, which
                    ' is 2*ra on each side.
                    erec = clsComCal.rectangSearchC(dxfElem(indexNo).cx, dxfElem(indexNo).cy, dxfElem(indexNo).ra)

                    dxfElem(indexNo).rx = erec.bx
                    dxfElem(indexNo).ry = erec.ty
                    dxfElem(indexNo).rw = dxfElem(indexNo).ra * 2
                    dxfElem(indexNo).rh = dxfElem(indexNo).ra * 2
                    ec = ec + 1
                Case 2
                    ' For a circle both the bounding box and the square come from the same
                    ' rectangSearchC result.
                    crec = clsComCal.rectangSearchC(dxfElem(indexNo).cx, dxfElem(indexNo).cy, _
                    dxfElem(indexNo).ra)

                    dxfElem(indexNo).bx = crec.bx
                    dxfElem(indexNo).by = crec.by
                    dxfElem(indexNo).tx = crec.tx
                    dxfElem(indexNo).ty = crec.ty
                    dxfElem(indexNo).rx = crec.bx
                    dxfElem(indexNo).ry = crec.ty
                    dxfElem(indexNo).rw = dxfElem(indexNo).ra * 2
                    dxfElem(indexNo).rh = dxfElem(indexNo).ra * 2
                    ec = ec + 1
            End Select
        End Sub

        ''' <summary>
        ''' Maps a key of "h", one character and an optional "a" to a range of glyph records in file
        ''' 1. It reads each record into dxfElem(ec) and passes it to doModify. Characters other
        ''' than '.' and the digits 0 to 9 match no case and add nothing.
        ''' </summary>
        Private Sub readPosition(ByVal indexStr As String, ByVal modifyX As Double, ByVal modifyY As Double)
            Dim filePath As String
            Dim overMarkNo As Short
            Dim fileContents As modFile.clsFiler
            fileContents = New modFile.clsFiler
            filePath = fileContents.GetAppPath + "dimention.dll"

            Select Case indexStr
                Case "h."
                    FileGet(1, dxfElem(ec), 2)
                    Call doModify(ec, modifyX, modifyY)
                Case "h.a"
                    FileGet(1, dxfElem(ec), 3)
                    Call doModify(ec, modifyX, modifyY)
                Case "h0"

                    ' The record number is overMarkNo + 2, so "h0" reads records 4 to 7 and "h0a"
                    ' reads 8 to 11. Ranges differ in length per character. Each pass relies on
                    ' doModify having advanced ec and grown dxfElem.
                    For overMarkNo = 2 To 5
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h0a"
                    For overMarkNo = 6 To 9
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h1"
                    FileGet(1, dxfElem(ec), 12)
                    Call doModify(ec, modifyX, modifyY)
                Case "h1a"
                    FileGet(1, dxfElem(ec), 13)
                    Call doModify(ec, modifyX, modifyY)
                Case "h2"
                    For overMarkNo = 12 To 14
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h2a"
                    For overMarkNo = 15 To 17
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h3"
                    For overMarkNo = 18 To 20
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h3a"
                    For overMarkNo = 21 To 23
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h4"
                    For overMarkNo = 24 To 26
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h4a"
                    For overMarkNo = 27 To 29
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h5"
                    For overMarkNo = 30 To 32
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h5a"
                    For overMarkNo = 33 To 35
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h6"
                    For overMarkNo = 36 To 38
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h6a"
                    For overMarkNo = 39 To 41
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h7"
                    For overMarkNo = 42 To 45
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h7a"
                    For overMarkNo = 46 To 49
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h8"
                    For overMarkNo = 50 To 51
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h8a"
                    For overMarkNo = 52 To 53
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h9"
                    For overMarkNo = 54 To 56
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next
                Case "h9a"
                    For overMarkNo = 57 To 59
                        FileGet(1, dxfElem(ec), overMarkNo + 2)
                        Call doModify(ec, modifyX, modifyY)
                    Next

            End Select
        End Sub

        ''' <summary>
        ''' Reads one DXF POINT, whose type is fi=0, into a new slot at ec.
        ''' </summary>
        Public Sub readPoint(ByVal fileNo As Integer)
            Dim p1 As String
            ReDim Preserve dxfElem(ec)
            Do
                p1 = LineInput(fileNo)
                dxfElem(ec).fl = 0
                dxfElem(ec).fi = 0
                ' Group codes follow the DXF layout: 8 is the layer, 6 the linetype, 62 the colour
                ' number, and 10 and 20 the X and Y values. Each code line is followed by one
                ' value line.
                If Val(p1) = 8 Then
                    p1 = LineInput(fileNo)
                    dxfElem(ec).la = p1
                Else
                    If Val(p1) = 6 Then
                        p1 = LineInput(fileNo)
                        dxfElem(ec).va = p1
                    Else
                        If Val(p1) = 62 Then
                            p1 = LineInput(fileNo)
                            dxfElem(ec).co = Val(p1)
                        Else
                            If Val(p1) = 10 Then
                                p1 = LineInput(fileNo)
                                dxfElem(ec).sx = Val(p1)
                            Else
                                If Val(p1) = 20 Then
                                    p1 = LineInput(fileNo)
                                    dxfElem(ec).sy = Val(p1)
                                Else
                                    ' Code 0 marks the next entity; that line has already been
                                    ' consumed here, so readDxf reads the entity name next.
                                    If Val(p1) = 0 Then
                                        Exit Do
                                    Else
                                        ' An unrecognised code has its value line read and
                                        ' discarded, which keeps the code/value pairing aligned.
                                        p1 = LineInput(fileNo)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Loop While Not EOF(fileNo)
            ' A point has zero extent, so end and bounding box corners all equal the start.
            dxfElem(ec).ex = dxfElem(ec).sx
            dxfElem(ec).ey = dxfElem(ec).sy
            dxfElem(ec).bx = dxfElem(ec).sx
            dxfElem(ec).by = dxfElem(ec).sy
            dxfElem(ec).tx = dxfElem(ec).sx
            dxfElem(ec).ty = dxfElem(ec).sy
            ' If the file ends before a code 0 line, the loop also stops and the element is still
            ' counted.
            ec = ec + 1
        End Sub

        ''' <summary>
        ''' Reads one DXF LINE, whose type is fi=1, using the same code/value loop as readPoint,
        ''' with codes 11 and 21 giving the end point.
        ''' </summary>
        Private Sub ReadLine(ByVal fileNo As Integer)
            Dim p1 As String
            '配列数を1コ増やす
            Dim SenBKRec As rectPoint
            ReDim Preserve dxfElem(ec)
            Dim clsComcal As commonCalc.clsCommonCalc
            Do
                p1 = LineInput(fileNo)
                dxfElem(ec).fi = 1
                Select Case Val(p1)
                    Case 8
                        p1 = LineInput(fileNo)
                        dxfElem(ec).la = p1
                    Case 6
                        p1 = LineInput(fileNo)
                        dxfElem(ec).va = p1
                    Case 62
                        p1 = LineInput(fileNo)
                        dxfElem(ec).co = Val(p1)
                    Case 10
                        p1 = LineInput(fileNo)
                        dxfElem(ec).sx = Val(p1)
                    Case 20
                        p1 = LineInput(fileNo)
                        dxfElem(ec).sy = Val(p1)
                    Case 11
                        p1 = LineInput(fileNo)
                        dxfElem(ec).ex = Val(p1)
                    Case 21
                        p1 = LineInput(fileNo)
                        dxfElem(ec).ey = Val(p1)
                    Case 0
                        Exit Do
                    Case Else
                        p1 = LineInput(fileNo)
                End Select
            Loop While Not EOF(fileNo)
            clsComcal = New commonCalc.clsCommonCalc
            ' Length, angle, midpoint and bounding box are derived only after all pairs are read,
            ' because the start and end can appear in any order.
            dxfElem(ec).le = clsComcal.LenghtL(dxfElem(ec).sx, dxfElem(ec).sy, dxfElem(ec).ex, dxfElem(ec).ey)
            dxfElem(ec).an = clsComcal.Khantei(dxfElem(ec).ey - dxfElem(ec).sy, dxfElem(ec).ex - dxfElem(ec).sx)
            dxfElem(ec).mx = (dxfElem(ec).sx + dxfElem(ec).ex) / 2
            dxfElem(ec).my = (dxfElem(ec).sy + dxfElem(ec).ey) / 2
            SenBKRec = clsComcal.rectangSearchL(dxfElem(ec).sx, dxfElem(ec).sy, dxfElem(ec).ex, dxfElem(ec).ey)
            dxfElem(ec).bx = SenBKRec.bx
            dxfElem(ec).by = SenBKRec.by
            dxfElem(ec).tx = SenBKRec.tx
            dxfElem(ec).ty = SenBKRec.ty
            ec = ec + 1
        End Sub

        ''' <summary>
        ''' Reads one DXF ARC, whose type is fi=2. Group 10/20 is the centre, 40 the radius, and
        ''' 50/51 the start and end angles in degrees.
        ''' </summary>
        Private Sub ReadARC(ByVal fileNo As Integer)
            Dim p1 As String
            ReDim Preserve dxfElem(ec)
            Dim clsComcal As New commonCalc.clsCommonCalc
            Dim clsGraphi As Graphic.clsGraphic
            Dim SenBKRec As rectPoint

            Do
                p1 = LineInput(fileNo)
                dxfElem(ec).fi = 2
                Select Case Val(p1)
                    Case 8
                        p1 = LineInput(fileNo)
                        dxfElem(ec).la = p1
                    Case 6
                        p1 = LineInput(fileNo)
                        dxfElem(ec).va = p1
                    Case 62
                        p1 = LineInput(fileNo)
                        dxfElem(ec).co = Val(p1)
                    Case 10
                        p1 = LineInput(fileNo)
                        dxfElem(ec).cx = Val(p1)
                    Case 20
                        p1 = LineInput(fileNo)
                        dxfElem(ec).cy = Val(p1)
                    Case 40
                        p1 = LineInput(fileNo)
                        dxfElem(ec).ra = Val(p1)
                    Case 50
                        p1 = LineInput(fileNo)
                        ' Angles are stored in radians, converted with pie/180.
                        dxfElem(ec).sa = Val(p1) * pie / 180
                    Case 51
                        p1 = LineInput(fileNo)
                        dxfElem(ec).ea = Val(p1) * pie / 180
                    Case 0
                        Exit Do
                    Case Else
                        p1 = LineInput(fileNo)
                End Select
            Loop While Not EOF(fileNo)
            ' An end angle of exactly 0 becomes one full turn (2π), so an arc from 90° to 0° runs
            ' from 90° to 360°.
            If dxfElem(ec).ea = 0 Then dxfElem(ec).ea = 6.283185307178
            ' With both angles negative, sa=-90° and ea=-30° both gain a full turn to give 270°
            ' and 330°. For sa=-30° and ea=-90°, only ea gains a turn, giving -30° to 270°.
            If dxfElem(ec).sa < 0 And dxfElem(ec).ea < 0 Then
                If dxfElem(ec).sa < dxfElem(ec).ea Then
                    dxfElem(ec).sa = dxfElem(ec).sa + 6.283185307178
                    dxfElem(ec).ea = dxfElem(ec).ea + 6.283185307178
                Else
                    dxfElem(ec).sa = dxfElem(ec).sa
                    dxfElem(ec).ea = dxfElem(ec).ea + 6.283185307178
                End If
            End If

            ' When the start is past the end, the start moves back one turn. Example: 350° to 10°
            ' becomes -10° to 10°, so sa < ea. The check below then leaves it unchanged, because
            ' -10°+360° is not less than 10°.
            If dxfElem(ec).sa >= 0 And dxfElem(ec).ea > 0 Then
                If dxfElem(ec).sa > dxfElem(ec).ea Then
                    dxfElem(ec).sa = dxfElem(ec).sa - 6.283185307178
                    dxfElem(ec).ea = dxfElem(ec).ea
                End If
            End If

            ' A negative start is moved up one turn only if it still stays below the end.
            If dxfElem(ec).sa < 0 And dxfElem(ec).ea > 0 Then
                If dxfElem(ec).sa + 6.283185307178 < dxfElem(ec).ea Then
                    dxfElem(ec).sa = dxfElem(ec).sa + 6.283185307178
                    dxfElem(ec).ea = dxfElem(ec).ea
                Else
                    dxfElem(ec).sa = dxfElem(ec).sa
                    dxfElem(ec).ea = dxfElem(ec).ea
                End If
            End If

            ' A non-negative start with a negative end has the end moved up one turn.
            If dxfElem(ec).sa >= 0 And dxfElem(ec).ea < 0 Then
                dxfElem(ec).sa = dxfElem(ec).sa
                dxfElem(ec).ea = dxfElem(ec).ea + 6.283185307178
            End If

            clsGraphi = New Graphic.clsGraphic
            ' Endpoints are computed from the adjusted angles, so they must come after the
            ' normalisation above.
            dxfElem(ec).sx = clsGraphi.zahyouX(dxfElem(ec).sa, dxfElem(ec).ra, dxfElem(ec).cx)
            dxfElem(ec).sy = clsGraphi.zahyouY(dxfElem(ec).sa, dxfElem(ec).ra, dxfElem(ec).cy)
            dxfElem(ec).ex = clsGraphi.zahyouX(dxfElem(ec).ea, dxfElem(ec).ra, dxfElem(ec).cx)
            dxfElem(ec).ey = clsGraphi.zahyouY(dxfElem(ec).ea, dxfElem(ec).ra, dxfElem(ec).cy)
            dxfElem(ec).le = clsComcal.LenghtARC(dxfElem(ec).sa, dxfElem(ec).ea, dxfElem(ec).ra)
            ' The bounding box covers just the arc, while rx, ry, rw and rh below describe the
            ' full circle's square.
            SenBKRec = clsComcal.rectangSearchA(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra, dxfElem(ec).sa, dxfElem(ec).ea)
            dxfElem(ec).bx = SenBKRec.bx
            dxfElem(ec).by = SenBKRec.by
            dxfElem(ec).tx = SenBKRec.tx
            dxfElem(ec).ty = SenBKRec.ty
            SenBKRec = clsComcal.rectangSearchC(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra)

            dxfElem(ec).rx = SenBKRec.bx
            dxfElem(ec).ry = SenBKRec.ty
            dxfElem(ec).rw = dxfElem(ec).ra * 2
            dxfElem(ec).rh = dxfElem(ec).ra * 2
            ec = ec + 1
        End Sub

        ''' <summary>
        ''' Reads one DXF CIRCLE, whose type is fi=3: group 10/20 is the centre and 40 the radius.
        ''' </summary>
        Private Sub ReadCircle(ByVal fileNo As Integer)
            Dim p1 As String
            ReDim Preserve dxfElem(ec)
            Dim clsComcal As New commonCalc.clsCommonCalc
            Dim SenBKRec As rectPoint
            Do
                p1 = LineInput(fileNo)
                dxfElem(ec).fi = 3
                Select Case Val(p1)
                    Case 8
                        p1 = LineInput(fileNo)
                        dxfElem(ec).la = p1
                    Case 6
                        p1 = LineInput(fileNo)
                        dxfElem(ec).va = p1
                    Case 62
                        p1 = LineInput(fileNo)
                        dxfElem(ec).co = Val(p1)
                    Case 10
                        p1 = LineInput(fileNo)
                        dxfElem(ec).cx = Val(p1)
                    Case 20
                        p1 = LineInput(fileNo)
                        dxfElem(ec).cy = Val(p1)
                    Case 40
                        p1 = LineInput(fileNo)
                        dxfElem(ec).ra = Val(p1)
                    Case 0
                        Exit Do
                    Case Else
                        p1 = LineInput(fileNo)
                End Select
            Loop While Not EOF(fileNo)
            '基本に戻った！GroupID-1を拾いに行く
            dxfElem(ec).sx = dxfElem(ec).cx + dxfElem(ec).ra
            ' Start and end are the same point (cx+ra, cy), so code that walks from start to end
            ' sees a closed figure.
            dxfElem(ec).sy = dxfElem(ec).cy
            dxfElem(ec).ex = dxfElem(ec).cx + dxfElem(ec).ra
            dxfElem(ec).ey = dxfElem(ec).cy
            ' Length is the circumference, 2·ra·pie; a radius of 5 gives about 31.4.
            dxfElem(ec).le = dxfElem(ec).ra * 2 * pie
            SenBKRec = clsComcal.rectangSearchC(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra)
            dxfElem(ec).bx = SenBKRec.bx
            dxfElem(ec).by = SenBKRec.by
            dxfElem(ec).tx = SenBKRec.tx
            dxfElem(ec).ty = SenBKRec.ty
            ' Box and square coincide for a full circle: rx and ry are the left and top of the
            ' box, and rw and rh are the diameter.
            dxfElem(ec).rx = SenBKRec.bx
            dxfElem(ec).ry = SenBKRec.ty
            dxfElem(ec).rw = dxfElem(ec).ra * 2
            dxfElem(ec).rh = dxfElem(ec).ra * 2
            ec = ec + 1
        End Sub
    End Class
End Module
