''' <summary>
''' Finds the circle through three points and the arc that runs from the first point through the
''' second to the third. cir_3Point intersects two perpendicular bisectors to get the centre, takes
''' the radius from the first point, and gets the start and end angles in radians from getvecAngle.
''' It sets the turning direction from the side of the start-to-end chord on which the middle point
''' lies. It then stores the angles so the arc runs upward from sa to ea and turns the sweep into a
''' signed bulge, with er cleared whenever no circle can be formed.
''' </summary>
Friend Module threePoint
Public Class clsThreePoint
    Function cir_3Point(ByVal startX As Double, ByVal startY As Double, ByVal midX As Double, ByVal midY As Double, ByVal endX As Double, ByVal endY As Double) As Module1.threePntData
        Const PI As Double = 3.141592653589
        ' er starts True and every early exit below clears it, leaving the other fields at zero,
        ' so callers must test er first.
        cir_3Point.er = True
        Dim ans(15) As Double
        Dim samePnt As Boolean
        '対象円の中心点及び座標軸向きの決定
        If startX = midX And startY = midY Then
            samePnt = True
        ElseIf startX = endX And startY = endY Then
            samePnt = True
        ElseIf midX = endX And midY = endY Then
            samePnt = True
        ElseIf startX = midX Then
            ans(0) = midX ^ 2 + midY ^ 2 - endX ^ 2 - endY ^ 2
            ans(1) = 2 * (endX - midX)
            If ans(1) = 0 Then
                cir_3Point.er = False
                Exit Function
            End If
            ans(2) = 2 * (endY - midY)
            ans(3) = startX ^ 2 + startY ^ 2 - endX ^ 2 - endY ^ 2
            ans(4) = 2 * (endX - startX)
            ans(5) = 2 * (endY - startY)
        ElseIf startX = endX Or startY = endY Then
            ans(0) = startX ^ 2 + startY ^ 2 - midX ^ 2 - midY ^ 2
            ans(1) = 2 * (midX - startX)
            If ans(1) = 0 Then
                cir_3Point.er = False
                Exit Function
            End If
            ans(2) = 2 * (midY - startY)
            ans(3) = midX ^ 2 + midY ^ 2 - endX ^ 2 - endY ^ 2
            ans(4) = 2 * (endX - midX)
            ans(5) = 2 * (endY - midY)
        ElseIf midX = endX Or midY = endY Then
            ans(0) = startX ^ 2 + startY ^ 2 - midX ^ 2 - midY ^ 2
            ans(1) = 2 * (midX - startX)
            If ans(1) = 0 Then

                cir_3Point.er = False
                Exit Function
            End If
            ans(2) = 2 * (midY - startY)
            ans(3) = startX ^ 2 + startY ^ 2 - endX ^ 2 - endY ^ 2
            ans(4) = 2 * (endX - startX)
            ans(5) = 2 * (endY - startY)
        Else
            ans(0) = startX ^ 2 + startY ^ 2 - midX ^ 2 - midY ^ 2
            ans(1) = 2 * (midX - startX)
            If ans(1) = 0 Then
                cir_3Point.er = False
                Exit Function
            End If
            ans(2) = 2 * (midY - startY)
            ans(3) = startX ^ 2 + startY ^ 2 - endX ^ 2 - endY ^ 2
            ans(4) = 2 * (endX - startX)
            ans(5) = 2 * (endY - startY)
        End If
        ' Two coinciding points leave no circle to solve.
        If samePnt Then
            cir_3Point.er = False
            Exit Function
        End If
        ' Substituting x = ans(6) + ans(7)·y into the second equation leaves ans(8)·y = ans(9).
        ' For example, (0,0), (1,1), (2,2) give ans(7) = -1 and ans(4) = ans(5) = 4, so ans(8) = 0
        ' and er is cleared.
        ans(6) = -1 * (ans(0) / ans(1))
        ans(7) = -1 * (ans(2) / ans(1))
        ans(8) = ans(4) * ans(7) + ans(5)
        '２線の傾きが等しい場合
        If ans(8) = 0 Then
            cir_3Point.er = False
            Exit Function
        End If
        ans(9) = -1 * ans(3) - ans(4) * ans(6)
        ans(10) = ans(9) / ans(8)
        ' Worked case: start (1,0), mid (0,1) and end (-1,0) give ans(8) = -4 and ans(9) = 0, so
        ' the centre is (0,0) and the radius is 1.
        cir_3Point.cy = ans(10)
        ans(11) = -1 * ans(0) - ans(2) * ans(10)
        cir_3Point.cx = ans(11) / ans(1)
        '半径
        cir_3Point.ra = Math.Sqrt((startX - cir_3Point.cx) ^ 2 + (startY - cir_3Point.cy) ^ 2)
        '開始、終了角の設定
        Dim startAng As Double
        Dim endAng As Double
        startAng = getvecAngle(cir_3Point.cx, cir_3Point.cy, startX, startY)
        endAng = getvecAngle(cir_3Point.cx, cir_3Point.cy, endX, endY)
        Dim slant, intercept As Double
        ' ve is 0 when the middle point lies to the right of the chord directed from start to end,
        ' 1 when it lies to the left, and -1 when it lies on the chord. Each branch below applies
        ' that test for one orientation of the chord. In the worked case the chord points left
        ' along y = 0 and the middle point is above it, so ve is 0.
        If startX < endX And startY <> endY Then
            slant = (endY - startY) / (endX - startX)
            intercept = startY - startX * slant
            If midY < slant * midX + intercept Then '反時計回り
                cir_3Point.ve = 0
            ElseIf midY = slant * midX + intercept Then '完全一致
                cir_3Point.ve = -1
            Else '時計回り
                cir_3Point.ve = 1
            End If
        Else
            If startX = endX And startY < endY Then '線が垂直
                If startX < midX Then
                    cir_3Point.ve = 0
                ElseIf startX = midX Then
                    cir_3Point.ve = -1
                Else
                    cir_3Point.ve = 1
                End If
            ElseIf startX > endX And startY <> endY Then
                slant = (endY - startY) / (endX - startX)
                intercept = startY - startX * slant
                If midY > slant * midX + intercept Then '反時計回り
                    cir_3Point.ve = 0
                ElseIf midY = slant * midX + intercept Then '完全一致
                    cir_3Point.ve = -1
                Else '時計回り
                    cir_3Point.ve = 1
                End If
            ElseIf startX > endX And startY = endY Then '線が平行 
                If startY < midY Then
                    cir_3Point.ve = 0
                ElseIf startY = midY Then
                    cir_3Point.ve = -1
                Else
                    cir_3Point.ve = 1
                End If
            ElseIf startX = endX And startY > endY Then
                If startX > midX Then
                    cir_3Point.ve = 0
                ElseIf startX = midX Then
                    cir_3Point.ve = -1
                Else
                    cir_3Point.ve = 1
                End If
            ElseIf startX < endX And startY = endY Then
                If startY > midY Then
                    cir_3Point.ve = 0
                ElseIf startY = midY Then
                    cir_3Point.ve = -1
                Else
                    cir_3Point.ve = 1
                End If
            End If
        End If
        ' Clockwise arcs swap the two angles so the stored arc runs from sa up to ea. With ve -1
        ' both angles stay 0.
        Select Case cir_3Point.ve
            Case 0 '反時計回り
                cir_3Point.sa = startAng
                cir_3Point.ea = endAng
            Case 1 '時計回り
                cir_3Point.ea = startAng
                cir_3Point.sa = endAng
        End Select
        ' An end angle of 0 is read as a full turn, so sa π/2 with ea 0 becomes ea 2π, a sweep of
        ' 3π/2.
        If cir_3Point.ea = 0 Then cir_3Point.ea = 2 * PI
        If cir_3Point.sa < 0 And cir_3Point.ea < 0 Then
            If cir_3Point.sa < cir_3Point.ea Then
                cir_3Point.sa = cir_3Point.sa + (2 * PI)
                cir_3Point.ea = cir_3Point.ea + (2 * PI)
            Else
                cir_3Point.sa = cir_3Point.sa
                cir_3Point.ea = cir_3Point.ea + (2 * PI)
            End If
        End If
        ' When sa exceeds ea, sa is moved one turn down so that ea minus sa is the sweep. For
        ' example, sa 3π/2 and ea π/2 become sa -π/2, a sweep of π.
        If cir_3Point.sa >= 0 And cir_3Point.ea > 0 Then
            If cir_3Point.sa > cir_3Point.ea Then
                cir_3Point.sa = cir_3Point.sa - (2 * PI)
                cir_3Point.ea = cir_3Point.ea
            End If
        End If
        If cir_3Point.sa < 0 And cir_3Point.ea > 0 Then
            If cir_3Point.sa + (2 * PI) < cir_3Point.ea Then
                cir_3Point.sa = cir_3Point.sa + (2 * PI)
                cir_3Point.ea = cir_3Point.ea
            Else
                cir_3Point.sa = cir_3Point.sa
                cir_3Point.ea = cir_3Point.ea
            End If
        End If
        If cir_3Point.sa >= 0 And cir_3Point.ea < 0 Then
            cir_3Point.sa = cir_3Point.sa
            cir_3Point.ea = cir_3Point.ea + (2 * PI)
        End If

        ' The bulge is the tangent of a quarter of the sweep, made negative for clockwise arcs.
        ' The worked semicircle gives va π and bu 1.
        cir_3Point.va = cir_3Point.ea - cir_3Point.sa
        Select Case cir_3Point.ve
            Case -1 ' 直線
                cir_3Point.bu = 0
            Case 0 '反時計回り
                cir_3Point.bu = Math.Tan(cir_3Point.va / 4)
            Case Else '時計回り
                cir_3Point.bu = Math.Tan(cir_3Point.va / 4) * -1
        End Select
    End Function
    ''' <summary>
    ''' Returns the direction from the centre to the point in radians on [0, 2π). It picks the
    ''' quadrant from the coordinate comparisons and applies it to the arctangent of the absolute
    ''' offsets. A zero x offset makes the division infinite, but those cases take the fixed π/2 or
    ''' 3π/2 instead. Coinciding points show a message box and return 0.
    ''' </summary>
    Private Function getvecAngle(ByVal centpointX As Double, ByVal centpointY As Double, ByVal pointX As Double, ByVal pointY As Double) As Double
        Const PI As Double = 3.141592653589
        Dim sqt1, llen1 As Double
        Dim calPoint1, calPoint2 As Double

        calPoint1 = Math.Abs(pointX - centpointX)
        calPoint2 = Math.Abs(pointY - centpointY)
        sqt1 = Math.Atan(calPoint2 / calPoint1)
        If centpointX < pointX And centpointY <= pointY Then
            llen1 = sqt1
        ElseIf centpointX = pointX And centpointY < pointY Then
            llen1 = PI / 2
        ElseIf centpointX > pointX And centpointY <= pointY Then
            llen1 = PI - sqt1
        ElseIf centpointX > pointX And centpointY > pointY Then
            llen1 = PI + sqt1
        ElseIf centpointX = pointX And centpointY > pointY Then
            llen1 = 3 * PI / 2
        ElseIf centpointX < pointX And centpointY > pointY Then
            llen1 = 2 * PI - sqt1
        Else
            MsgBox("角度を計算する点が同一です。", , "演算エラー")
        End If
        Return llen1
    End Function
End Class
End Module
