''' <summary>
''' Plane-geometry helpers for the drawing elements: distances, arc lengths, directions from 0 to
''' 2π, bounding boxes, and the overall extent of a run of elements in dxfElem. Angles are radians
''' measured counter-clockwise, except in convNetAng, which works in degrees. Every arc routine uses
''' the same rule: a start angle above the end angle means the arc crosses 0, so the start is
''' lowered by 2π and the sweep runs upward to the end. calcAng and grCalcAng both pass their
''' differences to Khantei, and grCalcAng negates the Y difference.
''' </summary>
Module commonCalc
    '円周率(プログラム内の定数 6.283185307178, 1.5707963267945 などと同じ値)
    Public Const pie As Double = 3.141592653589

    Public Class clsCommonCalc

        '２点間の距離
        Public Function LenghtL(ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal ey As Double) As Double
            Return Math.Sqrt((ex - sx) ^ 2 + (ey - sy) ^ 2)
        End Function

        '円弧の長さ(角度はラジアン)
        Public Function LenghtARC(ByVal sa As Double, ByVal ea As Double, ByVal ra As Double) As Double
            ' An arc from 3π/2 to π/2 crosses 0, so the start becomes −π/2 and radius 10 gives
            ' 10π; equal angles give length 0, not a full circle.
            If sa > ea Then sa = sa - pie * 2
            Return ra * (ea - sa)
        End Function

        '線分の角度(0～2π) 縦方向の差、横方向の差の順
        Public Function Khantei(ByVal dy As Double, ByVal dx As Double) As Double
            If dx = 0 Then
                If dy > 0 Then Return pie / 2
                If dy < 0 Then Return pie * 3 / 2
                Return 0
            End If
            If dy = 0 Then
                If dx > 0 Then Return 0
                Return pie
            End If
            ' Atan only returns −π/2 to π/2, so left-half directions add π and lower-right ones
            ' add 2π: dy=1, dx=−1 gives −π/4 + π = 3π/4.
            Dim an As Double = Math.Atan(dy / dx)
            If dx < 0 Then
                an = an + pie
            ElseIf dy < 0 Then
                an = an + pie * 2
            End If
            Return an
        End Function

        '始点から終点への方向(ラジアン)
        Public Function calcAng(ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal ey As Double) As Double
            Return Khantei(ey - sy, ex - sx)
        End Function

        '画面上の中心から見た点の角度(画面座標はYが下向きなので反転する)
        Public Function grCalcAng(ByVal cx As Double, ByVal cy As Double, ByVal x As Double, ByVal y As Double) As Double
            Return Khantei(cy - y, x - cx)
        End Function

        '図面の角度(反時計回り・度)をDrawArcの開始角度(時計回り)に変換
        Public Function convNetAng(ByVal ang As Double) As Double
            Return 360 - ang
        End Function

        'テキストファイルの行数
        Public Function lineCount(ByVal fileName As String) As Integer
            If fileName = "" Then Return 0
            Return IO.File.ReadAllLines(fileName, System.Text.Encoding.Default).Length
        End Function

        '円弧の中間点
        Public Function getmidPoint(ByVal cx As Double, ByVal cy As Double, ByVal ra As Double, ByVal sa As Double, ByVal ea As Double) As pointData
            If sa > ea Then sa = sa - pie * 2
            ' After the wrap, the average of the two angles lies on the arc: 7π/4 to π/4 becomes
            ' −π/4 to π/4, whose middle is 0.
            getmidPoint.X = cx + ra * Math.Cos((sa + ea) / 2)
            getmidPoint.Y = cy + ra * Math.Sin((sa + ea) / 2)
        End Function

        '線分の外接BOX
        Public Function rectangSearchL(ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal ey As Double) As rectPoint
            rectangSearchL.bx = Math.Min(sx, ex)
            rectangSearchL.by = Math.Min(sy, ey)
            rectangSearchL.tx = Math.Max(sx, ex)
            rectangSearchL.ty = Math.Max(sy, ey)
        End Function

        '円弧の外接BOX(両端点と通過する象限点)
        Public Function rectangSearchA(ByVal cx As Double, ByVal cy As Double, ByVal ra As Double, ByVal sa As Double, ByVal ea As Double) As rectPoint
            If sa > ea Then sa = sa - pie * 2
            Dim rect As rectPoint = rectangSearchL(cx + ra * Math.Cos(sa), cy + ra * Math.Sin(sa), cx + ra * Math.Cos(ea), cy + ra * Math.Sin(ea))
            ' Multiples of π/2 from −4π to 4π are tested; each one strictly inside the arc pushes
            ' out the side of the box it faces. (k + 8) Mod 4 keeps the case non-negative, so 0,
            ' 1, 2 and 3 mean +X, +Y, −X and −Y.
            For k As Short = -8 To 8
                If sa < k * pie / 2 And k * pie / 2 < ea Then
                    Select Case (k + 8) Mod 4
                        Case 0 : rect.tx = cx + ra
                        Case 1 : rect.ty = cy + ra
                        Case 2 : rect.bx = cx - ra
                        Case 3 : rect.by = cy - ra
                    End Select
                End If
            Next
            Return rect
        End Function

        '円の外接BOX
        Public Function rectangSearchC(ByVal cx As Double, ByVal cy As Double, ByVal ra As Double) As rectPoint
            Return rectangSearchL(cx - ra, cy - ra, cx + ra, cy + ra)
        End Function

        '要素 first～last 全体の範囲
        Public Function ruberCalc(ByVal first As Integer, ByVal last As Integer) As limAeraElm
            ' The first element seeds all four limits; when last is below first the loop never
            ' runs and every field stays 0.
            For i As Integer = first To last
                If i = first Or dxfElem(i).bx < ruberCalc.ix Then ruberCalc.ix = dxfElem(i).bx
                If i = first Or dxfElem(i).by < ruberCalc.iy Then ruberCalc.iy = dxfElem(i).by
                If i = first Or dxfElem(i).tx > ruberCalc.ax Then ruberCalc.ax = dxfElem(i).tx
                If i = first Or dxfElem(i).ty > ruberCalc.ay Then ruberCalc.ay = dxfElem(i).ty
            Next
            ruberCalc.rw = ruberCalc.ax - ruberCalc.ix
            ruberCalc.rh = ruberCalc.ay - ruberCalc.iy
        End Function

    End Class
End Module
