''' <summary>
''' Maps drawing elements into picture coordinates, picks pens and dimension labels for them, and
''' finds which element lies under a picture point. The write methods read each element's source
''' geometry from grElm and dxfElem, scale it by picData.re and ratio, shift it by picData.mx and
''' picData.my, flip Y against picData.hi, and store the result in regrElm. writeLine also appends
''' dimension labels to letterCont through readLetterPos, which advances le. congnizeNo and
''' elmSearch take positions from regrElm, so an element must have been written before either search
''' can hit it.
''' </summary>
Module Graphic

	''' <summary>
	''' The colour of the lines that writeLine gives dimension text.
	''' </summary>
	Public Const dimenCol As Integer = 8

	''' <summary>
	''' Pen settings returned by indicPen: a colour, a width and a dash-style name held as a string.
	''' </summary>
	Public Structure penCont
		Dim co As Color
		Dim wi As Short
		Dim va As String
	End Structure

	''' <summary>
	''' Holds no fields of its own; every method reads and writes the module-level arrays, so one
	''' instance serves as well as another.
	''' </summary>
	Public Class clsGraphic

		''' <summary>
		''' Returns the X of the point at angle Kakudo (radians) on a circle of radius Hankei about
		''' centerX, quadrant by quadrant, the first quadrant giving centerX + Hankei·cos(Kakudo). A
		''' negative angle is first lifted by one turn; a value above 6.283185307178 after that
		''' matches no branch and returns 0. Example: Kakudo 1, Hankei 2, centerX 5 gives 5 + 2·cos
		''' 1 ≈ 6.081.
		''' </summary>
		Public Function zahyouX(ByVal Kakudo As Double, ByVal Hankei As Double, ByVal centerX As Double) As Double
			If Kakudo < 0 Then Kakudo = (6.283185307178 + Kakudo)
			If Kakudo >= 0 And Kakudo < 1.5707963267945 Then
				zahyouX = centerX + Hankei * Math.Cos(Kakudo)
			ElseIf Kakudo = 1.5707963267945 Then
				zahyouX = centerX
			ElseIf Kakudo > 1.5707963267945 And Kakudo < pie Then
				zahyouX = centerX - Hankei * Math.Sin(Kakudo - 1.5707963267945)
			ElseIf Kakudo >= pie And Kakudo < 4.7123889803834995 Then
				zahyouX = centerX - Hankei * Math.Cos(Kakudo - pie)
			ElseIf Kakudo = 4.7123889803834995 Then
				zahyouX = centerX
			ElseIf Kakudo > 4.7123889803834995 And Kakudo <= 6.283185307178 Then
				zahyouX = centerX + Hankei * Math.Sin(Kakudo - 4.7123889803834995)
			End If
		End Function

		''' <summary>
		''' Companion of zahyouX for Y, with the same lifting and range. Y grows with the sine, so
		''' the result is in drawing orientation, not yet flipped for the picture. Example: Kakudo
		''' 1, Hankei 2, centerY 5 gives 5 + 2·sin 1 ≈ 6.683; exactly 1.5707963267945 returns
		''' centerY + Hankei.
		''' </summary>
		Public Function zahyouY(ByVal Kakudo As Double, ByVal Hankei As Double, ByVal centerY As Double) As Double
			If Kakudo < 0 Then Kakudo = (6.283185307178 + Kakudo)
			If Kakudo >= 0 And Kakudo < 1.5707963267945 Then
				zahyouY = centerY + Hankei * Math.Sin(Kakudo)
			ElseIf Kakudo = 1.5707963267945 Then
				zahyouY = centerY + Hankei
			ElseIf Kakudo > 1.5707963267945 And Kakudo < pie Then
				zahyouY = centerY + Hankei * Math.Cos(Kakudo - 1.5707963267945)
			ElseIf Kakudo >= pie And Kakudo < 4.7123889803834995 Then
				zahyouY = centerY - Hankei * Math.Sin(Kakudo - pie)
			ElseIf Kakudo = 4.7123889803834995 Then
				zahyouY = centerY - Hankei
			ElseIf Kakudo > 4.7123889803834995 And Kakudo <= 6.283185307178 Then
				zahyouY = centerY - Hankei * Math.Cos(Kakudo - 4.7123889803834995)
			End If
		End Function
		'---- pen set 
		Public Function indicPen(ByVal elmNo As Short) As penCont

			' Colour code co picks the pen colour at width 1. Codes 3 and 7 both give black, and
			' any other code, including dimenCol 8, gives white.
			Select Case dxfElem(elmNo).co

				Case 1
					indicPen.co = Color.Green
					indicPen.wi = 1
				Case 5
					indicPen.co = Color.Blue
					indicPen.wi = 1
				Case 2
					indicPen.co = Color.SkyBlue
					indicPen.wi = 1
				Case 3
					indicPen.co = Color.Black
					indicPen.wi = 1
				Case 6
					indicPen.co = Color.YellowGreen
					indicPen.wi = 1
				Case 4
					indicPen.co = Color.Violet
					indicPen.wi = 1
				Case 7
					indicPen.co = Color.Black
					indicPen.wi = 1
				Case Else
					indicPen.co = Color.White
					indicPen.wi = 1
			End Select

			' Line type names map to dash-style names; an unlisted name leaves va as Nothing,
			' which is not the same as the string "Nothing" given for CONTINUOUS.
			Select Case dxfElem(elmNo).va
				Case "CONTINUOUS"
					indicPen.va = "Nothing"
				Case "DashDot"
					indicPen.va = "DashDot"
				Case "HIDDEN"
					indicPen.va = "Dot"
			End Select

			' The sc flag is applied last and overrides both width and style, so sc 1 or 2 yields
			' a 3-wide dotted or dash-dot pen whatever the line type.
			If dxfElem(elmNo).sc = 1 Then
				indicPen.wi = 3
				indicPen.va = "Dot"
			ElseIf dxfElem(elmNo).sc = 2 Then
				indicPen.wi = 3
				indicPen.va = "DashDot"
			End If
		End Function
		''' <summary>
		''' Returns a letterInfo holding only the picture position; other fields keep their
		''' defaults. X is (sx·re + mx)·ratio and Y is (hi − sy·re + my)·ratio, so drawing Y is
		''' flipped. Example: re 2, ratio 0.5, mx 10, sx 3 gives X 8; hi 100, my 0, sy 3 gives Y 47.
		''' </summary>
		Public Function writeLetter(ByVal elmNo As letterInfo) As letterInfo
			writeLetter.sx = elmNo.sx * picData.re * ratio + picData.mx * ratio
			writeLetter.sy = (picData.hi - elmNo.sy * picData.re + picData.my) * ratio
		End Function
		''' <summary>
		''' Same mapping as writeLetter, stored as the top-left of a fixed 10 by 10 box that ratio
		''' does not scale.
		''' </summary>
		Public Sub writePoint(ByVal elmNo As Integer)
			regrElm(elmNo).rx = grElm(elmNo).sx * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).ry = (picData.hi - grElm(elmNo).sy * picData.re + picData.my) * ratio
			regrElm(elmNo).rw = 10
			regrElm(elmNo).rh = 10
		End Sub
		Public Sub writeLine(ByVal elmNo As Integer)
			' Start and end use the writeLetter mapping with the my term multiplied out, which
			' gives the same result.
			regrElm(elmNo).sx = grElm(elmNo).sx * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).sy = (picData.hi - grElm(elmNo).sy * picData.re) * ratio + picData.my * ratio
			regrElm(elmNo).ex = grElm(elmNo).ex * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).ey = (picData.hi - grElm(elmNo).ey * picData.re) * ratio + picData.my * ratio

			' The label anchor is the midpoint taken after mapping, so it is already in picture
			' units.
			Dim midposX As Double = (regrElm(elmNo).sx + regrElm(elmNo).ex) / 2
			Dim midposY As Double = (regrElm(elmNo).sy + regrElm(elmNo).ey) / 2
			' Only dimenCol lines get dimension text. An angle within 1e-12 of pi/2 passes False
			' and an angle within 1e-12 of 0 passes True. Any other angle adds no label.
			If dxfElem(elmNo).co = dimenCol Then
				If dxfElem(elmNo).an > 1.5707963267935 And dxfElem(elmNo).an < 1.5707963267955 Then
					readLetterPos(dxfElem(elmNo).le, midposX, midposY, False)
				ElseIf dxfElem(elmNo).an < 0.000000000001 And dxfElem(elmNo).an > -0.000000000001 Then
					readLetterPos(dxfElem(elmNo).le, midposX, midposY, True)
				End If
			End If
		End Sub
		''' <summary>
		''' Appends one label to letterCont at index le and then advances le, so successive calls
		''' fill the array in order; ReDim Preserve keeps earlier labels while making slot le valid.
		''' </summary>
		Private Sub readLetterPos(ByVal dimentionNum As Double, ByVal midposX As Double, ByVal midposY As Double, ByVal verOrhorFlg As Boolean)
			ReDim Preserve letterCont(le)
			Dim txStt As String
			Dim dimentionNumLen As Short
			Dim pgHi, pgWd As Single
			Dim dimentionCal As New mdlHPGL.clsHpgl
			Dim erimentionFil As New modFile.clsFiler
			Dim pgWid As Short = 2
			Dim pgHei As Short = 2
			pgWd = 0
			pgHi = 0
			' Str puts a leading space before a non-negative number, which Trim removes;
			' clcRound's result is the stored label text.
			txStt = Trim(Str(dimentionNum))
			txStt = (New mdlHPGL.clsHpgl).clcRound(txStt, 2, 2, True)
			letterCont(le).le = txStt
			dimentionNumLen = Len(txStt)

			Dim midPos As Single

			' Every branch places the label at the midpoint whatever the text length; only vh
			' differs, copying verOrhorFlg.
			If verOrhorFlg = False Then  '---- horizontal
				letterCont(le).vh = False
				If dimentionNumLen Mod 2 = 0 Then
					letterCont(le).sx = midposX
					letterCont(le).sy = midposY
				Else
					letterCont(le).sx = midposX
					letterCont(le).sy = midposY
				End If
			Else
				letterCont(le).vh = True
				midPos = pgWid + pgWd / 2
				If dimentionNumLen Mod 2 = 0 Then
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
		''' Maps an arc's ends, box corner, width, centre and radius into regrElm; width and radius
		''' are only scaled, never shifted, and rh copies rw so the box is square.
		''' </summary>
		Public Sub writeARC(ByVal elmNo As Integer)
			Dim clsCommonCalc As New commonCalc.clsCommonCalc
			regrElm(elmNo).sx = grElm(elmNo).sx * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).sy = (picData.hi - grElm(elmNo).sy * picData.re) * ratio + picData.my * ratio
			regrElm(elmNo).ex = grElm(elmNo).ex * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).ey = (picData.hi - grElm(elmNo).ey * picData.re) * ratio + picData.my * ratio
			regrElm(elmNo).rx = grElm(elmNo).rx * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).ry = (picData.hi - grElm(elmNo).ry * picData.re) * ratio + picData.my * ratio
			regrElm(elmNo).rw = grElm(elmNo).rw * picData.re * ratio
			regrElm(elmNo).rh = regrElm(elmNo).rw
			regrElm(elmNo).cx = grElm(elmNo).cx * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).cy = (picData.hi - grElm(elmNo).cy * picData.re) * ratio + picData.my * ratio
			regrElm(elmNo).ra = dxfElem(elmNo).ra * picData.re * ratio
			Dim indicAngL, indicAngRange As Double
			' The drawn start angle comes from the end angle ea converted to degrees, lifted by a
			' turn when grElm's ea is negative, and convNetAng converts it before it is stored.
			If grElm(elmNo).ea < 0 Then
				indicAngL = ((dxfElem(elmNo).ea + 6.283185307178) * 180 / pie)
			Else
				indicAngL = (dxfElem(elmNo).ea * 180 / pie)
			End If
			' Example: sa 6.109 (about 350°) and ea 0.1745 (about 10°) give −340, which the next
			' line turns into a 20° sweep.
			indicAngRange = ((dxfElem(elmNo).ea - dxfElem(elmNo).sa) * 180 / pie)
			' An arc whose start lies past its end crosses 0, so its sweep is a turn more.
			If indicAngRange < 0 Then indicAngRange = indicAngRange + 360
			regrElm(elmNo).sa = clsCommonCalc.convNetAng(indicAngL)
			regrElm(elmNo).sw = indicAngRange
		End Sub
		''' <summary>
		''' Same mapping as writeARC without ends or angles; rh copies rw so the box is square.
		''' </summary>
		Public Sub writeCircle(ByVal elmNo As Integer)
			regrElm(elmNo).rx = grElm(elmNo).rx * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).ry = (picData.hi - grElm(elmNo).ry * picData.re) * ratio + picData.my * ratio
			regrElm(elmNo).rw = grElm(elmNo).rw * picData.re * ratio
			regrElm(elmNo).rh = regrElm(elmNo).rw
			regrElm(elmNo).cx = grElm(elmNo).cx * picData.re * ratio + picData.mx * ratio
			regrElm(elmNo).cy = (picData.hi - grElm(elmNo).cy * picData.re) * ratio + picData.my * ratio
			regrElm(elmNo).ra = dxfElem(elmNo).ra * picData.re * ratio
		End Sub
		''' <summary>
		''' Returns the index of the first element from 1 to ec − 1 whose mapped shape passes within
		''' cursorHani of picture point X, Y and whose fl is not negative, or −1 when none does.
		''' Index 0 is never tested here, unlike in elmSearch. A hit jumps to intern at once, so a
		''' lower index wins where shapes overlap.
		''' </summary>
		Public Function congnizeNo(ByVal X As Single, ByVal Y As Single) As Short
			Dim elmno As Short = -1
			Dim waM, waG, waSegA, waL, waSegB, AnglePoint As Single
			Dim i As Short
			Dim inside As Short
			Dim clsCommonCalc As New commonCalc.clsCommonCalc
			inside = 0
			For i = 1 To ec - 1
				Select Case dxfElem(i).fi
					Case 1
						' For a sloped line y = waM·x + waG, putting it into the circle of radius
						' cursorHani about X, Y gives waSegA·x² + waSegB·x + waL = 0; a
						' non-negative discriminant means the unbounded line comes within
						' cursorHani of the point.
						If regrElm(i).ex - regrElm(i).sx <> 0 Then
							waM = (regrElm(i).ey - regrElm(i).sy) / (regrElm(i).ex - regrElm(i).sx)
							waG = regrElm(i).sy - waM * regrElm(i).sx
							waSegA = 1 + (waM ^ 2)
							waSegB = 2 * ((waG - Y) * waM) - (2 * X)
							waL = (waG - Y) ^ 2 + X ^ 2 - cursorHani ^ 2
							' The discriminant ignores the ends, so the point must also lie
							' strictly between them along the steeper axis: X for slopes up to 1,
							' Y for steeper ones. A point exactly at an end fails.
							If (regrElm(i).sx < regrElm(i).ex) And (Math.Abs(waM) <= 1) Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
							   (regrElm(i).sx < X) And (X < regrElm(i).ex) And dxfElem(i).fl >= 0 Then
									inside = 1
									elmno = i
									GoTo intern
								End If
							ElseIf (regrElm(i).sx > regrElm(i).ex) And (Math.Abs(waM) <= 1) Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
													 (regrElm(i).sx > X) And (X > regrElm(i).ex) And dxfElem(i).fl >= 0 Then
									inside = 1
									elmno = i
									GoTo intern
								End If
							ElseIf (regrElm(i).sy < regrElm(i).ey) And (Math.Abs(waM) > 1) Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
													 (regrElm(i).sy < Y) And (Y < regrElm(i).ey) And dxfElem(i).fl >= 0 Then
									inside = 1
									elmno = i
									GoTo intern
								End If
							ElseIf (regrElm(i).sy > regrElm(i).ey) And (Math.Abs(waM) > 1) Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
													 (regrElm(i).sy > Y) And (Y > regrElm(i).ey) And dxfElem(i).fl >= 0 Then
									inside = 1
									elmno = i
									GoTo intern
								End If
							End If
						ElseIf regrElm(i).ex - regrElm(i).sx = 0 Then
							waG = regrElm(i).sx
							waSegA = 1
							waSegB = -2 * Y
							waL = Y ^ 2 + (waG - X) ^ 2 - cursorHani ^ 2
							If regrElm(i).sy < regrElm(i).ey Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
														(regrElm(i).sy < Y) And (Y < regrElm(i).ey) And dxfElem(i).fl >= 0 Then
									inside = 1
									elmno = i
									GoTo intern
								End If
							ElseIf regrElm(i).sy > regrElm(i).ey Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
													 (regrElm(i).sy > Y) And (Y > regrElm(i).ey) And dxfElem(i).fl >= 0 Then
									inside = 1
									elmno = i
									GoTo intern
								End If
							End If
						End If

					Case 2

						AnglePoint = clsCommonCalc.grCalcAng(regrElm(i).cx, regrElm(i).cy, X, Y)
						waL = clsCommonCalc.LenghtL(regrElm(i).cx, regrElm(i).cy, X, Y)

						' An arc needs a distance from the centre strictly inside ra ± cursorHani,
						' then the angle from grCalcAng must fall within the dxfElem span sa to
						' ea.
						If waL > (regrElm(i).ra - cursorHani) And waL < (regrElm(i).ra + cursorHani) Then

							' When sa exceeds ea the span wraps past 0, so two pieces count: sa to
							' 2π and 0 to ea. Example: sa 5.5, ea 0.5 accepts 6.0 and 0.3 but not
							' 3.0. A negative sa accepts its lifted piece up to 2π as well as sa
							' to ea.
							If dxfElem(i).sa > dxfElem(i).ea Then
								If (AnglePoint >= dxfElem(i).sa And AnglePoint <= 6.283185307178 And dxfElem(i).fl >= 0) Or (AnglePoint >= 0 And AnglePoint <= dxfElem(i).ea And dxfElem(i).fl >= 0) Then
									inside = 1
									elmno = i
									GoTo intern
								End If
							ElseIf dxfElem(i).sa < 0 Then
								If (AnglePoint >= dxfElem(i).sa + 6.283185307178 And AnglePoint <= 6.283185307178 And dxfElem(i).fl >= 0) Or (AnglePoint >= dxfElem(i).sa And AnglePoint <= dxfElem(i).ea And dxfElem(i).fl >= 0) Then
									inside = 1
									elmno = i
									GoTo intern
								End If
							ElseIf (AnglePoint >= dxfElem(i).sa And AnglePoint <= dxfElem(i).ea) And dxfElem(i).fl >= 0 Then
								inside = 1
								elmno = i
								GoTo intern
							End If
						End If

					Case 3
						waL = clsCommonCalc.LenghtL(regrElm(i).cx, regrElm(i).cy, X, Y)
						' A circle needs only the ring test: with ra 50 and cursorHani 5, distance
						' 47 hits and 55 misses, since both bounds are exclusive.
						If waL > (regrElm(i).ra - cursorHani) And waL < (regrElm(i).ra + cursorHani) Then
							If dxfElem(i).fl >= 0 Then
								inside = 1
								elmno = i
								GoTo intern
							End If
						End If
				End Select
			Next i
intern:

			Return elmno
		End Function

		''' <summary>
		''' Runs the same hit tests as congnizeNo but from index 0. When the first element hit has a
		''' negative gr, the search still stops there and returns −1 rather than trying later
		''' elements.
		''' </summary>
		Public Function elmSearch(ByVal X As Single, ByVal Y As Single) As Integer
			Dim elmno As Integer = -1
			Dim waM, waG, waSegA, waL, waSegB, AnglePoint As Single
			Dim i As Short
			Dim clsCommonCalc As New commonCalc.clsCommonCalc

			For i = 0 To ec - 1
				Select Case dxfElem(i).fi
					Case 1
						If regrElm(i).ex - regrElm(i).sx <> 0 Then
							waM = (regrElm(i).ey - regrElm(i).sy) / (regrElm(i).ex - regrElm(i).sx)
							waG = regrElm(i).sy - waM * regrElm(i).sx
							waSegA = 1 + (waM ^ 2)
							waSegB = 2 * ((waG - Y) * waM) - (2 * X)
							waL = (waG - Y) ^ 2 + X ^ 2 - cursorHani ^ 2
							If (regrElm(i).sx < regrElm(i).ex) And (Math.Abs(waM) <= 1) Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
							   (regrElm(i).sx < X) And (X < regrElm(i).ex) And dxfElem(i).fl >= 0 Then
									elmno = i
									If dxfElem(i).gr < 0 Then
										elmno = -1
									End If

									GoTo intern
								End If
							ElseIf (regrElm(i).sx > regrElm(i).ex) And (Math.Abs(waM) <= 1) Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
													 (regrElm(i).sx > X) And (X > regrElm(i).ex) And dxfElem(i).fl >= 0 Then
									elmno = i
									If dxfElem(i).gr < 0 Then
										elmno = -1
									End If

									GoTo intern
								End If
							ElseIf (regrElm(i).sy < regrElm(i).ey) And (Math.Abs(waM) > 1) Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
													 (regrElm(i).sy < Y) And (Y < regrElm(i).ey) And dxfElem(i).fl >= 0 Then
									elmno = i
									If dxfElem(i).gr < 0 Then
										elmno = -1
									End If

									GoTo intern
								End If
							ElseIf (regrElm(i).sy > regrElm(i).ey) And (Math.Abs(waM) > 1) Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
													 (regrElm(i).sy > Y) And (Y > regrElm(i).ey) And dxfElem(i).fl >= 0 Then
									elmno = i
									If dxfElem(i).gr < 0 Then
										elmno = -1
									End If

									GoTo intern
								End If
							End If
						ElseIf regrElm(i).ex - regrElm(i).sx = 0 Then
							waG = regrElm(i).sx
							waSegA = 1
							waSegB = -2 * Y
							waL = Y ^ 2 + (waG - X) ^ 2 - cursorHani ^ 2
							If regrElm(i).sy < regrElm(i).ey Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
														(regrElm(i).sy < Y) And (Y < regrElm(i).ey) And dxfElem(i).fl >= 0 Then
									elmno = i
									If dxfElem(i).gr < 0 Then
										elmno = -1
									End If

									GoTo intern
								End If
							ElseIf regrElm(i).sy > regrElm(i).ey Then
								If (waSegB ^ 2 - 4 * waSegA * waL >= 0) And _
													 (regrElm(i).sy > Y) And (Y > regrElm(i).ey) And dxfElem(i).fl >= 0 Then
									elmno = i
									If dxfElem(i).gr < 0 Then
										elmno = -1
									End If

									GoTo intern
								End If
							End If
						End If

					Case 2

						AnglePoint = clsCommonCalc.grCalcAng(regrElm(i).cx, regrElm(i).cy, X, Y)
						waL = clsCommonCalc.LenghtL(regrElm(i).cx, regrElm(i).cy, X, Y)

						If waL > (regrElm(i).ra - cursorHani) And waL < (regrElm(i).ra + cursorHani) Then

							If dxfElem(i).sa > dxfElem(i).ea Then
								If (AnglePoint >= dxfElem(i).sa And AnglePoint <= 6.283185307178 And dxfElem(i).fl >= 0) Or (AnglePoint >= 0 And AnglePoint <= dxfElem(i).ea And dxfElem(i).fl >= 0) Then
									elmno = i
									If dxfElem(i).gr < 0 Then
										elmno = -1
									End If

									GoTo intern
								End If
							ElseIf dxfElem(i).sa < 0 Then
								If (AnglePoint >= dxfElem(i).sa + 6.283185307178 And AnglePoint <= 6.283185307178 And dxfElem(i).fl >= 0) Or (AnglePoint >= dxfElem(i).sa And AnglePoint <= dxfElem(i).ea And dxfElem(i).fl >= 0) Then
									elmno = i
									If dxfElem(i).gr < 0 Then
										elmno = -1
									End If

									GoTo intern
								End If
							ElseIf (AnglePoint >= dxfElem(i).sa And AnglePoint <= dxfElem(i).ea) And dxfElem(i).fl >= 0 Then
								elmno = i
								If dxfElem(i).gr < 0 Then
									elmno = -1
								End If

								GoTo intern
							End If
						End If

					Case 3
						waL = clsCommonCalc.LenghtL(regrElm(i).cx, regrElm(i).cy, X, Y)
						' Unlike the other cases here and the circle case in congnizeNo, this
						' circle test does not require fl to be non-negative.
						If waL > (regrElm(i).ra - cursorHani) And waL < (regrElm(i).ra + cursorHani) Then
							elmno = i
							If dxfElem(i).gr < 0 Then
								elmno = -1
							End If

							GoTo intern

						End If
				End Select
			Next i

intern:

			Return elmno
		End Function
	End Class


End Module
