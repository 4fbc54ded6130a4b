' Builds cutting geometry from elements already held in the shared dxfElem array and appends each
' generated piece to that same array. Sizes come from registry settings: a colon-separated option
' list under a contents key, indexed by a number stored under the matching index key, with misLead
' or zipper defaults when nothing is stored. Dash runs, bridges, zipper teeth and corner marks all
' become straight or arc segments passed to writeLine and writeARC, which grow dxfElem by one slot
' and advance ec. The cutter, bridge and zipper routines give the source element gr = -grCounter
' and its pieces +grCounter, then reset sc and se everywhere and call clsMainRead.zeroModi.
Option Explicit On
Module writeElm
    ''' <summary>
    ''' Keeps no fields of its own; every member reads and writes shared values declared outside
    ''' this class (dxfElem, ec, grCounter, regName, pie), so dxfElem must already be loaded and ec
    ''' must equal its element count before any routine here is called.
    ''' </summary>
    Public Class clsWriteElm

        ''' <summary>
        ''' Draws fixed marks around the extent that ruberCalc returns for elements 0 to ec-1: an
        ''' L-shaped group at each of the four ax/ix and ay/iy corners and a T-shaped tick on each
        ''' side, 24 segments of figure 51 under one new grCounter value. outsize (combo6) is the
        ''' inset from each edge, width (combo7) is how far the arms reach past the inset, and
        ''' center (combo5) is passed to writeLine as the colour number. No source element gets a
        ''' negated gr, and sc and se are left as they were.
        ''' </summary>
        Public Sub writeMarker()
            grCounter += 1
            ' e is never assigned, so it stays 0 and every mark passes element 0 to writeLine,
            ' whose la and va are copied onto the marks; dxfElem must therefore hold at least one
            ' element.
            Dim e As Integer
            Dim setstock As misLead
            Dim divline As clsCommonCalc
            Dim lmtarea As limAeraElm
            Dim outsize As Short
            Dim center As Short
            Dim setStr() As String
            divline = New clsCommonCalc
            ' ec - 1 is the last existing index, so the extent covers everything already loaded
            ' and is taken before any mark is appended.
            lmtarea = divline.ruberCalc(0, ec - 1)
            setstock = New misLead
            ' Each setting is a colon-separated list and the stored index (default 0) picks one
            ' entry, which CShort converts; an index past the end of the list raises an
            ' out-of-range error and a non-numeric entry fails the conversion.
            setStr = Split(GetSetting(regName, "contents2", "combo6", setstock.MLputDefaultstring(6)), ":")
            outsize = CShort(setStr(GetSetting(regName, "index2", "combo6", CStr(0))))
            setStr = Split(GetSetting(regName, "contents2", "combo7", setstock.MLputDefaultstring(7)), ":")
            Dim width As Short = CShort(setStr(GetSetting(regName, "index2", "combo7", CStr(0))))
            setStr = Split(GetSetting(regName, "contents2", "combo5", setstock.MLputDefaultstring(5)), ":")
            center = CShort(setStr(GetSetting(regName, "index2", "combo5", CStr(0))))
            ' Corner at (ax, ay): with ax = 0, ay = 0, outsize = 5 and width = 10 the four
            ' segments are (5,0)-(15,0), (5,0)-(5,15), (0,5)-(0,15) and (0,5)-(15,5), so two lines
            ' cross at the inset point and two stubs lie on the extent's own edges.
            writeLine(51, e, center, lmtarea.ax + outsize, lmtarea.ay, lmtarea.ax + outsize + width, lmtarea.ay)
            writeLine(51, e, center, lmtarea.ax + outsize, lmtarea.ay, lmtarea.ax + outsize, lmtarea.ay + outsize + width)
            writeLine(51, e, center, lmtarea.ax, lmtarea.ay + outsize, lmtarea.ax, lmtarea.ay + outsize + width)
            writeLine(51, e, center, lmtarea.ax, lmtarea.ay + outsize, lmtarea.ax + outsize + width, lmtarea.ay + outsize)
            ' Side at ax + outsize: a tick fixed at 10 units, centred on (ay + iy) / 2 and
            ' independent of every setting, plus an arm of length width running in +x from the
            ' tick's centre.
            writeLine(51, e, center, lmtarea.ax + outsize, (lmtarea.ay + lmtarea.iy) / 2 - 5, lmtarea.ax + outsize, (lmtarea.ay + lmtarea.iy) / 2 - 5 + 10)
            writeLine(51, e, center, lmtarea.ax + outsize, (lmtarea.ay + lmtarea.iy) / 2, lmtarea.ax + outsize + width, (lmtarea.ay + lmtarea.iy) / 2)
            ' Corner at (ax, iy): the same four-segment pattern as the (ax, ay) corner, with the y
            ' offsets subtracted from iy instead of added to ay.
            writeLine(51, e, center, lmtarea.ax + outsize, lmtarea.iy, lmtarea.ax + outsize + width, lmtarea.iy)
            writeLine(51, e, center, lmtarea.ax + outsize, lmtarea.iy, lmtarea.ax + outsize, lmtarea.iy - outsize - width)
            writeLine(51, e, center, lmtarea.ax, lmtarea.iy - outsize, lmtarea.ax, lmtarea.iy - outsize - width)
            writeLine(51, e, center, lmtarea.ax, lmtarea.iy - outsize, lmtarea.ax + outsize + width, lmtarea.iy - outsize)
            ' Side at iy - outsize: a 10-unit tick along x centred on (ax + ix) / 2, plus an arm
            ' of length width running in -y.
            writeLine(51, e, center, (lmtarea.ax + lmtarea.ix) / 2 - 5, lmtarea.iy - outsize, (lmtarea.ax + lmtarea.ix) / 2 - 5 + 10, lmtarea.iy - outsize)
            writeLine(51, e, center, (lmtarea.ax + lmtarea.ix) / 2, lmtarea.iy - outsize, (lmtarea.ax + lmtarea.ix) / 2, lmtarea.iy - outsize - width)
            ' Corner at (ix, iy): both offsets are subtracted, mirroring the (ax, ay) corner
            ' through the centre of the extent.
            writeLine(51, e, center, lmtarea.ix - outsize, lmtarea.iy, lmtarea.ix - outsize - width, lmtarea.iy)
            writeLine(51, e, center, lmtarea.ix - outsize, lmtarea.iy, lmtarea.ix - outsize, lmtarea.iy - outsize - width)
            writeLine(51, e, center, lmtarea.ix, lmtarea.iy - outsize, lmtarea.ix, lmtarea.iy - outsize - width)
            writeLine(51, e, center, lmtarea.ix, lmtarea.iy - outsize, lmtarea.ix - outsize - width, lmtarea.iy - outsize)
            ' Side at ix - outsize: the mirror of the ax side, with its arm running in -x.
            writeLine(51, e, center, lmtarea.ix - outsize, (lmtarea.ay + lmtarea.iy) / 2 - 5, lmtarea.ix - outsize, (lmtarea.ay + lmtarea.iy) / 2 - 5 + 10)
            writeLine(51, e, center, lmtarea.ix - outsize, (lmtarea.ay + lmtarea.iy) / 2, lmtarea.ix - outsize - width, (lmtarea.ay + lmtarea.iy) / 2)
            ' Corner at (ix, ay): x offsets are subtracted from ix and y offsets added to ay.
            writeLine(51, e, center, lmtarea.ix - outsize, lmtarea.ay, lmtarea.ix - outsize - width, lmtarea.ay)
            writeLine(51, e, center, lmtarea.ix - outsize, lmtarea.ay, lmtarea.ix - outsize, lmtarea.ay + outsize + width)
            writeLine(51, e, center, lmtarea.ix, lmtarea.ay + outsize, lmtarea.ix, lmtarea.ay + outsize + width)
            writeLine(51, e, center, lmtarea.ix, lmtarea.ay + outsize, lmtarea.ix - outsize - width, lmtarea.ay + outsize)
            ' Side at ay + outsize, arm in +y; the two midpoint expressions on the following line
            ' are the same value written in a different operand order.
            writeLine(51, e, center, (lmtarea.ax + lmtarea.ix) / 2 - 5, lmtarea.ay + outsize, (lmtarea.ax + lmtarea.ix) / 2 - 5 + 10, lmtarea.ay + outsize)
            writeLine(51, e, center, (lmtarea.ix + lmtarea.ax) / 2, lmtarea.ay + outsize, (lmtarea.ax + lmtarea.ix) / 2, lmtarea.ay + outsize + width)
        End Sub
        ''' <summary>
        ''' Routes the element by its fi value: 1 goes to writeBridge, 2 to writeArcBridge and 3 to
        ''' writeCilcBridge. Any other value draws nothing and leaves grCounter, gr, sc and se
        ''' untouched. lineKind is passed through unchanged.
        ''' </summary>
        Public Sub writeCutter(lineKind As String, elmNo As Short)
            If dxfElem(elmNo).fi = 1 Then
                Call writeBridge(lineKind, elmNo)
            ElseIf dxfElem(elmNo).fi = 2 Then
                Call writeArcBridge(lineKind, elmNo)
            ElseIf dxfElem(elmNo).fi = 3 Then
                Call writeCilcBridge(lineKind, elmNo)
            End If
        End Sub


        ''' <summary>
        ''' Drives zipper generation. The first scan records, in index order, the first two elements
        ''' with fi = 1 and sc = 2 as limit lines. The second scan takes the first element with fi =
        ''' 1 and sc = 1, rejects the set if either limit line is nearly parallel to it or fails the
        ''' axis test, then calls writeZipper and negates the element's gr. Reaching the end resets
        ''' sc and se on all elements, clears proccesFlg and calls zeroModi; a rejection leaves
        ''' through initialStage and skips those steps.
        ''' </summary>
        Sub zipSearch()
            Dim directFlgB As Double, elmcounter As Short
            Dim elmSeir As Short
            Dim doublPntr(2) As Short, slantAngle As Double
            elmSeir = 0
            elmcounter = 0
            ' The elmcounter < 2 test caps the capture at two, so any further elements with sc = 2
            ' are ignored.
            For elmSeir = 0 To ec - 1
                If dxfElem(elmSeir).fi = 1 And dxfElem(elmSeir).sc = 2 And elmcounter < 2 Then
                    doublPntr(elmcounter) = elmSeir
                    elmcounter = elmcounter + 1
                End If
            Next
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            ' Only the first element with fi = 1 and sc = 1 is processed, because Exit For leaves
            ' right after it; the rejection checks run inside this loop, so with no such element
            ' nothing is checked or drawn, but the reset that follows still runs.
            For elmSeir = 0 To ec - 1
                If dxfElem(elmSeir).fi = 1 And dxfElem(elmSeir).sc = 1 Then
                    slantAngle = divline.Khantei(dxfElem(elmSeir).ey - dxfElem(elmSeir).sy, dxfElem(elmSeir).ex - dxfElem(elmSeir).sx)
                    directFlgB = divline.Khantei(dxfElem(doublPntr(0)).ey - dxfElem(doublPntr(0)).sy, dxfElem(doublPntr(0)).ex - dxfElem(doublPntr(0)).sx)
                    Dim directFlgC As Double = divline.Khantei(dxfElem(doublPntr(1)).ey - dxfElem(doublPntr(1)).sy, dxfElem(doublPntr(1)).ex - dxfElem(doublPntr(1)).sx)
                    ' |sin(a - b)| below sin(0.1) holds when two Khantei directions are within 0.1
                    ' of each other or of pointing exactly opposite, since the sine of the
                    ' difference vanishes at both 0 and pie; either limit line failing this aborts
                    ' the whole operation.
                    If Math.Abs(Math.Sin(slantAngle - directFlgB)) < Math.Sin(0.1) Or Math.Abs(Math.Sin(slantAngle - directFlgC)) < Math.Sin(0.1) Then
                        MsgBox("加工する要素と両端要素の角度が近似すぎます", , "両端要素選択エラー1")
                        ' initialStage clears sc, se and zipMode; Exit Sub then skips the final
                        ' reset loop, the proccesFlg reset and zeroModi.
                        initialStage() : Exit Sub
                    End If
                    ' An angle strictly between 5° and 85° from the nearest axis, in any quadrant, is
                    ' rejected.
                    If directFlgB Mod (pie / 2) > 5 / 180 * pie And directFlgB Mod (pie / 2) < 85 / 180 * pie Then
                        MsgBox("両端要素選択は水平か垂直です", , "両端要素選択エラー2")
                        initialStage() : Exit Sub
                    End If
                    If directFlgC Mod (pie / 2) > 5 / 180 * pie And directFlgC Mod (pie / 2) < 85 / 180 * pie Then
                        MsgBox("両端要素選択は水平か垂直です", , "両端要素選択エラー3")
                        initialStage() : Exit Sub
                    End If
                    ' The element's se becomes writeZipper's elmVector, which decides whether the
                    ' element is walked from its start or from its end; the negated gr written
                    ' next uses the grCounter value writeZipper has just raised.
                    Call writeZipper(dxfElem(elmSeir).se, elmSeir, doublPntr(0), doublPntr(1))
                    dxfElem(elmSeir).gr = CShort(grCounter * -1)
                    Exit For
                End If
            Next
            ' Runs on every path that reaches the end of the sub, including the one where no
            ' element had sc = 1.
            For elmSeir = 0 To ec - 1
                dxfElem(elmSeir).sc = 0 : dxfElem(elmSeir).se = False
            Next
            proccesFlg = 0
            Dim r As clsMainRead
            r = New clsMainRead
            r.zeroModi()
        End Sub
        ''' <summary>
        ''' Rejection path for zipSearch: resets sc and se on elements 0 to ec-1 and sets zipMode to
        ''' 0, without touching proccesFlg or calling zeroModi.
        ''' </summary>
        Private Sub initialStage()
            Dim elmSeir As Short
            For elmSeir = 0 To ec - 1
                dxfElem(elmSeir).sc = 0 : dxfElem(elmSeir).se = False
            Next
            zipMode = 0
        End Sub
        ''' <summary>
        ''' Returns baseWidth scaled by the sine of the acute angle between the direction absAng and
        ''' the x axis (directStatus False) or the y axis (directStatus True). Example: absAng =
        ''' pie/6 with baseWidth = 10 gives 10 * sin(pie/6) = 5 against x and 10 * sin(pie/3) ≈ 8.66
        ''' against y. Directions exactly on pie/2, pie or 3*pie/2, and an absAng still equal to
        ''' 2*pie after reduction, give 0 whichever axis is chosen.
        ''' </summary>
        Private Function clcAngshiftWidth(directStatus As Boolean, absAng As Double, baseWidth As Double) As Double
            ' The loop only subtracts, so absAng ends at or below 2*pie; a negative angle is not
            ' wrapped and falls into the first branch of whichever table is used.
            Do While absAng > pie * 2
                absAng = absAng - pie * 2
            Loop
            Dim stAngle As Double
            If directStatus = False Then
                ' Each branch yields the distance from the nearest of 0, pie and 2*pie, which is
                ' the acute angle to the x axis for a direction strictly inside a quadrant.
                If absAng < pie / 2 Then
                    stAngle = absAng
                ElseIf absAng = pie / 2 Then
                    stAngle = 0
                ElseIf absAng < pie Then
                    stAngle = pie - absAng
                ElseIf absAng = pie Then
                    stAngle = 0
                ElseIf absAng < pie / 2 * 3 Then
                    stAngle = absAng - pie
                ElseIf absAng = pie / 2 * 3 Then
                    stAngle = 0
                ElseIf absAng < pie * 2 Then
                    stAngle = pie * 2 - absAng
                Else
                    stAngle = 0
                End If
            Else
                ' Same quadrant split measured from the y axis: each branch yields the distance
                ' from the nearer of pie/2 and 3*pie/2.
                If absAng < pie / 2 Then
                    stAngle = pie / 2 - absAng
                ElseIf absAng = pie / 2 Then
                    stAngle = 0
                ElseIf absAng < pie Then
                    stAngle = absAng - pie / 2
                ElseIf absAng = pie Then
                    stAngle = 0
                ElseIf absAng < pie / 2 * 3 Then
                    stAngle = pie / 2 * 3 - absAng
                ElseIf absAng = pie / 2 * 3 Then
                    stAngle = 0
                ElseIf absAng < pie * 2 Then
                    stAngle = absAng - pie / 2 * 3
                Else
                    stAngle = 0
                End If
            End If
            If stAngle = 0 Then
                Return 0
            Else
                Return baseWidth * Math.Sin(stAngle)
            End If
        End Function
        ''' <summary>
        ''' Uses the same two axis-angle tables as clcAngshiftWidth, with stStatus choosing the
        ''' x-axis table (False) or the y-axis table (True), and returns calcBendDist * Math.Sin(45)
        ''' * tan(stAngle), negated when the y-axis table is used. As with the width routine, exact
        ''' multiples of pie/2 and an angle equal to 2*pie return 0.
        ''' </summary>
        Private Function clcAngshiftDist(calcBendDist As Double, absAng As Double, stStatus As Boolean) As Double
            Do While absAng > pie * 2
                absAng = absAng - pie * 2
            Loop
            Dim stAngle As Double
            If stStatus = False Then
                If absAng < pie / 2 Then
                    stAngle = absAng
                ElseIf absAng = pie / 2 Then
                    stAngle = 0
                ElseIf absAng < pie Then
                    stAngle = pie - absAng
                ElseIf absAng = pie Then
                    stAngle = 0
                ElseIf absAng < pie / 2 * 3 Then
                    stAngle = absAng - pie
                ElseIf absAng = pie / 2 * 3 Then
                    stAngle = 0
                ElseIf absAng < pie * 2 Then
                    stAngle = pie * 2 - absAng
                Else
                    stAngle = 0
                End If
            Else
                If absAng < pie / 2 Then
                    stAngle = pie / 2 - absAng
                ElseIf absAng = pie / 2 Then
                    stAngle = 0
                ElseIf absAng < pie Then
                    stAngle = absAng - pie / 2
                ElseIf absAng = pie Then
                    stAngle = 0
                ElseIf absAng < pie / 2 * 3 Then
                    stAngle = pie / 2 * 3 - absAng
                ElseIf absAng = pie / 2 * 3 Then
                    stAngle = 0
                ElseIf absAng < pie * 2 Then
                    stAngle = absAng - pie / 2 * 3
                Else
                    stAngle = 0
                End If
            End If
            If stAngle = 0 Then
                Return 0
            Else
                If stStatus = False Then
                    Return calcBendDist * Math.Sin(45) * Math.Tan(stAngle)
                Else
                    Return calcBendDist * Math.Sin(45) * Math.Tan(stAngle) * -1
                End If
            End If
        End Function
        ''' <summary>
        ''' Packs the geometry writeZipper needs. sx, sy, ex and ey are the element's endpoints,
        ''' swapped when elmVector is True so that sx, sy is always the point the walk starts from.
        ''' ss is True when the limit line whose midpoint is nearer that start has |sy - ey| &lt;
        ''' 0.1. lf and li describe the other, farther limit line: lf True with li = its sy when it
        ''' passes the same test, otherwise lf False with li = its sx. When both distances are
        ''' equal, both choices fall to sndLimLine.
        ''' </summary>
        Public Function calcZiper(elmVector As Boolean, elmNo As Short, fstLimLine As Short, sndLimLine As Short) As ziperElm
            Dim tempCalc As ziperElm
            tempCalc.ss = False : tempCalc.lf = False
            Dim dist1mp As Double, dist2mp As Double
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            If elmVector = False Then
                tempCalc.sx = dxfElem(elmNo).sx : tempCalc.sy = dxfElem(elmNo).sy
                tempCalc.ex = dxfElem(elmNo).ex : tempCalc.ey = dxfElem(elmNo).ey
            Else
                tempCalc.sx = dxfElem(elmNo).ex : tempCalc.sy = dxfElem(elmNo).ey
                tempCalc.ex = dxfElem(elmNo).sx : tempCalc.ey = dxfElem(elmNo).sy
            End If
            ' The comparison uses LenghtL from each limit line's midpoint to the walk start, so
            ' reversing elmVector can swap which limit line counts as near and which becomes the
            ' far cut-off.
            dist1mp = divline.LenghtL((dxfElem(fstLimLine).sx + dxfElem(fstLimLine).ex) / 2, (dxfElem(fstLimLine).sy + dxfElem(fstLimLine).ey) / 2, tempCalc.sx, tempCalc.sy)
            dist2mp = divline.LenghtL((dxfElem(sndLimLine).sx + dxfElem(sndLimLine).ex) / 2, (dxfElem(sndLimLine).sy + dxfElem(sndLimLine).ey) / 2, tempCalc.sx, tempCalc.sy)
            If dist1mp < dist2mp Then
                If Math.Abs(dxfElem(fstLimLine).sy - dxfElem(fstLimLine).ey) < 0.1 Then
                    tempCalc.ss = True
                End If
            Else
                If Math.Abs(dxfElem(sndLimLine).sy - dxfElem(sndLimLine).ey) < 0.1 Then
                    tempCalc.ss = True
                End If
            End If
            ' li is the far line's cut-off coordinate: its sy when horizontal, otherwise its sx,
            ' which ensureLine then treats as an x position. Only the sy - ey difference is
            ' tested, so a far line that is neither horizontal nor vertical still yields its sx.
            If dist1mp > dist2mp Then
                If Math.Abs(dxfElem(fstLimLine).sy - dxfElem(fstLimLine).ey) < 0.1 Then
                    tempCalc.lf = True : tempCalc.li = dxfElem(fstLimLine).sy
                Else
                    tempCalc.lf = False : tempCalc.li = dxfElem(fstLimLine).sx
                End If
            Else
                If Math.Abs(dxfElem(sndLimLine).sy - dxfElem(sndLimLine).ey) < 0.1 Then
                    tempCalc.lf = True : tempCalc.li = dxfElem(sndLimLine).sy
                Else
                    tempCalc.lf = False : tempCalc.li = dxfElem(sndLimLine).sx
                End If
            End If
            Return tempCalc
        End Function

        ''' <summary>
        ''' Draws two parallel rows of slanted zipper teeth along element elmNo, one row on each
        ''' side of it, and stops them at the far limit line. calcZiper fixes the direction and
        ''' limit-line roles; the settings give pitch maxZip, tooth stroke zipFlg, slant
        ''' evadeDistbend, start inset zipIn, end clearance zipOut and row spacing minusWidth. Each
        ''' row starts at the walk start shifted by maxLBaseLine, advances by zipIn, then repeats
        ''' inLoop + 2 teeth. Each tooth is a figure 11 diagonal and a figure 21 straight run sent
        ''' through ensureLine, which keeps only what lies before li minus zipOut.
        ''' </summary>
        Sub writeZipper(elmVector As Boolean, elmNo As Short, fstLimLine As Short, sndLimLine As Short)
            Dim flgOption As Boolean
            Dim evadeDistbend As Double, movePoint As Double, minusWidth As Short, zipperOut As zipper
            Dim string1() As String, maxZip As Short, zipIn As Short, zipOut As Short, outBoundpos() As coorDinate
            Dim LBasePntX As Double, LBasePntY As Double, zipFlg As Double
            Dim elongFlg As coorDinateElms, LBaseLine As coorDinateElms
            Dim zipCounter As Short, bridgePnt As coorDinate, movePnt As coorDinate, zipInPnt As coorDinate, maxelongFlg As coorDinateElms
            Dim maxLBaseLine As coorDinateElms, movePntb As coorDinateElms, distA As Double
            Dim ensureFlgT As Double, lstbasepointX As Double, lstbasepointY As Double
            Dim calcStrctr As ziperElm, ensurefststr0 As Boolean, ensurefststr5 As Boolean, ensurefststr15 As Boolean
            Dim effectDist As Double
            ' calcZiper settles the direction and the near and far limit lines once; everything
            ' below works from its start point, end point, ss, lf and li.
            calcStrctr = calcZiper(elmVector, elmNo, fstLimLine, sndLimLine)
            ensurefststr0 = calcStrctr.ss
            LBasePntX = calcStrctr.sx : LBasePntY = calcStrctr.sy
            lstbasepointX = calcStrctr.ex : lstbasepointY = calcStrctr.ey
            ensurefststr5 = False : ensurefststr15 = False
            ' ensurefststr5 and ensurefststr15 record whether the walk runs toward smaller x or
            ' smaller y; ensureLine receives them as vectorX and vectorY to decide which side of
            ' the cut-off counts as before it.
            If lstbasepointX < LBasePntX Then
                ensurefststr5 = True
            End If
            If lstbasepointY < LBasePntY Then
                ensurefststr15 = True
            End If
            ' grCounter is raised after calcZiper and before any writeLine call, so every tooth
            ' shares the new value, which zipSearch then negates onto the source element.
            grCounter += 1
            flgOption = False
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            ensureFlgT = divline.LenghtL(LBasePntX, LBasePntY, lstbasepointX, lstbasepointY)
            zipperOut = New zipper
            ' Section contents1 holds the colon-separated option lists and index1 the chosen
            ' positions, defaulting to index 0 and to the lists from zipper.putDefaultstring.
            string1 = Split(GetSetting(regName, "contents1", "combo1", zipperOut.putDefaultstring(1)), ":")
            zipIn = CShort(string1(GetSetting(regName, "index1", "combo1", CStr(0))))
            string1 = Split(GetSetting(regName, "contents1", "combo2", zipperOut.putDefaultstring(2)), ":")
            zipOut = CShort(string1(GetSetting(regName, "index1", "combo2", CStr(0))))
            string1 = Split(GetSetting(regName, "contents1", "combo3", zipperOut.putDefaultstring(3)), ":")
            maxZip = CShort(string1(GetSetting(regName, "index1", "combo3", CStr(0))))
            string1 = Split(GetSetting(regName, "contents1", "combo5", zipperOut.putDefaultstring(5)), ":")
            zipFlg = CDbl(string1(GetSetting(regName, "index1", "combo5", CStr(0))))
            string1 = Split(GetSetting(regName, "contents1", "combo6", zipperOut.putDefaultstring(6)), ":")
            ' combo6 is read in degrees and multiplied by pie / 180, so evadeDistbend is in the
            ' same units as effectDist; a setting of 30 becomes pie/6.
            evadeDistbend = CDbl(string1(GetSetting(regName, "index1", "combo6", CStr(0)))) / 180 * pie
            ' effectDist, the calcAng direction from walk start to walk end, orients every offset
            ' and step computed below.
            effectDist = divline.calcAng(LBasePntX, LBasePntY, lstbasepointX, lstbasepointY)
            string1 = Split(GetSetting(regName, "contents1", "combo4", zipperOut.putDefaultstring(4)), ":")
            minusWidth = CShort(string1(GetSetting(regName, "index1", "combo4", CStr(0))))
            ' check1 sets the row spacing movePoint to minusWidth scaled by the sine of the angle
            ' to the x axis, check2 uses the angle to the y axis, and with neither set minusWidth
            ' is used unchanged; check1 takes precedence when both are set.
            If CBool(GetSetting(regName, "contents1", "check1", CStr(False))) = True Then
                movePoint = clcAngshiftWidth(False, effectDist, minusWidth)
            ElseIf CBool(GetSetting(regName, "contents1", "check2", CStr(False))) = True Then
                movePoint = clcAngshiftWidth(True, effectDist, minusWidth)
            Else
                movePoint = minusWidth
            End If
            distA = clcAngshiftDist(zipFlg, effectDist, calcStrctr.ss)
            ReDim outBoundpos(30)
            Dim inLoopRemain As Double, inLoop As Short
            ' inLoop counts the whole pitches that fit between the two insets: length 100 with
            ' zipIn 5, zipOut 5 and maxZip 8 gives 90 Mod 8 = 2 and inLoop = 88 / 8 = 11. Each row
            ' then runs inLoop + 2 = 13 teeth, which reaches past the available length, and
            ' ensureLine trims the overrun.
            inLoopRemain = (ensureFlgT - zipIn - zipOut) Mod maxZip
            inLoop = CShort((ensureFlgT - zipIn - zipOut - inLoopRemain) / maxZip)
            zipInPnt.x = zipIn * Math.Cos(effectDist) : zipInPnt.y = zipIn * Math.Sin(effectDist)
            ' elongFlg.ox/oy is a step of zipFlg * sin(evadeDistbend) square to the walk at
            ' effectDist - pie/2, and dx/dy the same step at effectDist + pie/2, so each row's
            ' teeth start that far off the row's base line, on opposite sides for the two rows.
            elongFlg.ox = zipFlg * Math.Sin(evadeDistbend) * Math.Cos(effectDist - pie / 2)
            elongFlg.oy = zipFlg * Math.Sin(evadeDistbend) * Math.Sin(effectDist - pie / 2)
            elongFlg.dx = zipFlg * Math.Sin(evadeDistbend) * Math.Cos(effectDist + pie / 2)
            elongFlg.dy = zipFlg * Math.Sin(evadeDistbend) * Math.Sin(effectDist + pie / 2)
            ' maxLBaseLine sets each row's base line movePoint / 2 from the element, measured
            ' square to it, by moving along one axis only: an x shift of (movePoint/2) /
            ' sin(effectDist) or a y shift of (movePoint/2) / cos(effectDist). The branch picks
            ' the axis whose divisor is not near zero; with ss False the x shift is used only for
            ' near-vertical walks, and with ss True the y shift only for near-horizontal ones.
            ' Example: effectDist 0, ss False and movePoint 4 move the o row up 2 and the d row
            ' down 2.
            If ensurefststr0 = False Then
                If Math.Cos(effectDist) < 0.01 And Math.Cos(effectDist) > -0.01 Then
                    maxelongFlg.ox = zipFlg * Math.Sin(evadeDistbend) / Math.Sin(effectDist)
                    maxelongFlg.oy = 0
                    maxelongFlg.dx = -(zipFlg * Math.Sin(evadeDistbend)) / Math.Sin(effectDist)
                    maxelongFlg.dy = 0
                    maxLBaseLine.ox = -(movePoint / 2) / Math.Sin(effectDist)
                    maxLBaseLine.oy = 0
                    maxLBaseLine.dx = movePoint / 2 / Math.Sin(effectDist)
                    maxLBaseLine.dy = 0
                Else
                    maxelongFlg.ox = 0
                    maxelongFlg.oy = -(zipFlg * Math.Sin(evadeDistbend)) / Math.Cos(effectDist)
                    maxelongFlg.dx = 0
                    maxelongFlg.dy = zipFlg * Math.Sin(evadeDistbend) / Math.Cos(effectDist)
                    maxLBaseLine.ox = 0
                    maxLBaseLine.oy = movePoint / 2 / Math.Cos(effectDist)
                    maxLBaseLine.dx = 0
                    maxLBaseLine.dy = -(movePoint / 2) / Math.Cos(effectDist)
                End If
            ElseIf ensurefststr0 = True Then
                If Math.Sin(effectDist) < 0.01 And Math.Sin(effectDist) > -0.01 Then
                    maxelongFlg.ox = 0
                    maxelongFlg.oy = -(zipFlg * Math.Sin(evadeDistbend)) / Math.Cos(effectDist)
                    maxelongFlg.dx = 0
                    maxelongFlg.dy = zipFlg * Math.Sin(evadeDistbend) / Math.Cos(effectDist)
                    maxLBaseLine.ox = 0
                    maxLBaseLine.oy = movePoint / 2 / Math.Cos(effectDist)
                    maxLBaseLine.dx = 0
                    maxLBaseLine.dy = -(movePoint / 2) / Math.Cos(effectDist)
                Else
                    maxelongFlg.ox = zipFlg * Math.Sin(evadeDistbend) / Math.Sin(effectDist)
                    maxelongFlg.oy = 0
                    maxelongFlg.dx = -(zipFlg * Math.Sin(evadeDistbend)) / Math.Sin(effectDist)
                    maxelongFlg.dy = 0
                    maxLBaseLine.ox = -(movePoint / 2) / Math.Sin(effectDist)
                    maxLBaseLine.oy = 0
                    maxLBaseLine.dx = movePoint / 2 / Math.Sin(effectDist)
                    maxLBaseLine.dy = 0
                End If
            End If
            ' movePntb is one tooth's diagonal: a zipFlg-long step tilted by evadeDistbend from
            ' the walk, turned positively for the o row and negatively for the d row, so that it
            ' cancels the elongFlg offset and ends back on the base line. Example: effectDist 0,
            ' zipFlg 4 and evadeDistbend pie/6 give elongFlg.o = (0, -2) and movePntb.o ≈ (3.46,
            ' 2).
            movePntb.ox = zipFlg * Math.Cos(evadeDistbend + effectDist)
            movePntb.oy = zipFlg * Math.Sin(evadeDistbend + effectDist)
            movePntb.dx = zipFlg * Math.Cos(-evadeDistbend + effectDist)
            movePntb.dy = zipFlg * Math.Sin(-evadeDistbend + effectDist)
            Dim movePnt2 As coorDinate, bridgePnt2 As coorDinate
            ' movePnt2 is the straight part of a tooth, maxZip - zipFlg along the walk, and
            ' bridgePnt2 is the full pitch each pass moves the base by; with maxZip 8 and zipFlg 4
            ' the straight run is 4 long and the next tooth begins 8 further on.
            movePnt2.x = (maxZip - zipFlg) * Math.Cos(effectDist) : movePnt2.y = (maxZip - zipFlg) * Math.Sin(effectDist)
            bridgePnt2.x = maxZip * Math.Cos(effectDist) : bridgePnt2.y = maxZip * Math.Sin(effectDist)
            ' Both rows' base points are set to the walk start here, ox/oy for one row and dx/dy
            ' for the other; the d pair is used only after the o row is finished.
            LBaseLine.ox = LBaseLine.ox + LBasePntX
            LBaseLine.oy = LBaseLine.oy + LBasePntY
            LBaseLine.dx += LBasePntX : LBaseLine.dy += LBasePntY
            ' The o row's lead-in runs from the shifted start for zipIn along the walk. It is
            ' drawn, through ensureLine as figure 21, only when check3 is set, but the row always
            ' begins at the lead-in's end.
            bridgePnt.x = LBaseLine.ox + maxLBaseLine.ox : bridgePnt.y = LBaseLine.oy + maxLBaseLine.oy
            movePnt.x = bridgePnt.x + zipInPnt.x : movePnt.y = bridgePnt.y + zipInPnt.y
            If CBool(GetSetting(regName, "contents1", "check3", CStr(False))) = True Then
                ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 21, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
            End If
            LBaseLine.ox = movePnt.x : LBaseLine.oy = movePnt.y
            ' Each pass draws a diagonal, which ensureLine keeps only when it ends before the
            ' cut-off, and the straight run after it, which ensureLine shortens at the cut-off,
            ' then moves the base one pitch along the walk.
            For zipCounter = 1 To inLoop + 2
                If zipCounter = 1 Then
                    bridgePnt.x = LBaseLine.ox + elongFlg.ox
                    bridgePnt.y = LBaseLine.oy + elongFlg.oy
                    movePnt.x = LBaseLine.ox + elongFlg.ox + movePntb.ox
                    movePnt.y = LBaseLine.oy + elongFlg.oy + movePntb.oy
                    ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 11, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
                    bridgePnt.x = LBaseLine.ox + elongFlg.ox + movePntb.ox
                    bridgePnt.y = LBaseLine.oy + elongFlg.oy + movePntb.oy
                    movePnt.x = LBaseLine.ox + elongFlg.ox + movePntb.ox + movePnt2.x
                    movePnt.y = LBaseLine.oy + elongFlg.oy + movePntb.oy + movePnt2.y
                    ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 21, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
                    LBaseLine.ox = LBaseLine.ox + bridgePnt2.x : LBaseLine.oy += bridgePnt2.y
                Else
                    bridgePnt.x = LBaseLine.ox + elongFlg.ox
                    bridgePnt.y = LBaseLine.oy + elongFlg.oy
                    movePnt.x = LBaseLine.ox + elongFlg.ox + movePntb.ox
                    movePnt.y = LBaseLine.oy + elongFlg.oy + movePntb.oy
                    ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 11, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
                    bridgePnt.x = LBaseLine.ox + elongFlg.ox + movePntb.ox
                    bridgePnt.y = LBaseLine.oy + elongFlg.oy + movePntb.oy
                    movePnt.x = LBaseLine.ox + elongFlg.ox + movePntb.ox + movePnt2.x
                    movePnt.y = LBaseLine.oy + elongFlg.oy + movePntb.oy + movePnt2.y
                    ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 21, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
                    LBaseLine.ox = LBaseLine.ox + bridgePnt2.x : LBaseLine.oy += bridgePnt2.y
                End If
            Next
            ' The d row repeats the same steps from the walk start shifted by maxLBaseLine.dx/dy,
            ' with elongFlg.dx/dy and movePntb.dx/dy, so its teeth lean the opposite way.
            bridgePnt.x = LBaseLine.dx + maxLBaseLine.dx : bridgePnt.y = LBaseLine.dy + maxLBaseLine.dy
            movePnt.x = bridgePnt.x + zipInPnt.x : movePnt.y = bridgePnt.y + zipInPnt.y
            If CBool(GetSetting(regName, "contents1", "check3", CStr(False))) = True Then
                ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 21, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
            End If
            LBaseLine.dx = movePnt.x : LBaseLine.dy = movePnt.y
            ' Same pass count as the o row; both rows depend on ensureLine to stop at the cut-off
            ' rather than on the count.
            For zipCounter = 1 To inLoop + 2
                If zipCounter = 1 Then
                    bridgePnt.x = LBaseLine.dx + elongFlg.dx
                    bridgePnt.y = LBaseLine.dy + elongFlg.dy
                    movePnt.x = LBaseLine.dx + elongFlg.dx + movePntb.dx
                    movePnt.y = LBaseLine.dy + elongFlg.dy + movePntb.dy
                    ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 11, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
                    bridgePnt.x = LBaseLine.dx + elongFlg.dx + movePntb.dx
                    bridgePnt.y = LBaseLine.dy + elongFlg.dy + movePntb.dy
                    movePnt.x = LBaseLine.dx + elongFlg.dx + movePntb.dx + movePnt2.x
                    movePnt.y = LBaseLine.dy + elongFlg.dy + movePntb.dy + movePnt2.y
                    ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 21, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
                    LBaseLine.dx = LBaseLine.dx + bridgePnt2.x : LBaseLine.dy = LBaseLine.dy + bridgePnt2.y
                Else
                    bridgePnt.x = LBaseLine.dx + elongFlg.dx
                    bridgePnt.y = LBaseLine.dy + elongFlg.dy
                    movePnt.x = LBaseLine.dx + elongFlg.dx + movePntb.dx
                    movePnt.y = LBaseLine.dy + elongFlg.dy + movePntb.dy
                    ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 11, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
                    bridgePnt.x = LBaseLine.dx + elongFlg.dx + movePntb.dx
                    bridgePnt.y = LBaseLine.dy + elongFlg.dy + movePntb.dy
                    movePnt.x = LBaseLine.dx + elongFlg.dx + movePntb.dx + movePnt2.x
                    movePnt.y = LBaseLine.dy + elongFlg.dy + movePntb.dy + movePnt2.y
                    ensureLine(effectDist, calcStrctr.lf, calcStrctr.li, zipOut, 21, elmNo, bridgePnt.x, bridgePnt.y, movePnt.x, movePnt.y, ensurefststr5, ensurefststr15)
                    LBaseLine.dx = LBaseLine.dx + bridgePnt2.x : LBaseLine.dy = LBaseLine.dy + bridgePnt2.y
                End If
            Next
        End Sub
        ''' <summary>
        ''' Writes the segment from (fstpointX, fstpointY) to (lstpointX, lstpointY), clipped
        ''' against a cut-off at endPos pulled back by evadeLstDist against the walk direction.
        ''' endFlg False treats endPos as an x position and compares x values using vectorX for the
        ''' side; endFlg True does the same in y with vectorY. Figure 21 segments that cross the
        ''' cut-off are cut at it, figure 11 segments are kept only when they end before it, and any
        ''' other figNo writes nothing. A slantAng whose cosine (or sine, for endFlg True) is
        ''' exactly 0 also writes nothing.
        ''' </summary>
        Public Sub ensureLine(slantAng As Double, endFlg As Boolean, endPos As Double, evadeLstDist As Double, figNo As Short, elmNo As Integer, fstpointX As Double, fstpointY As Double, lstpointX As Double, lstpointY As Double, vectorX As Boolean, vectorY As Boolean)
            Dim x As Double, y As Double, slopeA As Double, dist As Double
            dist = 0
            Select Case endFlg
                Case False
                    If Math.Cos(slantAng) > 0 Then
                        ' (x, y) is where the segment's line meets the cut-off; a segment with no
                        ' change in x keeps lstpointY. Example: endPos 100, evadeLstDist 5 and a
                        ' walk toward +x give x = 95; for (90,0)-(98,4) the slope is 0.5, dist is
                        ' -45 and y is 2.5.
                        If lstpointX - fstpointX = 0 Then
                            x = endPos - evadeLstDist : y = lstpointY
                        Else
                            slopeA = (lstpointY - fstpointY) / (lstpointX - fstpointX)
                            dist = fstpointY - slopeA * fstpointX
                            x = endPos - evadeLstDist : y = slopeA * x + dist
                        End If
                        ' With vectorX False (walk toward +x): lstpointX < x means the whole
                        ' segment lies before the cut-off and is written; both ends beyond it
                        ' writes nothing; otherwise it starts at or before the cut-off and ends
                        ' past it, so only the part up to (x, y) is written. The example segment
                        ' becomes (90,0)-(95,2.5). vectorX True mirrors every comparison.
                        If figNo = 21 Then
                            If vectorX = False Then
                                If lstpointX < x Then
                                    Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                ElseIf lstpointX > x And fstpointX > x Then
                                Else
                                    If lstpointX > x Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, x, y)
                                    End If
                                End If
                            Else
                                If lstpointX > x Then
                                    Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                ElseIf lstpointX < x And fstpointX < x Then
                                Else
                                    If lstpointX < x Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, x, y)
                                    End If
                                End If
                            End If
                        Else
                            ' Figure 11 uses the same tests but never clips: a diagonal that
                            ' reaches or crosses the cut-off is left out entirely.
                            If figNo = 11 Then
                                If vectorX = False Then
                                    If lstpointX < x Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                    ElseIf lstpointX > x And fstpointX > x Then
                                    Else
                                        If lstpointX > x Then
                                        Else
                                        End If
                                    End If
                                Else
                                    If lstpointX > x Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                    ElseIf lstpointX < x And fstpointX < x Then
                                    Else
                                        If lstpointX < x Then
                                        Else
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf Math.Cos(slantAng) < 0 Then
                        ' A walk toward -x places the cut-off on the other side of endPos, at
                        ' endPos + evadeLstDist; the comparisons below match the +x case and rely
                        ' on vectorX for the side.
                        If lstpointX - fstpointX = 0 Then
                            x = endPos + evadeLstDist : y = lstpointY
                        Else
                            slopeA = (lstpointY - fstpointY) / (lstpointX - fstpointX)
                            dist = fstpointY - slopeA * fstpointX
                            x = endPos + evadeLstDist : y = slopeA * x + dist
                        End If
                        If figNo = 21 Then
                            If vectorX = False Then
                                If lstpointX < x Then
                                    Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                ElseIf lstpointX > x And fstpointX > x Then
                                Else
                                    If lstpointX > x Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, x, y)
                                    End If
                                End If
                            Else
                                If lstpointX > x Then
                                    Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                ElseIf lstpointX < x And fstpointX < x Then
                                Else
                                    If lstpointX < x Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, x, y)
                                    End If
                                End If
                            End If
                        Else
                            If figNo = 11 Then
                                If vectorX = False Then
                                    If lstpointX < x Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                    ElseIf lstpointX > x And fstpointX > x Then
                                    Else
                                        If lstpointX > x Then
                                        Else
                                        End If
                                    End If
                                Else
                                    If lstpointX > x Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                    ElseIf lstpointX < x And fstpointX < x Then
                                    Else
                                        If lstpointX < x Then
                                        Else
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                ' Horizontal far limit line: endPos is a y position, the cut-off is endPos -
                ' evadeLstDist when sin(slantAng) is positive and endPos + evadeLstDist when it is
                ' negative, and vectorY chooses the side, mirroring the x case.
                Case True
                    If Math.Sin(slantAng) > 0 Then
                        If lstpointX - fstpointX = 0 Then
                            y = endPos - evadeLstDist : x = lstpointX
                        Else
                            slopeA = (lstpointY - fstpointY) / (lstpointX - fstpointX)
                            dist = fstpointY - slopeA * fstpointX
                            ' x comes from solving the segment's line at the cut-off y; a segment
                            ' with no change in x keeps lstpointX.
                            y = endPos - evadeLstDist : x = (y - dist) / slopeA
                        End If
                        If figNo = 21 Then
                            If vectorY = False Then
                                If lstpointY < y Then
                                    Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                ElseIf lstpointY > y And fstpointY > y Then
                                Else
                                    If lstpointY > y Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, x, y)
                                    End If
                                End If
                            Else
                                If lstpointY > y Then
                                    Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                ElseIf lstpointY < y And fstpointY < y Then
                                Else
                                    If lstpointY < y Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, x, y)
                                    End If
                                End If
                            End If
                        Else
                            If figNo = 11 Then
                                If vectorY = False Then
                                    If lstpointY < y Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                    ElseIf lstpointY > y And fstpointY > y Then
                                    Else
                                        If lstpointY > y Then
                                        Else
                                        End If
                                    End If
                                Else
                                    If lstpointY > y Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                    ElseIf lstpointY < y And fstpointY < y Then
                                    Else
                                        If lstpointY < y Then
                                        Else
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf Math.Sin(slantAng) < 0 Then
                        If lstpointX - fstpointX = 0 Then
                            y = endPos + evadeLstDist : x = lstpointX
                        Else
                            slopeA = (lstpointY - fstpointY) / (lstpointX - fstpointX)
                            dist = fstpointY - slopeA * fstpointX
                            y = endPos + evadeLstDist : x = (y - dist) / slopeA
                        End If
                        If figNo = 21 Then
                            If vectorY = False Then
                                If lstpointY < y Then
                                    Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                ElseIf lstpointY > y And fstpointY > y Then
                                Else
                                    If lstpointY > y Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, x, y)
                                    End If
                                End If
                            Else
                                If lstpointY > y Then
                                    Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                ElseIf lstpointY < y And fstpointY < y Then
                                Else
                                    If lstpointY < y Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, x, y)
                                    End If
                                End If
                            End If
                        Else
                            If figNo = 11 Then
                                If vectorY = False Then
                                    If lstpointY < y Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                    ElseIf lstpointY > y And fstpointY > y Then
                                    Else
                                        If lstpointY > y Then
                                        Else
                                        End If
                                    End If
                                Else
                                    If lstpointY > y Then
                                        Call writeLine(figNo, elmNo, dxfElem(elmNo).co, fstpointX, fstpointY, lstpointX, lstpointY)
                                    ElseIf lstpointY < y And fstpointY < y Then
                                    Else
                                        If lstpointY < y Then
                                        Else
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
            End Select

        End Sub

        ''' <summary>
        ''' Splits a straight element into n dashes of length spacerLine separated by gaps of
        ''' spacerWidth, with an equal margin LBaseLine at each end. For kindName "lead" the _l
        ''' settings are read, margins and gaps are written as figure 41 in colour pattern (combo1)
        ''' and dashes as figure 21 in the element's co. For "mis" the _m settings are read and only
        ''' the dashes are written; any other kindName reads _m and writes nothing. The element
        ''' itself stays in dxfElem with gr = -grCounter.
        ''' </summary>
        Public Sub writeLineCutter(kindName As String, elmNo As Integer)
            Dim ensureX As Double, ensureY As Double, LBasePntX As Double, LBasePntY As Double
            Dim LBaseLine As Double, spacerLine As Double, spacerWidth As Double, srcLine As Double
            Dim angl As Double, tempPat() As String, lstentryPnt As Short
            Dim setstock As misLead, entryPnt As Short, pattern As Short, fstPntEnsure As Double
            Dim lstPntEnsure As Double, elmcounter As Short, edrillBlock As clsMainRead
            LBasePntX = dxfElem(elmNo).sx : LBasePntY = dxfElem(elmNo).sy
            Dim lstbasepointX As Double, lstbasepointY As Double
            lstbasepointX = dxfElem(elmNo).ex : lstbasepointY = dxfElem(elmNo).ey
            grCounter += 1 : dxfElem(elmNo).gr = CShort(grCounter * -1)
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            ' srcLine and angl are the LenghtL and calcAng of the element from start to end; every
            ' point written below is the start plus a distance along angl.
            srcLine = divline.LenghtL(LBasePntX, LBasePntY, lstbasepointX, lstbasepointY)
            angl = divline.calcAng(LBasePntX, LBasePntY, lstbasepointX, lstbasepointY)
            setstock = New misLead
            If kindName = "lead" Then
                tempPat = Split(GetSetting(regName, "contents2", "combo2_l", setstock.MLputDefaultstring(2)), ":")
                LBaseLine = tempPat(GetSetting(regName, "index2", "combo2_l", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo3_l", setstock.MLputDefaultstring(3)), ":")
                spacerLine = tempPat(GetSetting(regName, "index2", "combo3_l", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo4_l", setstock.MLputDefaultstring(4)), ":")
                spacerWidth = tempPat(GetSetting(regName, "index2", "combo4_l", CStr(0)))
            Else
                tempPat = Split(GetSetting(regName, "contents2", "combo2_m", setstock.MLputDefaultstring(2)), ":")
                LBaseLine = tempPat(GetSetting(regName, "index2", "combo2_m", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo3_m", setstock.MLputDefaultstring(3)), ":")
                spacerLine = tempPat(GetSetting(regName, "index2", "combo3_m", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo4_m", setstock.MLputDefaultstring(4)), ":")
                spacerWidth = tempPat(GetSetting(regName, "index2", "combo4_m", CStr(0)))
            End If
            tempPat = Split(GetSetting(regName, "contents2", "combo1", setstock.MLputDefaultstring(1)), ":")
            pattern = CShort(tempPat(GetSetting(regName, "index2", "combo1", CStr(0))))
            ' n satisfies margin + n dashes + (n - 1) gaps + margin = length, so n = floor((L + w
            ' - 2m) / (s + w)) and the remainder is split evenly into the two margins. Example: L
            ' 100, m 10, s 20, w 5 give 85 Mod 25 = 10, n = 3 and margins of 15, and 15 + 20 + 5 +
            ' 20 + 5 + 20 + 15 = 100. With no remainder the margins stay as read.
            If ((srcLine + spacerWidth) - LBaseLine * 2) Mod (spacerLine + spacerWidth) <> 0 Then
                lstentryPnt = CShort(((srcLine + spacerWidth) - LBaseLine * 2 - ((srcLine + spacerWidth) - LBaseLine * 2) Mod (spacerLine + spacerWidth)) / (spacerLine + spacerWidth))
                LBaseLine = LBaseLine + (((srcLine + spacerWidth) - LBaseLine * 2) Mod (spacerLine + spacerWidth)) / 2
            Else
                lstentryPnt = CShort(((srcLine + spacerWidth) - LBaseLine * 2) / (spacerLine + spacerWidth))
                LBaseLine = LBaseLine
            End If
            ' (ensureX, ensureY) is the running cursor; fstPntEnsure and lstPntEnsure hold the x
            ' and y of the next point, not two separate points.
            ensureX = LBasePntX : ensureY = LBasePntY
            fstPntEnsure = ensureX + LBaseLine * Math.Cos(angl)
            lstPntEnsure = ensureY + LBaseLine * Math.Sin(angl)
            ' For "mis" the margin is not written, but the cursor still moves past it, so the
            ' dashes land exactly where "lead" would put them.
            If kindName = "mis" Then
            ElseIf kindName = "lead" Then
                Call writeLine(41, elmNo, pattern, ensureX, ensureY, fstPntEnsure, lstPntEnsure)
            End If
            ensureX = fstPntEnsure : ensureY = lstPntEnsure
            ' Exit For on the last dash skips the trailing gap, so the n-th dash is followed
            ' directly by the end margin; with n below 1 the loop does not run and the two margins
            ' are written back to back.
            For entryPnt = 1 To lstentryPnt
                fstPntEnsure = ensureX + spacerLine * Math.Cos(angl)
                lstPntEnsure = ensureY + spacerLine * Math.Sin(angl)
                If kindName = "mis" Then
                    Call writeLine(21, elmNo, dxfElem(elmNo).co, ensureX, ensureY, fstPntEnsure, lstPntEnsure)
                ElseIf kindName = "lead" Then
                    Call writeLine(21, elmNo, dxfElem(elmNo).co, ensureX, ensureY, fstPntEnsure, lstPntEnsure)
                End If
                ensureX = fstPntEnsure : ensureY = lstPntEnsure
                If entryPnt = lstentryPnt Then Exit For
                fstPntEnsure = ensureX + spacerWidth * Math.Cos(angl)
                lstPntEnsure = ensureY + spacerWidth * Math.Sin(angl)
                If kindName = "mis" Then
                ElseIf kindName = "lead" Then
                    Call writeLine(41, elmNo, pattern, ensureX, ensureY, fstPntEnsure, lstPntEnsure)
                End If
                ensureX = fstPntEnsure : ensureY = lstPntEnsure
            Next
            fstPntEnsure = ensureX + LBaseLine * Math.Cos(angl)
            lstPntEnsure = ensureY + LBaseLine * Math.Sin(angl)
            If kindName = "mis" Then
            ElseIf kindName = "lead" Then
                Call writeLine(41, elmNo, pattern, ensureX, ensureY, fstPntEnsure, lstPntEnsure)
            End If
            ' Clears sc and se on every element, including the pieces just appended, then calls
            ' zeroModi on a new clsMainRead; each cutter and bridge routine here ends with this
            ' same sequence.
            For elmcounter = 0 To ec - 1
                dxfElem(elmcounter).sc = 0 : dxfElem(elmcounter).se = False
            Next
            edrillBlock = New clsMainRead
            edrillBlock.zeroModi()
        End Sub

        ''' <summary>
        ''' Cuts a straight element into pattern + 1 pieces, all written as figure 41 in the
        ''' element's co, leaving pattern unwritten gaps of bridgeWidth between them. combo2_bq
        ''' gives the gap count, combo3_bl the gap width and combo4_bh the length of each end piece.
        ''' Example: length 100, three gaps of 4 and end pieces of 10 give inner pieces of (100 - 20
        ''' - 12) / 2 = 34, so 10 + 4 + 34 + 4 + 34 + 4 + 10 = 100.
        ''' </summary>
        Public Sub writeBridge(kindName As String, elmNo As Integer)
            Dim bridgeCount As Short
            Dim srcLine As Double, angl As Double
            Dim bridgePosY As Double
            Dim ensureX As Double, ensureY As Double, elmcounter As Short, edrillBlock As clsMainRead
            Dim bridgeWidth As Double, bridgePosC As Double, pattern As Short
            Dim LBasePntX As Double, LBasePntY As Double, ensurepointX As Double, ensurepointY As Double
            Dim lstbasepointX As Double, lstbasepointY As Double
            Dim setstock As misLead, tempPat() As String
            LBasePntX = dxfElem(elmNo).sx : LBasePntY = dxfElem(elmNo).sy
            lstbasepointX = dxfElem(elmNo).ex
            lstbasepointY = dxfElem(elmNo).ey
            grCounter += 1 : dxfElem(elmNo).gr = CShort(grCounter * -1)
            Dim x As Short = dxfElem(elmNo).co
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            srcLine = divline.LenghtL(LBasePntX, LBasePntY, lstbasepointX, lstbasepointY)
            angl = divline.calcAng(LBasePntX, LBasePntY, lstbasepointX, lstbasepointY)
            setstock = New misLead
            ' All three values come from contents2 lists through index2 with misLead defaults;
            ' CShort and CDbl fail on a non-numeric entry.
            tempPat = Split(GetSetting(regName, "contents2", "combo2_bq", setstock.MLputDefaultstring(2)), ":")
            pattern = CShort(tempPat(GetSetting(regName, "index2", "combo2_bq", CStr(0))))
            tempPat = Split(GetSetting(regName, "contents2", "combo3_bl", setstock.MLputDefaultstring(3)), ":")
            bridgeWidth = CDbl(tempPat(GetSetting(regName, "index2", "combo3_bl", CStr(0))))
            tempPat = Split(GetSetting(regName, "contents2", "combo4_bh", setstock.MLputDefaultstring(4)), ":")
            bridgePosC = CDbl(tempPat(GetSetting(regName, "index2", "combo4_bh", CStr(0))))
            ' A single gap is centred: both end pieces become (length - bridgeWidth) / 2,
            ' replacing the combo4_bh value, e.g. 48 each for length 100 and width 4.
            If pattern = 1 Then
                bridgePosY = (srcLine - bridgeWidth) / 2
                bridgePosC = bridgePosY
            Else
                bridgePosY = (srcLine - bridgePosC * 2 - bridgeWidth * pattern) / (pattern - 1)
            End If
            ensureX = LBasePntX : ensureY = LBasePntY
            ' Each step writes the piece from the cursor and then moves the cursor a further
            ' bridgeWidth along angl without writing, which is what leaves each gap.
            ensurepointX = ensureX + bridgePosC * Math.Cos(angl) : ensurepointY = ensureY + bridgePosC * Math.Sin(angl)
            Call writeLine(41, elmNo, x, ensureX, ensureY, ensurepointX, ensurepointY)
            ensureX = ensurepointX + bridgeWidth * Math.Cos(angl)
            ensureY = ensurepointY + bridgeWidth * Math.Sin(angl)
            If pattern > 1 Then
                For bridgeCount = 1 To pattern - 1
                    ensurepointX = ensureX + bridgePosY * Math.Cos(angl)
                    ensurepointY = ensureY + bridgePosY * Math.Sin(angl)
                    Call writeLine(41, elmNo, x, ensureX, ensureY, ensurepointX, ensurepointY)
                    ensureX = ensurepointX + bridgeWidth * Math.Cos(angl)
                    ensureY = ensurepointY + bridgeWidth * Math.Sin(angl)
                Next
            End If
            ensurepointX = ensureX + bridgePosC * Math.Cos(angl)
            ensurepointY = ensureY + bridgePosC * Math.Sin(angl)
            Call writeLine(41, elmNo, x, ensureX, ensureY, ensurepointX, ensurepointY)
            For elmcounter = 0 To ec - 1
                dxfElem(elmcounter).sc = 0 : dxfElem(elmcounter).se = False
            Next
            edrillBlock = New clsMainRead
            edrillBlock.zeroModi()
        End Sub
        ''' <summary>
        ''' Same gap layout as writeBridge, measured along an arc from its sa, with arclength taken
        ''' from LenghtARC of sa, ea and ra. Lengths become angle steps of 2 * pie * length /
        ''' fulllineangle, where fulllineangle holds the circumference ra * 2 * pie. The two end
        ''' pieces are written as figure 41 and the inner pieces as figure 21, all through writeARC
        ''' in the element's co. Example: ra 10 makes the circumference about 62.83, so a 5-unit
        ''' piece spans 0.5 in angle.
        ''' </summary>
        Public Sub writeArcBridge(kindName As String, elmNo As Integer)
            Dim arclength As Double, angl As Double
            Dim fulllineangle As Double
            Dim bridgePosY As Double, pattern As Short
            Dim corNum As Short, setstock As misLead, tempPat() As String
            Dim bridgeWidth As Double, bridgePnt As Short, bridgePosC As Double
            Dim startAngle As Double, elmcounter As Short, edrillBlock As clsMainRead
            Dim endAngle As Double, ensureAngle As Double
            startAngle = dxfElem(elmNo).sa : endAngle = dxfElem(elmNo).ea
            grCounter += 1 : dxfElem(elmNo).gr = CShort(grCounter * -1)
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            arclength = divline.LenghtARC(startAngle, endAngle, dxfElem(elmNo).ra)
            fulllineangle = dxfElem(elmNo).ra * 2 * pie
            setstock = New misLead
            corNum = dxfElem(elmNo).co
            tempPat = Split(GetSetting(regName, "contents2", "combo2_bq", setstock.MLputDefaultstring(2)), ":")
            pattern = CShort(tempPat(GetSetting(regName, "index2", "combo2_bq", CStr(0))))
            tempPat = Split(GetSetting(regName, "contents2", "combo3_bl", setstock.MLputDefaultstring(3)), ":")
            bridgeWidth = CDbl(tempPat(GetSetting(regName, "index2", "combo3_bl", CStr(0))))
            tempPat = Split(GetSetting(regName, "contents2", "combo4_bh", setstock.MLputDefaultstring(4)), ":")
            bridgePosC = CDbl(tempPat(GetSetting(regName, "index2", "combo4_bh", CStr(0))))
            ' pattern 1 centres a single gap: end pieces of (arclength - bridgeWidth) / 2 and no
            ' inner pieces, since the loop range 1 To 0 is empty.
            If pattern = 1 Then
                bridgePosC = (arclength - bridgeWidth) / 2
            Else
                bridgePosY = (arclength - bridgePosC * 2 - bridgeWidth * pattern) / (pattern - 1)
            End If
            angl = dxfElem(elmNo).sa
            ' The first end piece starts at the element's sa; each later piece starts where the
            ' previous one ended plus the bridge width in angle, so the gaps are angle spans that
            ' are never written.
            ensureAngle = angl + pie * 2 * bridgePosC / fulllineangle
            Call writeARC(41, elmNo, corNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, angl, ensureAngle, dxfElem(elmNo).ra)
            angl = ensureAngle + pie * 2 * bridgeWidth / fulllineangle
            For bridgePnt = 1 To pattern - 1
                ensureAngle = angl + pie * 2 * bridgePosY / fulllineangle
                Call writeARC(21, elmNo, corNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, angl, ensureAngle, dxfElem(elmNo).ra)
                angl = ensureAngle + pie * 2 * bridgeWidth / fulllineangle
            Next
            ensureAngle = angl + pie * 2 * bridgePosC / fulllineangle
            Call writeARC(41, elmNo, corNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, angl, ensureAngle, dxfElem(elmNo).ra)
            For elmcounter = 0 To ec - 1
                dxfElem(elmcounter).sc = 0 : dxfElem(elmcounter).se = False
            Next
            edrillBlock = New clsMainRead
            edrillBlock.zeroModi()
        End Sub

        ''' <summary>
        ''' Full-circle version of the bridge cut: pattern gaps are spread evenly, the combo4_bh
        ''' value is always overwritten, and end pieces are figure 41 while inner ones are figure
        ''' 21. With pattern above 1 each inner piece is (circumference - pattern * bridgeWidth) /
        ''' pattern and each end piece half that, so angle 0 falls in the middle of a piece split
        ''' into the two ends. Example: ra 10, pattern 4 and width 2 give inner pieces of about
        ''' 13.71 and end pieces of about 6.85, totalling 62.83.
        ''' </summary>
        Public Sub writeCilcBridge(kindName As String, elmNo As Integer)
            Dim arclength As Double, angl As Double
            Dim fulllineangle As Double
            Dim bridgePosY As Double, pattern As Short
            Dim corNum As Short, setstock As misLead, tempPat() As String
            Dim bridgeWidth As Double, bridgePnt As Short, bridgePosC As Double
            Dim startAngle As Double, elmcounter As Short, edrillBlock As clsMainRead
            Dim endAngle As Double, ensureAngle As Double
            startAngle = dxfElem(elmNo).sa : endAngle = dxfElem(elmNo).ea
            grCounter += 1 : dxfElem(elmNo).gr = CShort(grCounter * -1)
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            ' arclength and fulllineangle both hold the whole circumference, and the layout below
            ' starts at angle 0 whatever the element's own angles are.
            arclength = dxfElem(elmNo).ra * 2 * pie
            fulllineangle = dxfElem(elmNo).ra * 2 * pie
            setstock = New misLead
            corNum = dxfElem(elmNo).co
            tempPat = Split(GetSetting(regName, "contents2", "combo2_bq", setstock.MLputDefaultstring(2)), ":")
            pattern = CShort(tempPat(GetSetting(regName, "index2", "combo2_bq", CStr(0))))
            tempPat = Split(GetSetting(regName, "contents2", "combo3_bl", setstock.MLputDefaultstring(3)), ":")
            bridgeWidth = CDbl(tempPat(GetSetting(regName, "index2", "combo3_bl", CStr(0))))
            tempPat = Split(GetSetting(regName, "contents2", "combo4_bh", setstock.MLputDefaultstring(4)), ":")
            bridgePosC = CDbl(tempPat(GetSetting(regName, "index2", "combo4_bh", CStr(0))))
            ' With one gap both end pieces are (circumference - bridgeWidth) / 2, so the gap sits
            ' opposite angle 0.
            If pattern = 1 Then
                bridgePosY = (arclength - bridgeWidth) / 2
                bridgePosC = bridgePosY
            Else
                bridgePosY = (arclength - bridgeWidth * pattern) / pattern
                bridgePosC = bridgePosY / 2
            End If
            angl = 0
            ensureAngle = angl + pie * 2 * bridgePosC / fulllineangle
            Call writeARC(41, elmNo, corNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, angl, ensureAngle, dxfElem(elmNo).ra)
            angl = ensureAngle + pie * 2 * bridgeWidth / fulllineangle
            For bridgePnt = 1 To pattern - 1
                ensureAngle = angl + pie * 2 * bridgePosY / fulllineangle
                Call writeARC(21, elmNo, corNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, angl, ensureAngle, dxfElem(elmNo).ra)
                angl = ensureAngle + pie * 2 * bridgeWidth / fulllineangle
            Next
            ensureAngle = angl + pie * 2 * bridgePosC / fulllineangle
            Call writeARC(41, elmNo, corNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, angl, ensureAngle, dxfElem(elmNo).ra)
            For elmcounter = 0 To ec - 1
                dxfElem(elmcounter).sc = 0 : dxfElem(elmcounter).se = False
            Next
            edrillBlock = New clsMainRead
            edrillBlock.zeroModi()
        End Sub
        ''' <summary>
        ''' Dash cut around a full circle: the writeLineCutter layout applied to the circumference
        ''' srcCircle, starting at angle 0, with each length turned into an angle of 2 * pie *
        ''' length / srcCircle and written through writeARC. The "lead", "mis" and other-kind rules
        ''' for margins, dashes and gaps follow writeLineCutter, with layerNum (combo1) as the
        ''' colour of the figure 41 pieces.
        ''' </summary>
        Public Sub writeCircleCutter(kindName As String, elmNo As Integer)
            Dim lstentryPnt As Short, LBasePntX As Double, elmcounter As Short
            Dim srcCircle As Double, LBaseLine As Double, spacerLine As Double, spacerWidth As Double
            Dim layerNum As Short, setstock As misLead, tempPat() As String
            grCounter += 1 : dxfElem(elmNo).gr = CShort(grCounter * -1)
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            srcCircle = dxfElem(elmNo).ra * 2 * pie
            setstock = New misLead
            If kindName = "lead" Then
                tempPat = Split(GetSetting(regName, "contents2", "combo2_l", setstock.MLputDefaultstring(2)), ":")
                LBaseLine = tempPat(GetSetting(regName, "index2", "combo2_l", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo3_l", setstock.MLputDefaultstring(3)), ":")
                spacerLine = tempPat(GetSetting(regName, "index2", "combo3_l", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo4_l", setstock.MLputDefaultstring(4)), ":")
                spacerWidth = tempPat(GetSetting(regName, "index2", "combo4_l", CStr(0)))
            Else
                tempPat = Split(GetSetting(regName, "contents2", "combo2_m", setstock.MLputDefaultstring(2)), ":")
                LBaseLine = tempPat(GetSetting(regName, "index2", "combo2_m", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo3_m", setstock.MLputDefaultstring(3)), ":")
                spacerLine = tempPat(GetSetting(regName, "index2", "combo3_m", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo4_m", setstock.MLputDefaultstring(4)), ":")
                spacerWidth = tempPat(GetSetting(regName, "index2", "combo4_m", CStr(0)))
            End If
            tempPat = Split(GetSetting(regName, "contents2", "combo1", setstock.MLputDefaultstring(1)), ":")
            layerNum = CShort(tempPat(GetSetting(regName, "index2", "combo1", CStr(0))))
            ' The same count as writeLineCutter, with both margins taken off the circumference.
            If (srcCircle + spacerWidth - LBaseLine * 2) Mod (spacerLine + spacerWidth) <> 0 Then
                lstentryPnt = CShort(((srcCircle + spacerWidth - LBaseLine * 2) - ((srcCircle + spacerWidth - LBaseLine * 2)) Mod (spacerLine + spacerWidth)) / (spacerLine + spacerWidth))
                LBaseLine = LBaseLine + ((srcCircle + spacerWidth - LBaseLine * 2) Mod (spacerLine + spacerWidth)) / 2
            Else
                lstentryPnt = CShort((srcCircle + spacerWidth - LBaseLine * 2) / (spacerLine + spacerWidth))
                LBaseLine = LBaseLine
            End If
            LBasePntX = 0
            Dim cursorPatch As Double, ensurepointX As Double
            ' LBasePntX serves as the running angle rather than an x coordinate; ra 10 and a
            ' margin of 15 give a first step of 2 * pie * 15 / (20 * pie) = 1.5.
            cursorPatch = LBasePntX + pie * 2 * LBaseLine / srcCircle
            If kindName = "mis" Then
            ElseIf kindName = "lead" Then
                Call writeARC(41, elmNo, layerNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, LBasePntX, cursorPatch, dxfElem(elmNo).ra)
            End If
            LBasePntX = cursorPatch
            ' As in writeLineCutter, Exit For after the last dash skips the trailing gap, and for
            ' "mis" the margins and gaps are skipped while the angle still advances past them.
            For elmcounter = 1 To lstentryPnt
                ensurepointX = LBasePntX + pie * 2 * spacerLine / srcCircle
                If kindName = "mis" Then
                    Call writeARC(21, elmNo, dxfElem(elmNo).co, dxfElem(elmNo).cx, dxfElem(elmNo).cy, LBasePntX, ensurepointX, dxfElem(elmNo).ra)
                ElseIf kindName = "lead" Then
                    Call writeARC(21, elmNo, dxfElem(elmNo).co, dxfElem(elmNo).cx, dxfElem(elmNo).cy, LBasePntX, ensurepointX, dxfElem(elmNo).ra)
                End If
                LBasePntX = ensurepointX
                If elmcounter = lstentryPnt Then Exit For
                ensurepointX = LBasePntX + pie * 2 * spacerWidth / srcCircle
                If kindName = "mis" Then
                ElseIf kindName = "lead" Then
                    Call writeARC(41, elmNo, layerNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, LBasePntX, ensurepointX, dxfElem(elmNo).ra)
                End If
                LBasePntX = ensurepointX
            Next
            ensurepointX = LBasePntX + pie * 2 * LBaseLine / srcCircle
            If kindName = "mis" Then
            ElseIf kindName = "lead" Then
                Call writeARC(41, elmNo, layerNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, LBasePntX, ensurepointX, dxfElem(elmNo).ra)
            End If
            Dim edrillBlock As clsMainRead
            For elmcounter = 0 To ec - 1
                dxfElem(elmcounter).sc = 0 : dxfElem(elmcounter).se = False
            Next
            edrillBlock = New clsMainRead
            edrillBlock.zeroModi()
        End Sub
        ''' <summary>
        ''' Dash cut along an arc element: the writeLineCutter count applied to arclength from
        ''' LenghtARC, starting at the element's sa and stepping in angle by 2 * pie * length /
        ''' fulllineangle, where fulllineangle is the circumference ra * 2 * pie. Margins and gaps
        ''' are written as figure 41 in layerNum only for "lead"; dashes are written as figure 21 in
        ''' the element's co for both "lead" and "mis".
        ''' </summary>
        Public Sub writeArcCutter(kindName As String, elmNo As Integer)
            Dim startAngle As Double, arclength As Double
            Dim fulllineangle As Double
            Dim LBaseLine As Double, spacerLine As Double, layerNum As Short
            Dim setstock As misLead, tempPat() As String
            Dim spacerWidth As Double, entryPnt As Short, fstPntEnsure As Double
            Dim elmcounter As Short, edrillBlock As clsMainRead
            Dim endAngle As Double
            startAngle = dxfElem(elmNo).sa : endAngle = dxfElem(elmNo).ea
            grCounter += 1 : dxfElem(elmNo).gr = CShort(grCounter * -1)
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            arclength = divline.LenghtARC(startAngle, endAngle, dxfElem(elmNo).ra)
            fulllineangle = dxfElem(elmNo).ra * 2 * pie
            setstock = New misLead
            If kindName = "lead" Then
                tempPat = Split(GetSetting(regName, "contents2", "combo2_l", setstock.MLputDefaultstring(2)), ":")
                LBaseLine = tempPat(GetSetting(regName, "index2", "combo2_l", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo3_l", setstock.MLputDefaultstring(3)), ":")
                spacerLine = tempPat(GetSetting(regName, "index2", "combo3_l", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo4_l", setstock.MLputDefaultstring(4)), ":")
                spacerWidth = tempPat(GetSetting(regName, "index2", "combo4_l", CStr(0)))
            Else
                tempPat = Split(GetSetting(regName, "contents2", "combo2_m", setstock.MLputDefaultstring(2)), ":")
                LBaseLine = tempPat(GetSetting(regName, "index2", "combo2_m", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo3_m", setstock.MLputDefaultstring(3)), ":")
                spacerLine = tempPat(GetSetting(regName, "index2", "combo3_m", CStr(0)))
                tempPat = Split(GetSetting(regName, "contents2", "combo4_m", setstock.MLputDefaultstring(4)), ":")
                spacerWidth = tempPat(GetSetting(regName, "index2", "combo4_m", CStr(0)))
            End If
            tempPat = Split(GetSetting(regName, "contents2", "combo1", setstock.MLputDefaultstring(1)), ":")
            layerNum = CShort(tempPat(GetSetting(regName, "index2", "combo1", CStr(0))))
            If ((arclength + spacerWidth) - LBaseLine * 2) Mod (spacerLine + spacerWidth) <> 0 Then
                entryPnt = CShort((((arclength + spacerWidth) - LBaseLine * 2) - (((arclength + spacerWidth) - LBaseLine * 2)) Mod (spacerLine + spacerWidth)) / (spacerLine + spacerWidth))
                LBaseLine = LBaseLine + (((arclength + spacerWidth) - LBaseLine * 2) Mod (spacerLine + spacerWidth)) / 2
            Else
                entryPnt = CShort(((arclength + spacerWidth) - LBaseLine * 2) / (spacerLine + spacerWidth))
                LBaseLine = LBaseLine
            End If
            ' fstPntEnsure and MovCursr are angles here: the current position and the next
            ' position along the arc.
            fstPntEnsure = startAngle
            Dim MovCursr As Double
            MovCursr = fstPntEnsure + pie * 2 * LBaseLine / fulllineangle
            If kindName = "mis" Then
            ElseIf kindName = "lead" Then
                Call writeARC(41, elmNo, layerNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, fstPntEnsure, MovCursr, dxfElem(elmNo).ra)
            End If
            fstPntEnsure = MovCursr
            Dim lstrestPoint As Short
            For lstrestPoint = 1 To entryPnt
                MovCursr = fstPntEnsure + pie * 2 * spacerLine / fulllineangle
                If kindName = "mis" Then
                    Call writeARC(21, elmNo, dxfElem(elmNo).co, dxfElem(elmNo).cx, dxfElem(elmNo).cy, fstPntEnsure, MovCursr, dxfElem(elmNo).ra)
                ElseIf kindName = "lead" Then
                    Call writeARC(21, elmNo, dxfElem(elmNo).co, dxfElem(elmNo).cx, dxfElem(elmNo).cy, fstPntEnsure, MovCursr, dxfElem(elmNo).ra)
                End If
                fstPntEnsure = MovCursr
                If lstrestPoint = entryPnt Then Exit For
                MovCursr = fstPntEnsure + pie * 2 * spacerWidth / fulllineangle
                If kindName = "mis" Then
                ElseIf kindName = "lead" Then
                    Call writeARC(41, elmNo, layerNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, fstPntEnsure, MovCursr, dxfElem(elmNo).ra)
                End If
                fstPntEnsure = MovCursr
            Next
            MovCursr = fstPntEnsure + pie * 2 * LBaseLine / fulllineangle
            If kindName = "mis" Then
            ElseIf kindName = "lead" Then
                Call writeARC(41, elmNo, layerNum, dxfElem(elmNo).cx, dxfElem(elmNo).cy, fstPntEnsure, MovCursr, dxfElem(elmNo).ra)
            End If
            For elmcounter = 0 To ec - 1
                dxfElem(elmcounter).sc = 0 : dxfElem(elmcounter).se = False
            Next
            edrillBlock = New clsMainRead
            edrillBlock.zeroModi()
        End Sub
        ''' <summary>
        ''' Appends one straight element at index ec: ReDim Preserve grows dxfElem to ec + 1 slots,
        ''' the new slot is filled and ec advances. gr takes the current grCounter, fi takes figNo,
        ''' co takes colorNum, and la and va are copied from elmNo, which must be an existing index.
        ''' le, an and the bx/by/tx/ty box are derived from the endpoints through LenghtL, Khantei
        ''' and rectangSearchL.
        ''' </summary>
        Public Sub writeLine(figNo As Short, elmNo As Integer, colorNum As Short, fstpointX As Double, fstpointY As Double, lstpointX As Double, lstpointY As Double)
            ' ReDim Preserve keeps the existing entries, so dxfElem(elmNo) can still be read after
            ' the array has grown.
            ReDim Preserve dxfElem(ec)
            dxfElem(ec).gr = grCounter
            dxfElem(ec).fi = figNo
            dxfElem(ec).la = dxfElem(elmNo).la
            dxfElem(ec).va = dxfElem(elmNo).va
            dxfElem(ec).co = colorNum
            dxfElem(ec).sx = fstpointX
            dxfElem(ec).sy = fstpointY
            dxfElem(ec).ex = lstpointX
            dxfElem(ec).ey = lstpointY
            Dim rectangRead As rectPoint
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            dxfElem(ec).le = divline.LenghtL(dxfElem(ec).sx, dxfElem(ec).sy, dxfElem(ec).ex, dxfElem(ec).ey)
            dxfElem(ec).an = divline.Khantei(dxfElem(ec).ey - dxfElem(ec).sy, dxfElem(ec).ex - dxfElem(ec).sx)
            rectangRead = divline.rectangSearchL(dxfElem(ec).sx, dxfElem(ec).sy, dxfElem(ec).ex, dxfElem(ec).ey)
            dxfElem(ec).bx = rectangRead.bx : dxfElem(ec).by = rectangRead.by
            dxfElem(ec).tx = rectangRead.tx : dxfElem(ec).ty = rectangRead.ty
            ' Incrementing last keeps ec equal to the slot count, so every loop in this file over
            ' 0 To ec - 1 also covers the pieces appended so far.
            ec += 1
        End Sub
        ''' <summary>
        ''' Appends one arc at index ec in the same way writeLine appends a line: it stores the
        ''' centre, radius and the two angles, normalises the angle pair through the blocks below,
        ''' computes the endpoints with clsGraphic.zahyouX and zahyouY, the length with LenghtARC
        ''' and two boxes with rectangSearchA and rectangSearchC, then advances ec.
        ''' </summary>
        Private Sub writeARC(figNo As Short, elmNo As Integer, colorNum As Short, cntpointX As Double, cntpointY As Double, startAngle As Double, endAngle As Double, Rad As Double)
            ReDim Preserve dxfElem(ec)
            Dim rectangRead As rectPoint
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            dxfElem(ec).gr = grCounter
            dxfElem(ec).fi = 2
            dxfElem(ec).la = dxfElem(elmNo).la
            dxfElem(ec).va = dxfElem(elmNo).va
            dxfElem(ec).co = colorNum
            dxfElem(ec).cx = cntpointX : dxfElem(ec).cy = cntpointY : dxfElem(ec).ra = Rad
            dxfElem(ec).sa = startAngle : dxfElem(ec).ea = endAngle
            ' An end angle of exactly 0 is stored as 2 * pie, so a piece that ends at angle 0 is
            ' kept as ending a full turn later.
            If dxfElem(ec).ea = 0 Then dxfElem(ec).ea = 2 * pie
            ' The blocks run in order and each sees the previous block's result. When both angles
            ' are negative, both are raised by 2 * pie if sa < ea; otherwise only ea is raised.
            If dxfElem(ec).sa < 0 And dxfElem(ec).ea < 0 Then
                If dxfElem(ec).sa < dxfElem(ec).ea Then
                    dxfElem(ec).sa = dxfElem(ec).sa + 2 * pie
                    dxfElem(ec).ea = dxfElem(ec).ea + 2 * pie
                Else
                    dxfElem(ec).sa = dxfElem(ec).sa
                    dxfElem(ec).ea = dxfElem(ec).ea + 2 * pie
                End If
            End If
            ' sa above ea with both non-negative means the arc crosses angle 0, so sa drops by 2 *
            ' pie. Example: sa 5 and ea 1 become about -1.28 and 1, and the next block leaves them
            ' there because -1.28 + 2 * pie is not below 1.
            If dxfElem(ec).sa >= 0 And dxfElem(ec).ea > 0 Then
                If dxfElem(ec).sa > dxfElem(ec).ea Then
                    dxfElem(ec).sa = dxfElem(ec).sa - 2 * pie
                    dxfElem(ec).ea = dxfElem(ec).ea
                End If
            End If
            ' A negative sa is raised by 2 * pie only when it would still stay below ea; e.g. sa
            ' -0.5 and ea 6 become about 5.78 and 6.
            If dxfElem(ec).sa < 0 And dxfElem(ec).ea > 0 Then
                If dxfElem(ec).sa + 2 * pie < dxfElem(ec).ea Then
                    dxfElem(ec).sa = dxfElem(ec).sa + 2 * pie
                    dxfElem(ec).ea = dxfElem(ec).ea
                Else
                    dxfElem(ec).sa = dxfElem(ec).sa
                    dxfElem(ec).ea = dxfElem(ec).ea
                End If
            End If
            If dxfElem(ec).sa >= 0 And dxfElem(ec).ea < 0 Then
                dxfElem(ec).sa = dxfElem(ec).sa
                dxfElem(ec).ea = dxfElem(ec).ea + 2 * pie
            End If
            Dim divisionarc As clsGraphic
            divisionarc = New clsGraphic
            ' The endpoints are computed from the normalised angles, so sx/sy and ex/ey follow the
            ' same sa-to-ea order.
            dxfElem(ec).sx = divisionarc.zahyouX(dxfElem(ec).sa, dxfElem(ec).ra, dxfElem(ec).cx)
            dxfElem(ec).sy = divisionarc.zahyouY(dxfElem(ec).sa, dxfElem(ec).ra, dxfElem(ec).cy)
            dxfElem(ec).ex = divisionarc.zahyouX(dxfElem(ec).ea, dxfElem(ec).ra, dxfElem(ec).cx)
            dxfElem(ec).ey = divisionarc.zahyouY(dxfElem(ec).ea, dxfElem(ec).ra, dxfElem(ec).cy)
            dxfElem(ec).le = divline.LenghtARC(dxfElem(ec).sa, dxfElem(ec).ea, dxfElem(ec).ra)
            rectangRead = divline.rectangSearchA(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra, dxfElem(ec).sa, dxfElem(ec).ea)
            dxfElem(ec).bx = rectangRead.bx : dxfElem(ec).by = rectangRead.by
            dxfElem(ec).tx = rectangRead.tx
            dxfElem(ec).ty = rectangRead.ty
            ' bx/by/tx/ty hold the rectangSearchA box of the arc itself, while rx and ry take the
            ' bx and ty of the rectangSearchC box for the whole circle, and rw and rh hold its
            ' diameter.
            rectangRead = divline.rectangSearchC(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra)
            dxfElem(ec).rx = rectangRead.bx : dxfElem(ec).ry = rectangRead.ty
            dxfElem(ec).rw = dxfElem(ec).ra * 2 : dxfElem(ec).rh = dxfElem(ec).ra * 2
            ec += 1
        End Sub
        ''' <summary>
        ''' Appends a whole circle at index ec without any geometry helper: the box is the centre
        ''' plus or minus Rad on both axes, rx/ry are its bx and ty corner as in writeARC, rw and rh
        ''' are the diameter, fi is 2, and la and va come from elmNo, after which ec advances.
        ''' </summary>
        Private Sub writeCircle(figNo As Short, elmNo As Integer, colorNum As Short, cntpointX As Double, cntpointY As Double, Rad As Double)
            ReDim Preserve dxfElem(ec)
            Dim divline As clsCommonCalc
            divline = New clsCommonCalc
            dxfElem(ec).fi = 2
            dxfElem(ec).la = dxfElem(elmNo).la
            dxfElem(ec).va = dxfElem(elmNo).va
            dxfElem(ec).co = colorNum
            dxfElem(ec).cx = cntpointX : dxfElem(ec).cy = cntpointY : dxfElem(ec).ra = Rad
            dxfElem(ec).bx = cntpointX - Rad : dxfElem(ec).by = cntpointY - Rad
            dxfElem(ec).tx = cntpointX + Rad : dxfElem(ec).ty = cntpointY + Rad
            dxfElem(ec).rx = dxfElem(ec).bx
            dxfElem(ec).ry = dxfElem(ec).ty
            dxfElem(ec).rw = dxfElem(ec).ra * 2 : dxfElem(ec).rh = dxfElem(ec).ra * 2
            ec += 1
        End Sub

    End Class
End Module
