''' <summary>
''' Turns a polyline segment, given as two endpoints and a bulge value, into circle-arc geometry:
''' centre, radius, start and end angles, arc length, a midpoint on the arc, chord length and a
''' chord angle. getArc drives the work. It takes the turning direction from getVector and the
''' radius from getRad. It then solves for the two centres that lie on the chord's perpendicular
''' bisector at that radius and keeps one by direction. Finally it converts both endpoints to angles
''' with getpointAngle. The arc is stored so that it runs counter-clockwise from sa to ea, so a
''' non-positive bulge swaps the roles of the endpoint angles.
''' </summary>
Module DxfConv
#Region "type declarations"
''' <summary>
''' Has the same ten field names that getArc fills on its result, although getArc itself builds a
''' threePntData.
''' </summary>
Private Structure getarcData

    Dim cx As Double '中心x
    Dim cy As Double '中心y
    Dim sa As Double '開始角度
    Dim ea As Double '終了角度
    Dim ra As Double '半径
    Dim mx As Double 'mid点
    Dim my As Double 'mid点
    Dim ci As Double '円周周長
    Dim le As Double 'Chordlength
    Dim an As Double 'Chordangle
End Structure
#End Region
#Region "class def."
Public Class clsDxfConv
    ''----------------------------------------------------------------------------
    ''機能     : 任意の二点とふくらみ量から直線と円要素中心座標及び半径を作る
    ''Param    : stpointX   開始点x
    ''Param    : stpointY   開始点y
    ''Param    : enpointX   終了点x
    ''Param    : enpointY   終了点y
    ''Param    : polyMount  ふくらみ量
    ''Return   : arcDatas    arc elements
    ''Date     :2004/03/22
    ''Usage    :$$ ret=getarc( start point X,start point Y, end point X, end point Y,bulge factor)
    ''Caution  :引数にColorが必要な場合はオーバーロードでどうぞ。
    ''Modify   :
    ''Revision :0.1
    ''----------------------------------------------------------------------------
    Public Function getArc(ByVal stpointX As Double, ByVal stpointY As Double, ByVal enpointX As Double, ByVal enpointY As Double, ByVal polyMount As Double) As threePntData
        ' The centre is ra away from both endpoints, so it lies on the chord's perpendicular
        ' bisector. Intersecting that line with a circle of radius ra around the start point gives
        ' two candidates. The bulge sign and size then choose between them.
        Const PI As Double = 3.141592653589
        Dim arcDatas As threePntData
        Dim cx As Double
        Dim cy As Double
        Dim MX As Double
        Dim MY As Double
        Dim mSA As Double '二点の中点線分の傾き
        Dim mSA2 As Double '二点の中点から垂直な線分の傾き
        Dim mSB As Double '二点の中点線分のｙ切片
        Dim mSB2 As Double '二点の中点から垂直な線分のｙ切片
        Dim solution() As Double
        Dim angle0s As Double
        Dim angle0e As Double
        Dim MXY As Double
        Dim RAD As Double
        Dim vector As Double
        vector = getVector(polyMount)
        RAD = getRad(stpointX, stpointY, enpointX, enpointY, polyMount)
        arcDatas.ra = RAD
        '二点の中点
        MX = stpointX + ((enpointX - stpointX) / 2)
        MY = stpointY + ((enpointY - stpointY) / 2)
        '線分傾き
        If enpointX <> stpointX And enpointY <> stpointY Then
            ' The guard above keeps out vertical chords, which would divide by zero, and
            ' horizontal ones, whose perpendicular slope would be infinite. For those chords mSA
            ' and mSB stay 0, and the selection branches below test coordinates instead of using
            ' them.
            mSA = (enpointY - stpointY) / (enpointX - stpointX)
            mSB = enpointY - (enpointX * mSA)
            '垂線傾き
            mSA2 = -(1 / mSA)
            ' Substituting x = MX gives -MX/mSA + MY + MX/mSA = MY, so this line passes through
            ' the chord midpoint (MX, MY).
            mSB2 = MY + (MX / mSA)
        End If
        '2次方程式
        ReDim solution(7)
        ' Putting y = mSA2*x + mSB2 into (x - stpointX)^2 + (y - stpointY)^2 = ra^2 gives a*x^2 +
        ' b*x + c = 0. Slot 0 holds the offset k = mSB2 - stpointY, and slots 1 to 3 hold a, b and
        ' c. Slots 4 to 7 hold the two roots as (x, y) pairs, the same layout that the vertical
        ' and horizontal branches fill.
        If enpointX <> stpointX And enpointY <> stpointY Then
            solution(0) = mSB2 - stpointY
            solution(1) = 1 + (mSA2 ^ 2)
            solution(2) = 2 * solution(0) * mSA2 - 2 * stpointX
            solution(3) = (stpointX ^ 2) + (solution(0) ^ 2) - (RAD ^ 2)
            ' Math.Max keeps a discriminant that rounding pushes just below zero from producing
            ' NaN. With a bulge of exactly 1 or -1 the two roots coincide at the midpoint.
            solution(4) = (-solution(2) + Math.Sqrt(Math.Max(0, (solution(2) ^ 2) - 4 * solution(1) * solution(3)))) / (2 * solution(1)) 'X1
            solution(5) = mSA2 * solution(4) + mSB2  'y
            solution(6) = (-solution(2) - Math.Sqrt(Math.Max(0, (solution(2) ^ 2) - 4 * solution(1) * solution(3)))) / (2 * solution(1)) 'X2
            solution(7) = mSA2 * solution(6) + mSB2  'y
        ElseIf enpointX = stpointX Then
            ' For a vertical chord the bisector is y = MY, so only x is unknown: x^2 -
            ' 2*stpointX*x + c = 0 with a = 1. Identical start and end points also land here.
            solution(0) = (stpointX ^ 2) + ((MY - stpointY) ^ 2) - (RAD ^ 2)
            solution(4) = (2 * stpointX + Math.Sqrt(Math.Max(0, (2 * stpointX) ^ 2 - 4 * solution(0)))) / 2
            solution(5) = MY
            solution(6) = (2 * stpointX - Math.Sqrt(Math.Max(0, (2 * stpointX) ^ 2 - 4 * solution(0)))) / 2
            solution(7) = MY
        ElseIf enpointY = stpointY Then
            solution(0) = (stpointY ^ 2) + ((MX - stpointX) ^ 2) - (RAD ^ 2)
            solution(4) = MX
            solution(5) = (2 * stpointY + Math.Sqrt(Math.Max(0, (2 * stpointY) ^ 2 - 4 * solution(0)))) / 2
            solution(6) = MX
            solution(7) = (2 * stpointY - Math.Sqrt(Math.Max(0, (2 * stpointY) ^ 2 - 4 * solution(0)))) / 2
        End If
        ' For a positive bulge every branch keeps the candidate on the left of the start-to-end
        ' direction, and otherwise the one on the right. An arc of more than half a circle (a
        ' bulge beyond 1 either way) has its centre on the other side. If no branch matches, cx
        ' and cy stay 0.
        Dim side As Double = vector
        If Math.Abs(polyMount) > 1 Then side = 1 - vector
        ' Sloped chords compare a candidate with the chord line; vertical and horizontal chords
        ' compare it with the start coordinate.
        If stpointX < enpointX And stpointY <> enpointY Then
            Select Case side
                Case 0
                    If solution(5) > (mSA * solution(4) + mSB) Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
                Case 1
                    If solution(5) < (mSA * solution(4) + mSB) Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
            End Select
        ElseIf stpointX = enpointX And stpointY < enpointY Then
            Select Case side
                Case 0
                    If solution(4) < stpointX Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
                Case 1
                    If solution(4) > stpointX Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
            End Select
        ElseIf stpointX > enpointX And stpointY <> enpointY Then
            Select Case side
                Case 0
                    If solution(5) < (mSA * solution(4) + mSB) Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
                Case 1
                    If solution(5) > (mSA * solution(4) + mSB) Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
            End Select
        ElseIf stpointX > enpointX And stpointY = enpointY Then
            Select Case side
                Case 0
                    If solution(5) < stpointY Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
                Case 1
                    If solution(5) > stpointY Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
            End Select
        ElseIf stpointX = enpointX And stpointY > enpointY Then
            Select Case side
                Case 0
                    If solution(4) > stpointX Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
                Case 1
                    If solution(4) < stpointX Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
            End Select
        ElseIf stpointX < enpointX And stpointY = enpointY Then
            Select Case side
                Case 0
                    If solution(5) > stpointY Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
                Case 1
                    If solution(5) < stpointY Then
                        cx = solution(4)
                        cy = solution(5)
                    Else
                        cx = solution(6)
                        cy = solution(7)
                    End If
            End Select
        End If
        arcDatas.cx = cx
        arcDatas.cy = cy

        ' Angles lie in [0, 2π) counter-clockwise from +x. For the example, the start gives π +
        ' atan(0.75) ≈ 3.785 and the end gives 2π - atan(0.75) ≈ 5.640.
        angle0s = getpointAngle(cx, cy, stpointX, stpointY)
        angle0e = getpointAngle(cx, cy, enpointX, enpointY)
        ' For vector 0 the arc runs from start to end. A start angle larger than the end angle is
        ' moved below zero so that sa < ea across the 0 direction; for example start 5.5 and end
        ' 0.5 become sa -0.783 and ea 0.5. For vector 1 the two angles swap roles. Two zero angles
        ' become a full circle from 0 to 2π.
        Select Case vector
            Case 0
                If angle0s = 0 And angle0e = 0 Then
                    arcDatas.sa = angle0s
                    arcDatas.ea = 2 * PI
                ElseIf angle0s > angle0e Then
                    arcDatas.sa = angle0s - (2 * PI)
                    arcDatas.ea = angle0e
                Else
                    arcDatas.sa = angle0s
                    arcDatas.ea = angle0e
                End If
            Case 1
                If angle0s = 0 And angle0e = 0 Then
                    arcDatas.sa = angle0e
                    arcDatas.ea = 2 * PI
                ElseIf angle0s < angle0e Then
                    arcDatas.sa = angle0e - (2 * PI)
                    arcDatas.ea = angle0s
                Else
                    arcDatas.sa = angle0e
                    arcDatas.ea = angle0s
                End If
        End Select
        ' Reduces to ra * (ea - sa), the arc length; for the example that is 1.25 * 1.855 ≈ 2.318.
        arcDatas.ci = (arcDatas.ra * 2 * PI * (arcDatas.ea - arcDatas.sa)) / (2 * PI) '円周率つかわにゃんのよっ

        'mid点計算用
        MXY = arcDatas.sa + ((arcDatas.ea - arcDatas.sa) / 2)
        ' MXY is the angle halfway through the sweep, wrapped into 0..2π; for the example it is
        ' about 4.712, or 3π/2.
        If MXY < 0 Then
            MXY = (2 * PI) + MXY
        End If
        If MXY > (2 * PI) Then
            MXY = MXY - (2 * PI)
        End If
        ' Every branch evaluates cx + ra*cos(MXY), cy + ra*sin(MXY) through a first-quadrant
        ' reference angle. The example midpoint is (1, 0.75 - 1.25) = (1, -0.5), which is 0.5
        ' below the chord, the bulge times half the chord.
        If MXY >= 0 And MXY < (PI / 2) Or MXY = (PI * 2) Then
            arcDatas.mx = arcDatas.cx + (arcDatas.ra * Math.Cos(MXY))
            arcDatas.my = arcDatas.cy + (arcDatas.ra * Math.Sin(MXY))
        ElseIf MXY = (PI / 2) Then
            arcDatas.mx = arcDatas.cx
            arcDatas.my = arcDatas.cy + arcDatas.ra
        ElseIf MXY > (PI / 2) And MXY <= PI Then
            arcDatas.mx = arcDatas.cx - (arcDatas.ra * Math.Cos(PI - MXY))
            arcDatas.my = arcDatas.cy + (arcDatas.ra * Math.Sin(PI - MXY))
        ElseIf MXY > PI And MXY < (PI * 1.5) Then
            arcDatas.mx = arcDatas.cx - (arcDatas.ra * Math.Cos(MXY - PI))
            arcDatas.my = arcDatas.cy - (arcDatas.ra * Math.Sin(MXY - PI))
        ElseIf MXY = (PI * 1.5) Then
            arcDatas.mx = arcDatas.cx
            arcDatas.my = arcDatas.cy - arcDatas.ra
        ElseIf MXY > (PI * 1.5) And MXY < (PI * 2) Then
            arcDatas.mx = arcDatas.cx + (arcDatas.ra * Math.Cos((PI * 2) - MXY))
            arcDatas.my = arcDatas.cy - (arcDatas.ra * Math.Sin((PI * 2) - MXY))
        Else
            ' Every finite MXY falls in one of the ranges above, so this branch is reached only
            ' for NaN; it returns without setting le and an.
            MsgBox("角度を計算する点が同一です。", MsgBoxStyle.OkOnly, "演算エラー")
            Return arcDatas
        End If
        Dim clsCmm As New commonCalc.clsCommonCalc '2008/06/03
        arcDatas.le = clsCmm.LenghtL(stpointX, stpointY, enpointX, enpointY)
        ' an is computed from the absolute rise and run of the chord, so swapping the endpoints
        ' does not change it.
        arcDatas.an = clsCmm.Khantei(Math.Abs(stpointY - enpointY), Math.Abs(stpointX - enpointX))
        Return arcDatas
    End Function
    ''----------------------------------------------------------------------------
    ''機能     : 行ベクトルの有無を返す
    ''Param    : polyMount ふくらみ量
    ''Return   : 0:+(ベクトル無し) 1:-(ベクトル有り)
    ''Date     :
    ''Usage    :$$ ret=getVector(double)
    ''Caution  :
    ''Modify   :
    ''Revision :0.1
    ''----------------------------------------------------------------------------
    Private Function getVector(ByVal polyMount As Double) As Double
        If polyMount > 0 Then
            ''vector:0(plus)/(-)1
            Return 0
        Else
            Return 1
        End If
    End Function
    ''----------------------------------------------------------------------------
    ''機能     : 曲率半径を返す
    ''Param    : stpointX   開始点x
    ''Param    : stpointY   開始点y
    ''Param    : enpointX   終了点x
    ''Param    : enpointY   終了点y
    ''Param    : polyMount  ふくらみ量
    ''Return   : 曲率半径
    ''Date     :
    ''Usage    :$$ ret=getRad(double,double,double,double,double)
    ''Caution  :
    ''Modify   :
    ''Revision :0.1
    ''----------------------------------------------------------------------------
    Private Function getRad(ByVal stpointX As Double, ByVal stpointY As Double, ByVal enpointX As Double, ByVal enpointY As Double, ByVal polyMount As Double) As Double
        Dim i_value As Double 'internal valiable
        ' 4*atan(bulge) is the arc's included angle, and the radius is half the chord divided by
        ' the sine of half that angle. Example: chord 2 and bulge 0.5 give sin(0.927) = 0.8 and a
        ' radius of 1.25, while bulge 1 gives a half circle of radius 1. A bulge of 0 makes the
        ' sine 0, so the result is positive infinity.
        i_value = 4 * Math.Atan(polyMount)
        Dim i_Chord As Double ' Chord length
        i_Chord = Math.Sqrt((enpointX - stpointX) ^ 2 + (enpointY - stpointY) ^ 2)
        Return Math.Abs(i_Chord / 2 / Math.Sin(i_value / 2))
    End Function
    ''----------------------------------------------------------------------------
    ''機能     : 直線x軸正方向とのなす角度(rad)
    ''Param    : centpointX  中心点x座標
    ''Param    : centpointY  中心点y座標
    ''Param    : pointX      任意点x座標
    ''Param    : pointY      任意点y座標
    ''Return   : 角度
    ''Date     :2004/03/22
    ''Usage    :$$ = getpointAngle(double,double,double,double)
    ''Caution  :
    ''Modify   :
    ''Revision :0.1
    ''----------------------------------------------------------------------------
    Private Function getpointAngle(ByVal centpointX As Double, ByVal centpointY As Double, ByVal pointX As Double, ByVal pointY As Double) As Double
        Const PI As Double = 3.141592653589
        Dim xmove As Double
        Dim ymove As Double
        Dim vecAngle As Double
        'vector init
        xmove = Math.Abs(pointX - centpointX)
        ymove = Math.Abs(pointY - centpointY)
        ' A zero xmove gives Infinity here, or NaN if both offsets are zero, but the branches that
        ' handle those cases never read vecAngle.
        vecAngle = Math.Atan(ymove / xmove) '中心点からの角度
        If centpointX < pointX And centpointY <= pointY Then '1,12-2
            getpointAngle = vecAngle
        ElseIf centpointX = pointX And centpointY < pointY Then '2,2-3
            getpointAngle = PI / 2
        ElseIf centpointX > pointX And centpointY <= pointY Then '3,3-7
            getpointAngle = PI - vecAngle
        ElseIf centpointX > pointX And centpointY > pointY Then '4,7-8
            getpointAngle = PI + vecAngle
        ElseIf centpointX = pointX And centpointY > pointY Then '5,8-10
            getpointAngle = (PI * 3) / 2
        ElseIf centpointX < pointX And centpointY > pointY Then '6,10-12
            getpointAngle = PI * 2 - vecAngle
        Else
            ' Centre and point coincide; the function then returns 0, the default for its Double
            ' result.
            MsgBox("角度を計算する点が同一です。", MsgBoxStyle.OkOnly, "演算エラー")
            Exit Function
        End If
    End Function
End Class
#End Region
End Module
