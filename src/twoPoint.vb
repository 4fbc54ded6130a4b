''' <summary>
''' Finds the centre of a circle of given radius that passes through two points, and the angular
''' range of the arc between them. cir_2Point intersects the perpendicular bisector of the points
''' with a circle of that radius around the first point, which gives two candidate centres. It keeps
''' the candidate with the smaller LenghtL result against the reference point. It then converts both
''' points' directions from that centre to degrees via getpointAngle and orders them into sa and ea
''' according to the sign of the radius argument.
''' </summary>
Friend Module TwoPoint
Public Class clsTwoPoint
    Function cir_2Point(ByVal firstX As Double, ByVal firstY As Double, ByVal secondX As Double, ByVal secondY As Double, ByVal rootpointX As Double, ByVal rootpointY As Double, ByVal rootRadius As Double) As Module1.twoPntData
        Const PI As Double = 3.141592653589
        Dim gyaku2, s_sita As Double
        Dim a(10) As Double
        Dim d1(2), d2(2), d3(2) As Double
        Dim mscom As New commonCalc.clsCommonCalc
        Dim p_size As Double
        Dim mouth As Short
        ' A negative radius selects the reversed arc (mouth 1) and is made positive for the
        ' geometry. A zero radius leaves mouth at 0.
        If rootRadius > 0 Then
            mouth = 0
        ElseIf rootRadius < 0 Then
            rootRadius = rootRadius * -1
            mouth = 1
        End If
        ' With equal x, the centre's y is the midpoint and its x solves x² − a(2)·x + a(1) = 0.
        ' For example, (0,0) and (0,2) with radius 2 give candidates (−√3, 1) and (√3, 1). A
        ' radius below half the distance makes the root's argument negative, and Math.Max clamps
        ' it to 0 so both candidates fall on the midpoint.
        If firstX = secondX Then
            a(0) = (firstY + secondY) / 2
            a(1) = (firstY - a(0)) ^ 2 + firstX ^ 2 - rootRadius ^ 2
            a(2) = 2 * firstX
            d2(0) = a(0)
            d1(0) = (a(2) - Math.Sqrt(Math.Max(0, (a(2) ^ 2) - (4 * a(1))))) / 2
            d3(0) = mscom.LenghtL(d1(0), d2(0), rootpointX, rootpointY)
            d2(1) = a(0)
            d1(1) = (a(2) + Math.Sqrt(Math.Max(0, (a(2) ^ 2) - (4 * a(1))))) / 2
            d3(1) = mscom.LenghtL(d1(1), d2(1), rootpointX, rootpointY)
        ElseIf firstY = secondY Then
            a(0) = (firstX + secondX) / 2
            a(1) = (firstX - a(0)) ^ 2 + firstY ^ 2 - rootRadius ^ 2
            a(2) = 2 * firstY
            d2(0) = (a(2) - Math.Sqrt(Math.Max(0, (a(2) ^ 2) - (4 * a(1))))) / 2
            d1(0) = a(0)
            d3(0) = mscom.LenghtL(d1(0), d2(0), rootpointX, rootpointY)
            d2(1) = (a(2) + Math.Sqrt(Math.Max(0, (a(2) ^ 2) - (4 * a(1))))) / 2
            d1(1) = a(0)
            d3(1) = mscom.LenghtL(d1(1), d2(1), rootpointX, rootpointY)
        Else
            '=計算始め=
            '６等を作る
            a(0) = 2 * (secondX - firstX)
            ' The bisector a(0)·x + a(2)·y = a(1) gives x = a(3) − a(4)·y. Putting that into the
            ' circle around the first point gives a(6)·y² + a(7)·y + a(8) = 0.
            a(1) = secondX ^ 2 - firstX ^ 2 + secondY ^ 2 - firstY ^ 2
            a(2) = 2 * (secondY - firstY)
            '７等を作る
            a(3) = a(1) / a(0)
            a(4) = a(2) / a(0)
            a(5) = firstX - a(3)
            a(6) = a(4) ^ 2 + 1
            a(7) = 2 * (a(4) * a(5) - firstY)
            a(8) = a(5) ^ 2 + firstY ^ 2 - rootRadius ^ 2
            '７等判別式
            If (a(7) ^ 2) - (4 * a(6) * a(8)) < 0 Then
                p_size = 0
            Else
                p_size = (a(7) ^ 2) - (4 * a(6) * a(8))
            End If
            d2(0) = (a(7) * -1 + Math.Sqrt(p_size)) / (2 * a(6))
            d1(0) = a(3) - (a(4) * d2(0))
            d3(0) = mscom.LenghtL(d1(0), d2(0), rootpointX, rootpointY)
            d2(1) = (a(7) * -1 - Math.Sqrt(p_size)) / (2 * a(6))
            d1(1) = a(3) - (a(4) * d2(1))
            d3(1) = mscom.LenghtL(d1(1), d2(1), rootpointX, rootpointY)
        End If
        ' The candidate with the smaller LenghtL result is kept, and on a tie the second candidate
        ' wins.
        If d3(0) < d3(1) Then
            cir_2Point.nx = d1(0)
            cir_2Point.ny = d2(0)
        Else
            cir_2Point.nx = d1(1)
            cir_2Point.ny = d2(1)
        End If

        ' s_sita is the first point's angle and gyaku2 the second's; mouth decides below which of
        ' them the arc starts from.
        s_sita = getpointAngle(cir_2Point.nx, cir_2Point.ny, firstX, firstY) * 180 / PI
        gyaku2 = getpointAngle(cir_2Point.nx, cir_2Point.ny, secondX, secondY) * 180 / PI
        ' With mouth 0 the arc runs from the first point's angle up to the second's, and with
        ' mouth 1 from the second's up to the first's. The start is taken down by 360 when it
        ' exceeds the end, so 270 and 90 become -90 and 90. Two angles of 0 give the full range 0
        ' to 360.
        Select Case mouth
            Case 0
                If s_sita = 0 And gyaku2 = 0 Then
                    cir_2Point.sa = s_sita
                    cir_2Point.ea = 360
                ElseIf s_sita > gyaku2 Then
                    cir_2Point.sa = s_sita - 360
                    cir_2Point.ea = gyaku2
                Else
                    cir_2Point.sa = s_sita
                    cir_2Point.ea = gyaku2
                End If
            Case Else
                If s_sita = 0 And gyaku2 = 0 Then
                    cir_2Point.sa = gyaku2
                    cir_2Point.ea = 360
                ElseIf s_sita < gyaku2 Then
                    cir_2Point.sa = gyaku2 - 360
                    cir_2Point.ea = s_sita
                Else
                    cir_2Point.sa = gyaku2
                    cir_2Point.ea = s_sita
                End If
        End Select
    End Function
    ''' <summary>
    ''' Uses the same quadrant rule as getvecAngle, returning radians on [0, 2π), and shows a
    ''' message box and returns 0 for coinciding points.
    ''' </summary>
    Private Function getpointAngle(ByVal centpointX As Double, ByVal centpointY As Double, ByVal pointX As Double, ByVal pointY As Double) As Double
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
            MsgBox("角度を計算する点が同一です", , "演算エラー")
        End If
        Return llen1
    End Function
End Class
End Module
