Imports System.Windows.Forms


Module stocker
    ''' <summary>
    ''' Receives each stroke that writeZipper issues: the zipper angle in radians, zipElm.lf and
    ''' zipElm.li as endFlg and endPos, 2 as evadeLstDist, figNo 21 for straight strokes or 11 for
    ''' slanted ones, the element number widened from Short, and the stroke's start and end points.
    ''' </summary>
    Sub ensureLine(ByVal slantAng As Double, ByVal endFlg As Boolean, ByVal endPos As Double, ByVal evadeLstDist As Double, ByVal figNo As Short, ByVal elmNo As Integer, ByVal fstpointX As Double, ByVal fstpointY As Double, _
                   ByVal lstpointX As Double, ByVal lstpointY As Double)

    End Sub


    ''' <summary>
    ''' Gets the zipper's end points and orientation flag from calcZiper and works out every stroke
    ''' from fixed sizes and the line's angle. It then hands the strokes to ensureLine in a set
    ''' order: two end caps at the start point, then four strokes per element (slanted then straight
    ''' on the o side, the same on the d side). All offsets are relative to the start point; the end
    ''' point feeds only the length and the angle.
    ''' </summary>
    Sub writeZipper(ByVal elmVector As Boolean, ByVal elmNo As Short, ByVal fstLimLine As Short, ByVal sndLimLine As Short)

        Dim zippVector As Boolean = True
        ' calcZiper gets all four arguments unchanged. Its result supplies the start point (sx,
        ' sy), the end point (ex, ey), the ss flag that picks the offset branch below, and lf and
        ' li, which go unchanged into every ensureLine call.
        Dim zipElm As ziperElm = New writeElm.clsWriteElm().calcZiper(elmVector, elmNo, fstLimLine, sndLimLine)
        Dim chewy As Double
        Dim basePoint As coorDinateElms
        Dim doorOpenUppEl As coorDinateElms
        Dim doorOpenLowEl As coorDinateElms

        Dim newpointX As Double
        Dim newpointY As Double
        Dim endpointX As Double
        Dim endpointY As Double

        Dim overLapFlg As Boolean
        Dim angiPerpendicular As Boolean = False

        angiPerpendicular = zipElm.ss
        newpointX = zipElm.sx
        newpointY = zipElm.sy
        endpointX = zipElm.ex
        endpointY = zipElm.ey

        ' Goes up by one for each call.
        grCounter = grCounter + 1

        overLapFlg = False
        Dim calc As New commonCalc.clsCommonCalc
        Dim zipLenght As Double
        ' The length serves only to decide how many elements are drawn.
        zipLenght = calc.LenghtL(newpointX, newpointY, endpointX, endpointY)
        ' These are 45 degrees (pi/4) in radians; the angles compared below are pi/2 and 3*pi/2.
        Dim slantAng As Double = 0.78539816339725
        ' ziperCotR (2) is the slanted stroke length and is taken off the straight stroke, the
        ' upper half-width and the cap. chewyFstElm (5) and ziperOverlap (2) are both subtracted
        ' from the length before counting elements, and ziperOverlap is also what ensureLine
        ' receives as evadeLstDist.
        Dim ziperCotR As Short = 2
        Dim chewyFstElm As Short = 5
        Dim ziperOverlap As Short = 2
        Dim ziperAngle As Double
        ' The angle is compared below with pi/2 and 3*pi/2 and fed to Math.Cos and Math.Sin, so it
        ' is taken in radians.
        ziperAngle = calc.calcAng(newpointX, newpointY, endpointX, endpointY)

        Dim cotWidth As Double
        ' 10 is the full zipper width; half of it, 5, sets the side offsets below.
        Dim ziperCotLenght As Short = 10
        ' If cos is exactly 0 or +/-1 the full length of 10 is used; otherwise 10*|cos|, so 60
        ' degrees gives 5.
        If Math.Cos(ziperAngle) = 0 Or Math.Abs(Math.Cos(ziperAngle)) = 1 Then
            cotWidth = ziperCotLenght
        Else
            cotWidth = ziperCotLenght * Math.Abs(Math.Cos(ziperAngle))
        End If
        If ziperAngle = 1.5707963267945 Or ziperAngle = 4.7123889803834995 Then
            chewy = 0
        End If

        ' 9 is the pitch: the base point advances this far per element, and the straight stroke is
        ' this less 2.
        Dim ziperLength As Short = 9
        Dim ziper(30) As coorDinate
        ' A length of 100 gives 100-5-2 = 93; 93 Mod 9 = 3 and (93-3)/9 = 10 elements. Below 7,
        ' Mod keeps the negative sign (4 gives -3), so the count is 0 and the loop still runs
        ' twice.
        Dim chutePer As Double = (zipLenght - chewyFstElm - ziperOverlap) Mod ziperLength
        ' Assigning the Double quotient to Short rounds it; a count above 32767, from a length of
        ' roughly 295,000 units, throws an OverflowException here.
        Dim chuteElms As Short = (zipLenght - chewyFstElm - ziperOverlap - chutePer) / ziperLength

        'Upper Zipper
        Dim zippShift As coorDinate
        zippShift.x = (chewyFstElm + ziperCotR - ziperCotR * Math.Cos(ziperAngle)) * Math.Cos(ziperAngle)
        zippShift.y = (chewyFstElm + ziperCotR - ziperCotR * Math.Cos(ziperAngle)) * Math.Sin(ziperAngle)
        ' With the lead-in of 5 and the tooth size of 2 this vector is (7, 0) at angle 0 or (0, 7)
        ' at 90 degrees.
        zippShift.x = (chewyFstElm + ziperCotR) * Math.Cos(ziperAngle)
        zippShift.y = (chewyFstElm + ziperCotR) * Math.Sin(ziperAngle)

        'special angles, 0, 180, 90, and 270
        Select Case angiPerpendicular
            ' Near 90 or 270 degrees (|cos| < 0.01) the side offsets go on x divided by sin;
            ' otherwise on y divided by cos. At 0 degrees the upper half-width is 5 - 2*sin(45) =
            ' 3.586 and the lower one is 5. Just past the threshold, |cos| = 0.01 stretches 5 to
            ' 500.
            Case False
                ' Dividing a side offset by cos (or by sin) and putting it on y (or x) alone keeps
                ' its perpendicular distance from the line equal to the half-width: at 45 degrees,
                ' 3.586/0.707 = 5.07 on y is 3.586 across the line.
                If Math.Cos(ziperAngle) < 0.01 And Math.Cos(ziperAngle) > -0.01 Then
                    ' At 90 degrees sin is 1, so the o side sits at x = -3.586 and the d side at
                    ' +3.586; at 270 the signs flip. Either way the o side stays to the left of
                    ' the travel direction and the d side to the right.
                    doorOpenUppEl.ox = -(ziperCotLenght / 2 - ziperCotR * Math.Sin(slantAng)) / Math.Sin(ziperAngle)
                    doorOpenUppEl.oy = 0
                    doorOpenUppEl.dx = (ziperCotLenght / 2 - ziperCotR * Math.Sin(slantAng)) / Math.Sin(ziperAngle)
                    doorOpenUppEl.dy = 0
                    doorOpenLowEl.ox = -(ziperCotLenght / 2) / Math.Sin(ziperAngle)
                    doorOpenLowEl.oy = 0
                    doorOpenLowEl.dx = (ziperCotLenght / 2) / Math.Sin(ziperAngle)
                    doorOpenLowEl.dy = 0
                Else
                    doorOpenUppEl.ox = 0
                    ' At 0 degrees the o side is at y = +3.586; at 180 degrees cos is -1 and moves
                    ' it to -3.586, which is again left of the travel direction.
                    doorOpenUppEl.oy = (ziperCotLenght / 2 - ziperCotR * Math.Sin(slantAng)) / Math.Cos(ziperAngle)
                    doorOpenUppEl.dx = 0
                    doorOpenUppEl.dy = -(ziperCotLenght / 2 - ziperCotR * Math.Sin(slantAng)) / Math.Cos(ziperAngle)
                    doorOpenLowEl.ox = 0
                    doorOpenLowEl.oy = (ziperCotLenght / 2) / Math.Cos(ziperAngle)
                    doorOpenLowEl.dx = 0
                    doorOpenLowEl.dy = -(ziperCotLenght / 2) / Math.Cos(ziperAngle)
                End If
            ' The same offsets, but the test is on sin: near 0 or 180 degrees the y/cos form is
            ' used, and otherwise x/sin with |sin| >= 0.01.
            Case zippVector
                ' zippVector is set True above and never changed, so this branch is taken when
                ' calcZiper sets ss to True; it differs from the False branch only in which trig
                ' value is tested.
                If Math.Sin(ziperAngle) < 0.01 And Math.Sin(ziperAngle) > -0.01 Then
                    doorOpenUppEl.ox = 0
                    doorOpenUppEl.oy = (ziperCotLenght / 2 - ziperCotR * Math.Sin(slantAng)) / Math.Cos(ziperAngle)
                    doorOpenUppEl.dx = 0
                    doorOpenUppEl.dy = -(ziperCotLenght / 2 - ziperCotR * Math.Sin(slantAng)) / Math.Cos(ziperAngle)
                    doorOpenLowEl.ox = 0
                    doorOpenLowEl.oy = (ziperCotLenght / 2) / Math.Cos(ziperAngle)
                    doorOpenLowEl.dx = 0
                    doorOpenLowEl.dy = -(ziperCotLenght / 2) / Math.Cos(ziperAngle)
                Else
                    doorOpenUppEl.ox = -(ziperCotLenght / 2 - ziperCotR * Math.Sin(slantAng)) / Math.Sin(ziperAngle)
                    doorOpenUppEl.oy = 0
                    doorOpenUppEl.dx = (ziperCotLenght / 2 - ziperCotR * Math.Sin(slantAng)) / Math.Sin(ziperAngle)
                    doorOpenUppEl.dy = 0
                    doorOpenLowEl.ox = -(ziperCotLenght / 2) / Math.Sin(ziperAngle)
                    doorOpenLowEl.oy = 0
                    doorOpenLowEl.dx = (ziperCotLenght / 2) / Math.Sin(ziperAngle)
                    doorOpenLowEl.dy = 0
                End If
        End Select

        Dim doorOpenElms As coorDinateElms
        ' Two strokes of length 2 at +45 and -45 degrees from the zipper direction. At angle 0
        ' they end at (1.414, 1.414) and (1.414, -1.414).
        doorOpenElms.ox = ziperCotR * Math.Cos(slantAng + ziperAngle)
        doorOpenElms.oy = ziperCotR * Math.Sin(slantAng + ziperAngle)
        doorOpenElms.dx = ziperCotR * Math.Cos(-slantAng + ziperAngle)
        doorOpenElms.dy = ziperCotR * Math.Sin(-slantAng + ziperAngle)

        Dim shiftElmsLenght As coorDinate
        ' Each element's straight stroke is 9-2 = 7 units long, while the base point moves the
        ' full 9 units per element.
        shiftElmsLenght.x = (ziperLength - ziperCotR) * Math.Cos(ziperAngle)
        shiftElmsLenght.y = (ziperLength - ziperCotR) * Math.Sin(ziperAngle)

        Dim shiftElms As coorDinate
        ' The slanted and straight strokes of one element cover 1.414 + 7 = 8.414 units along the
        ' line, so 0.586 is left open before the next element begins 9 units on.
        shiftElms.x = ziperLength * Math.Cos(ziperAngle)
        shiftElms.y = ziperLength * Math.Sin(ziperAngle)

        ziper(14).x = chewy * Math.Cos(ziperAngle)
        ziper(14).y = chewy * Math.Sin(ziperAngle)

        overLapFlg = True
        If overLapFlg Then
            ziper(14).x = chewy * Math.Cos(ziperAngle)
            ziper(14).y = chewy * Math.Sin(ziperAngle)
            ziper(15).x = 0
            ziper(15).y = 0
        Else
            If chutePer - chewy < ziperCotR Then
                ziper(15).x = 0
                ziper(15).y = 0
                ziper(14).x = 0
                ziper(14).y = 0
            Else
                ziper(15).x = chewy * Math.Cos(ziperAngle)
                ziper(15).y = chewy * Math.Sin(ziperAngle)
                ziper(14).x = 0
                ziper(14).y = 0

            End If

        End If

        ' basePoint is a fresh local structure with all fields 0, so both of its ends start at the
        ' line's start point.
        basePoint.ox = basePoint.ox + newpointX
        basePoint.oy = basePoint.oy + newpointY
        basePoint.dx = basePoint.dx + newpointX
        basePoint.dy = basePoint.dy + newpointY

        Dim uppercotss As coorDinate
        Dim lowercotss As coorDinate
        ' End caps start at the lower offsets (half-width 5); with the start point at the origin
        ' and angle 0, the o cap runs from (0, 5) to (3, 5).
        uppercotss.x = basePoint.ox + doorOpenLowEl.ox
        uppercotss.y = basePoint.oy + doorOpenLowEl.oy
        ' End-cap strokes of length 5-2 = 3 along the direction, drawn from the lower side offsets
        ' on each side.
        lowercotss.x = basePoint.ox + doorOpenLowEl.ox + (chewyFstElm - ziperCotR) * Math.Cos(ziperAngle)
        lowercotss.y = basePoint.oy + doorOpenLowEl.oy + (chewyFstElm - ziperCotR) * Math.Sin(ziperAngle)
        ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 21, elmNo _
        , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)

        ' The d-side cap mirrors it: (0, -5) to (3, -5) in the same example.
        uppercotss.x = basePoint.dx + doorOpenLowEl.dx
        uppercotss.y = basePoint.dy + doorOpenLowEl.dy
        lowercotss.x = basePoint.dx + doorOpenLowEl.dx + (chewyFstElm - ziperCotR) * Math.Cos(ziperAngle)
        lowercotss.y = basePoint.dy + doorOpenLowEl.dy + (chewyFstElm - ziperCotR) * Math.Sin(ziperAngle)

        ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 21, elmNo _
          , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)
        ' Moves both ends 7 units along the line before the first element is drawn.
        basePoint.ox = basePoint.ox + zippShift.x
        basePoint.oy = basePoint.oy + zippShift.y
        basePoint.dx = basePoint.dx + zippShift.x
        basePoint.dy = basePoint.dy + zippShift.y

        ' Draws chuteElms+2 elements. Each one is a slanted stroke (figNo 11) and a straight
        ' stroke (figNo 21) on each side, then both ends move 9 units along the line.
        For chuteElmsCounter As Short = 1 To chuteElms + 2
            If chewy >= 0 Then
                'Upper Zipper
                uppercotss.x = basePoint.ox + doorOpenUppEl.ox
                uppercotss.y = basePoint.oy + doorOpenUppEl.oy
                lowercotss.x = basePoint.ox + doorOpenUppEl.ox + doorOpenElms.ox
                lowercotss.y = basePoint.oy + doorOpenUppEl.oy + doorOpenElms.oy

                ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 11, elmNo _
                  , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)
                uppercotss.x = basePoint.ox + doorOpenUppEl.ox + doorOpenElms.ox
                uppercotss.y = basePoint.oy + doorOpenUppEl.oy + doorOpenElms.oy
                lowercotss.x = basePoint.ox + doorOpenUppEl.ox + doorOpenElms.ox + shiftElmsLenght.x
                lowercotss.y = basePoint.oy + doorOpenUppEl.oy + doorOpenElms.oy + shiftElmsLenght.y

                ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 21, elmNo _
                  , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)

                ' The same element on the d side runs from (7, -3.586) to (8.414, -5), then on to
                ' (15.414, -5).
                uppercotss.x = basePoint.dx + doorOpenUppEl.dx
                uppercotss.y = basePoint.dy + doorOpenUppEl.dy
                lowercotss.x = basePoint.dx + doorOpenUppEl.dx + doorOpenElms.dx
                lowercotss.y = basePoint.dy + doorOpenUppEl.dy + doorOpenElms.dy
                ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 11, elmNo _
                  , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)

                uppercotss.x = basePoint.dx + doorOpenUppEl.dx + doorOpenElms.dx
                uppercotss.y = basePoint.dy + doorOpenUppEl.dy + doorOpenElms.dy
                lowercotss.x = basePoint.dx + doorOpenUppEl.dx + doorOpenElms.dx + shiftElmsLenght.x
                lowercotss.y = basePoint.dy + doorOpenUppEl.dy + doorOpenElms.dy + shiftElmsLenght.y
                ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 21, elmNo _
                  , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)
            Else
                'Upper Zipper
                uppercotss.x = basePoint.ox + doorOpenUppEl.ox
                uppercotss.y = basePoint.oy + doorOpenUppEl.oy
                lowercotss.x = basePoint.ox + doorOpenUppEl.ox + doorOpenElms.ox
                lowercotss.y = basePoint.oy + doorOpenUppEl.oy + doorOpenElms.oy
                ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 11, elmNo _
                  , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)

                uppercotss.x = basePoint.ox + doorOpenUppEl.ox + doorOpenElms.ox
                uppercotss.y = basePoint.oy + doorOpenUppEl.oy + doorOpenElms.oy
                lowercotss.x = basePoint.ox + doorOpenUppEl.ox + doorOpenElms.ox + shiftElmsLenght.x
                lowercotss.y = basePoint.oy + doorOpenUppEl.oy + doorOpenElms.oy + shiftElmsLenght.y

                ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 21, elmNo _
              , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)
                uppercotss.x = basePoint.dx + doorOpenUppEl.dx
                uppercotss.y = basePoint.dy + doorOpenUppEl.dy
                lowercotss.x = basePoint.dx + doorOpenUppEl.dx + doorOpenElms.dx
                lowercotss.y = basePoint.dy + doorOpenUppEl.dy + doorOpenElms.dy

                ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 11, elmNo _
                  , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)

                uppercotss.x = basePoint.dx + doorOpenUppEl.dx + doorOpenElms.dx
                uppercotss.y = basePoint.dy + doorOpenUppEl.dy + doorOpenElms.dy
                lowercotss.x = basePoint.dx + doorOpenUppEl.dx + doorOpenElms.dx + shiftElmsLenght.x
                lowercotss.y = basePoint.dy + doorOpenUppEl.dy + doorOpenElms.dy + shiftElmsLenght.y

                ensureLine(ziperAngle, zipElm.lf, zipElm.li, ziperOverlap, 21, elmNo _
              , uppercotss.x, uppercotss.y, lowercotss.x, lowercotss.y)
            End If
            ' Both ends advance together, which keeps the two sides paired. The second element's
            ' base is at (16, 0), and for a length of 100 (10 counted elements, 12 loop passes)
            ' the last one starts 7 + 11*9 = 106 units from the start point.
            basePoint.ox = basePoint.ox + shiftElms.x
            basePoint.oy = basePoint.oy + shiftElms.y
            basePoint.dx = basePoint.dx + shiftElms.x
            basePoint.dy = basePoint.dy + shiftElms.y
        Next


    End Sub

End Module
