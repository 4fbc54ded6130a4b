''' <summary>
''' Converts the drawing's line, arc and circle elements into HPGL plotter commands and writes them
''' to a file or sends them to a serial port. hpglOut first clears every element's placed flag. For
''' each color from 1 to 255 it repeatedly picks the unplaced element whose endpoint is nearest the
''' pen. Each pick appends records to the shared ncElm list through arcOut, cirOut, arclineConv or
''' cirlineConv, all of which write at index kc. The records are then formatted with convPlt and
''' clcRound and wrapped in prefix and suffix strings taken from the settings stored under regName.
''' rsOut handles the serial path.
''' </summary>
Module mdlHPGL
	Public Class clsHpgl
		''' <summary>
		''' Output records in drawing order. Every append is followed by ReDim Preserve to the new
		''' kc, so the array always has one spare slot and ncElm(kc) can be written without a bounds
		''' check.
		''' </summary>
		Private ncElm() As ncData
		''' <summary>
		''' Count of filled records in ncElm. hpglOut resets it to 0, each appending method advances
		''' it, and it is the bound of the output loops.
		''' </summary>
		Public kc As Short
		''' <summary>
		''' One plot step. fi selects its kind: 0 is a pen-up move to x,y, 1 is a pen-down line to
		''' x,y, 2 and 3 are arcs written by arcOut, 4 is a circle written by cirOut, and a value
		''' above 1000 selects pen fi - 1000.
		''' </summary>
		Private Structure ncData
			Dim fi As Double		'ファンクション
			Dim x As Double			'移動終点Ｘ座標PLTスケール
			Dim y As Double			'移動終点Ｙ座標PLTスケール
			Dim I As Double			'円弧中心Ｘ座標
			Dim j As Double			'円弧中心Ｙ座標
			Dim co As Short			'色情報
			''' <summary>
			''' Tolerance from calcDeper for the element's radius, printed as the last parameter of
			''' the AA and CI commands.
			''' </summary>
			Dim b As Double
			Dim ca As Double		'円弧の角度
			Dim sa As Double		'円弧の始角度
			Dim ea As Double		'円弧の終角度
			Dim cx As Double		'円、円弧の中心座標X
			Dim cy As Double		'円、円弧の中心座標Y
		End Structure
		''' <summary>
		''' Pen state during the nearest-element search. sx,sy is where the pen ends after drawing
		''' element N. sf True means N is drawn from its end point back to its start point.
		''' </summary>
		Public Structure startData
			Dim sx As Double
			Dim sy As Double
			Dim N As Short
			Dim sf As Boolean
		End Structure
		''' <summary>
		''' Straight-line distance between two points; squaring the differences makes the order of
		''' the points irrelevant.
		''' </summary>
		Private Function LenghtL(ByVal sitenx As Double, ByVal siteny As Double, ByVal syutenx As Double, ByVal syuteny As Double) As Double
			LenghtL = System.Math.Sqrt((syutenx - sitenx) ^ 2 + (siteny - syuteny) ^ 2)
		End Function
		Private Function LenghtARC(ByVal Sikaku As Double, ByVal Syukaku As Double, ByVal Hankei As Double) As Double
			'Sikaku :始角度   Syukaku:終角度   Hankei :半径
			Select Case Sikaku
				' A start angle above the end angle means the arc crosses zero, so the start is
				' lowered by one full turn first. For start 5.5 and end 0.5 the sweep is 0.5 -
				' (5.5 - 6.283185307178) ≈ 1.283, about 0.204 of a turn, and the result is that
				' fraction of 2·pie·Hankei.
				Case Is > Syukaku
					LenghtARC = Hankei * 2 * pie * (Syukaku - (Sikaku - 6.283185307178)) / 6.283185307178
				Case Else
					LenghtARC = Hankei * 2 * pie * (Syukaku - Sikaku) / 6.283185307178
			End Select
		End Function
		''' <summary>
		''' Maps a drawing color to a pen through seven color/pen pairs kept in the settings as
		''' zero-based values, hence the +1 on each. The first matching pair wins, so a repeated
		''' color later in the list is never reached. An unmatched color falls back to pen8 as
		''' stored, without +1. With the defaults, colors 1 to 7 give pens 1 to 7 and color 200
		''' gives pen 7.
		''' </summary>
		Private Function penNum(ByRef colorNum As Short) As Short
			Dim colorNo(10), i As Short, penNo(10) As Short

			colorNo(1) = GetSetting(regName, "set", "color1", 0) + 1
			penNo(1) = GetSetting(regName, "set", "pen1", 0) + 1
			colorNo(2) = GetSetting(regName, "set", "color2", 1) + 1
			penNo(2) = GetSetting(regName, "set", "pen2", 1) + 1
			colorNo(3) = GetSetting(regName, "set", "color3", 2) + 1
			penNo(3) = GetSetting(regName, "set", "pen3", 2) + 1
			colorNo(4) = GetSetting(regName, "set", "color4", 3) + 1
			penNo(4) = GetSetting(regName, "set", "pen4", 3) + 1
			colorNo(5) = GetSetting(regName, "set", "color5", 4) + 1
			penNo(5) = GetSetting(regName, "set", "pen5", 4) + 1
			colorNo(6) = GetSetting(regName, "set", "color6", 5) + 1
			penNo(6) = GetSetting(regName, "set", "pen6", 5) + 1
			colorNo(7) = GetSetting(regName, "set", "color7", 6) + 1
			penNo(7) = GetSetting(regName, "set", "pen7", 6) + 1
			penNo(8) = GetSetting(regName, "set", "pen8", 7)

			For i = 1 To 7
				If colorNum = colorNo(i) Then
					penNum = penNo(i)
					Exit Function
				End If
			Next i
			penNum = penNo(8)
		End Function



		''' <summary>
		''' Port setting 0 writes the commands line by line to fileName. Any other port number
		''' builds one unbroken string, which is copied to a file and sent through rsOut; fileName
		''' is not used in that case.
		''' </summary>
		Public Sub hpglOut(ByVal fileName As String)
			Dim keyScan As startData
			Dim startInit As startData
			Dim paOnly As Boolean
			Dim preStr As String
			Dim afterStr As String
			Dim pllName As String
			Dim scanElm As Short
			Dim lenArc As Double
			Dim colorNum As Short
			Dim stepIndex As Short
			Dim COMNum As Short
			Dim startFlg As Boolean
			Dim chkMinute As Double
			Dim initElm As Short
			Dim areaElm As limAeraElm
			Dim dataNum As Short
			Dim colorChang As Short
			Dim WriteFlg As Boolean

			kc = 0
			Dim clcUri As New commonCalc.clsCommonCalc

			areaElm = clcUri.ruberCalc(0, ec - 1)
			' True makes arcs and circles come out as short pen-down lines from arclineConv and
			' cirlineConv instead of the AA and CI records built by arcOut and cirOut.
			paOnly = GetSetting(regName, "protter", "command", False)
			dataNum = 0
			startInit.sx = 0
			startInit.sy = 0
			'101 始点・終点の初期化
			For initElm = 0 To ec - 1
				' fl 1 marks an element already placed in ncElm; clearing every flag first lets
				' each element be chosen once per run.
				dxfElem(initElm).fl = 0			'要素フラグの初期化
			Next initElm
			colorNum = 0

			' Colors are handled in ascending order, so all elements of color 1 are plotted before
			' any of color 2. Elements whose color lies outside 1 to 255 are never chosen.
			For colorNum = 1 To 255

				' Each color's chain starts from the origin. startInit.N is not reset here, so the
				' connection test below still compares with the last element placed for an earlier
				' color.
				startInit.sx = 0
				startInit.sy = 0
				keyScan.N = -1
				' Each pass places at most one element, so ec passes are enough to use up a color.
				' The loop stops earlier once no unplaced element of this color remains.
				For scanElm = 0 To ec - 1
					' The distance between the area corners ix,iy and ax,ay is the starting best
					' distance, so only endpoints nearer than that can be picked.
					lenArc = LenghtL(areaElm.ix, areaElm.iy, areaElm.ax, areaElm.ay)
					startFlg = False
					'色が同じで長さが短い
					For dataNum = 0 To ec - 1
						' Start-point candidate: an unplaced element of this color, with gr not
						' negative, whose start point is nearer than the best so far. If it also
						' shares an with the current element and lies within 0.0001 of the pen, it
						' is taken at once, flagged, and the search stops with lenArc 0. Otherwise
						' it only becomes the best so far.
						If lenArc > LenghtL(startInit.sx, startInit.sy, grElm(dataNum).sx, grElm(dataNum).sy) And dxfElem(dataNum).fl = 0 And dxfElem(dataNum).gr >= 0 And dxfElem(dataNum).co = colorNum Then
							'最短要素の始点に開始点と繋がる同一線要素の端点があればそれを採用
							If dataNum > 0 And dxfElem(dataNum).an = dxfElem(startInit.N).an And LenghtL(startInit.sx, startInit.sy, grElm(dataNum).sx, grElm(dataNum).sy) < 0.0001 Then
								'始点から始めた要素として処理
								keyScan.sx = grElm(dataNum).ex
								keyScan.sy = grElm(dataNum).ey
								dxfElem(dataNum).fl = 1
								keyScan.N = dataNum
								keyScan.sf = False
								lenArc = 0
								'最短長さ
								startFlg = True
								Exit For
							Else
								' Tightening lenArc to this distance means a later element must be
								' strictly nearer to replace it, so on ties the lower index stays
								' chosen.
								lenArc = LenghtL(startInit.sx, startInit.sy, grElm(dataNum).sx, grElm(dataNum).sy)
								keyScan.sx = grElm(dataNum).ex
								keyScan.sy = grElm(dataNum).ey
								keyScan.N = dataNum
								keyScan.sf = False
								'最短長さ
								startFlg = True
							End If
						End If

						' Same test for the end point. Choosing it draws the element backwards (sf
						' True) and leaves the pen at its start. Because lenArc was already
						' tightened by this element's start test, the end wins only if strictly
						' nearer than its own start. The immediate-take test here needs a distance
						' of exactly 0.
						If lenArc > LenghtL(startInit.sx, startInit.sy, grElm(dataNum).ex, grElm(dataNum).ey) And dxfElem(dataNum).fl = 0 And dxfElem(dataNum).gr >= 0 And dxfElem(dataNum).co = colorNum Then
							'最短要素の終点に開始点と繋がる同一線要素の端点があればそれを採用
							If dataNum > 0 And dxfElem(dataNum).an = dxfElem(startInit.N).an And LenghtL(startInit.sx, startInit.sy, grElm(dataNum).ex, grElm(dataNum).ey) = 0 Then
								'終点から始めた要素として処理
								keyScan.sx = grElm(dataNum).sx
								keyScan.sy = grElm(dataNum).sy
								dxfElem(dataNum).fl = 1
								keyScan.N = dataNum
								keyScan.sf = True
								lenArc = 0
								'最短長さ
								startFlg = True
								Exit For
							Else
								lenArc = LenghtL(startInit.sx, startInit.sy, grElm(dataNum).ex, grElm(dataNum).ey)
								keyScan.sx = grElm(dataNum).sx
								keyScan.sy = grElm(dataNum).sy
								keyScan.N = dataNum
								startFlg = True
								keyScan.sf = True
							End If
						End If
					Next dataNum

					' Makes sure slot ncElm(kc) exists before a pen record may be written below.
					ReDim Preserve ncElm(kc)

					' No candidate remains for this color, so the search moves on to the next
					' color.
					If startFlg = False Then
						'これ以降に検索要素はなし
						Exit For
					End If
					' colorChang starts at 0, so the first chosen element always writes a
					' pen-select record. After that its value is above 1000, and a new record is
					' written only when the pen number changes; colors 1 and 2 that share pen 3
					' produce a single pen-3 record.
					If startFlg = True Then
						startFlg = False
						'ペン番号の切り替え
						If colorChang <= 255 Then
							colorChang = penNum(colorNum) + 1000
							ncElm(kc).fi = colorChang
							kc = kc + 1
							ReDim Preserve ncElm(kc)
						Else
							If Not penNum(colorNum) + 1000 = colorChang Then
								colorChang = 1000 + penNum(colorNum)
								ncElm(kc).fi = colorChang
								kc = kc + 1
								ReDim Preserve ncElm(kc)
							End If
						End If
					End If

					If keyScan.N < 0 Then
						Exit Sub
					End If
					' The chosen element becomes the new pen state and is flagged so later passes
					' skip it.
					startInit.sf = keyScan.sf
					startInit.sx = keyScan.sx
					startInit.sy = keyScan.sy
					startInit.N = keyScan.N
					dxfElem(startInit.N).fl = 1

					' A gap under 0.00001 means the element continues from where the pen already
					' is, so no pen-up move is written first. The Else branch, for a real gap,
					' always lifts the pen and moves to the element's first point.
					If lenArc < 0.00001 Then
						' The last decimal digit of fi selects the kind: 1 is drawn as a line, 2
						' as an arc and 3 as a circle. For example, fi 12 gives 12 - Int(1.2)·10 =
						' 2.
						Select Case dxfElem(startInit.N).fi - Int(dxfElem(startInit.N).fi / 10) * 10
							Case 1
								Select Case startInit.sf
									Case False
										' Even when connected, an element whose first point lies
										' at the origin gets an explicit pen-up move there.
										If 0.00001 > LenghtL(0, 0, grElm(startInit.N).sx, grElm(startInit.N).sy) Then
											ncElm(kc).fi = 0
											ncElm(kc).x = grElm(startInit.N).sx
											ncElm(kc).y = grElm(startInit.N).sy
											kc = kc + 1
											ReDim Preserve ncElm(kc)
										End If

										' Pen-down line to the far end, which is also the point
										' the next search measures from.
										ncElm(kc).fi = 1
										ncElm(kc).x = grElm(startInit.N).ex
										ncElm(kc).y = grElm(startInit.N).ey
										kc = kc + 1
										ReDim Preserve ncElm(kc)
									Case True
										If 0.00001 > LenghtL(0, 0, grElm(startInit.N).ex, grElm(startInit.N).ey) Then
											ncElm(kc).fi = 0
											ncElm(kc).x = grElm(startInit.N).ex
											ncElm(kc).y = grElm(startInit.N).ey
											kc = kc + 1
											ReDim Preserve ncElm(kc)
										End If

										ncElm(kc).fi = 1
										ncElm(kc).x = grElm(startInit.N).sx
										ncElm(kc).y = grElm(startInit.N).sy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
								End Select
							Case 2
								Select Case startInit.sf
									Case False
										If 0.00001 > LenghtL(0, 0, grElm(startInit.N).sx, grElm(startInit.N).sy) Then
											ncElm(kc).fi = 0
											ncElm(kc).x = grElm(startInit.N).sx
											ncElm(kc).y = grElm(startInit.N).sy
											kc = kc + 1
											ReDim Preserve ncElm(kc)
										End If
										' arcOut records a single arc command, while arclineConv
										' writes the same arc as short lines.
										If paOnly = False Then
											Call arcOut(False, startInit.N)
										Else
											Call arclineConv(False, startInit.N)
										End If
									Case True
										If 0.00001 > LenghtL(0, 0, grElm(startInit.N).ex, grElm(startInit.N).ey) Then
											ncElm(kc).fi = 0
											ncElm(kc).x = grElm(startInit.N).ex
											ncElm(kc).y = grElm(startInit.N).ey
											kc = kc + 1
											ReDim Preserve ncElm(kc)
										End If
										If paOnly = False Then
											Call arcOut(True, startInit.N)
										Else
											Call arclineConv(True, startInit.N)
										End If
								End Select

							Case 3
								Select Case startInit.sf
									Case False
										' CI draws around the current pen position, so the pen
										' first moves up to the center. Afterwards a pen-up move
										' to the recorded end point puts the pen where the next
										' search assumes it is.
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).cx
										ncElm(kc).y = grElm(startInit.N).cy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
										If paOnly = False Then
											Call cirOut(False, startInit.N)
										Else
											Call cirlineConv(False, startInit.N)
										End If
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).ex
										ncElm(kc).y = grElm(startInit.N).ey
										kc = kc + 1
										ReDim Preserve ncElm(kc)
									Case True
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).cx
										ncElm(kc).y = grElm(startInit.N).cy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
										If paOnly = False Then
											Call cirOut(True, startInit.N)
										Else
											Call cirlineConv(True, startInit.N)
										End If
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).sx
										ncElm(kc).y = grElm(startInit.N).sy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
								End Select
						End Select
					Else
						' Not connected: each kind starts with a pen-up move to the first point in
						' the chosen direction.
						Select Case dxfElem(startInit.N).fi - Int(dxfElem(startInit.N).fi / 10) * 10
							Case 1
								Select Case startInit.sf
									Case False
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).sx
										ncElm(kc).y = grElm(startInit.N).sy
										kc = kc + 1
										ReDim Preserve ncElm(kc)

										ncElm(kc).fi = 1
										ncElm(kc).x = grElm(startInit.N).ex
										ncElm(kc).y = grElm(startInit.N).ey
										kc = kc + 1
										ReDim Preserve ncElm(kc)
									Case True
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).ex
										ncElm(kc).y = grElm(startInit.N).ey
										kc = kc + 1
										ReDim Preserve ncElm(kc)

										ncElm(kc).fi = 1
										ncElm(kc).x = grElm(startInit.N).sx
										ncElm(kc).y = grElm(startInit.N).sy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
								End Select
							Case 2
								Select Case startInit.sf
									Case False
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).sx
										ncElm(kc).y = grElm(startInit.N).sy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
										If paOnly = False Then
											Call arcOut(False, startInit.N)
										Else
											Call arclineConv(False, startInit.N)
										End If
									Case True
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).ex
										ncElm(kc).y = grElm(startInit.N).ey
										kc = kc + 1
										ReDim Preserve ncElm(kc)
										If paOnly = False Then
											Call arcOut(True, startInit.N)
										Else
											Call arclineConv(True, startInit.N)
										End If
								End Select
							Case 3
								Select Case startInit.sf
									Case False
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).cx
										ncElm(kc).y = grElm(startInit.N).cy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
										If paOnly = False Then
											Call cirOut(False, startInit.N)
										Else
											Call cirlineConv(False, startInit.N)
										End If

										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).ex
										ncElm(kc).y = grElm(startInit.N).ey
										kc = kc + 1
										ReDim Preserve ncElm(kc)
									Case True
										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).cx
										ncElm(kc).y = grElm(startInit.N).cy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
										If paOnly = False Then
											Call cirOut(True, startInit.N)
										Else
											Call cirlineConv(True, startInit.N)
										End If

										ncElm(kc).fi = 0
										ncElm(kc).x = grElm(startInit.N).sx
										ncElm(kc).y = grElm(startInit.N).sy
										kc = kc + 1
										ReDim Preserve ncElm(kc)
								End Select
						End Select
					End If
				Next scanElm
			Next colorNum

			' $X and $Y in the prefix become the plot area in plotter steps; see areaReplace.
			preStr = GetSetting(regName, "set", "before", "IN;IP0,0,$X,$Y;SC0,$X,0,$Y;")
			preStr = areaReplace(preStr)
			afterStr = GetSetting(regName, "set", "after", "PU;PA0,0;SP0;PG;")
			pllName = GetSetting(regName, "editReg", "ID")

			COMNum = GetSetting(regName, "comset", "port", 0)
			stepIndex = GetSetting(regName, "set", "stepsize", 2)
			' The index selects the step size in drawing units per plotter step, 0.025 by default.
			' Here it only scales the circle radius for CI.
			Select Case stepIndex
				Case 0
					chkMinute = 0.1
				Case 1
					chkMinute = 0.05
				Case 2
					chkMinute = 0.025
				Case 3
					chkMinute = 0.02
				Case 4
					chkMinute = 0.0125
				Case 5
					chkMinute = 0.01
			End Select
			Select Case COMNum
				Case 0
					WriteFlg = False
					'座標のＰＬＴ単位化・切捨てテスト
					FileOpen(1, fileName, OpenMode.Output)
					PrintLine(1, preStr)
					For scanElm = 0 To kc - 1
						If ncElm(scanElm).fi = 0 Then
							PrintLine(1, "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";")
						Else
							If ncElm(scanElm).fi = 1 Then
								PrintLine(1, "PD;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";")
							Else
								If ncElm(scanElm).fi = 2 Then
									' AA starts its arc at the current pen position. After a
									' pen-up move the pen is already at the arc start; otherwise
									' the pen is lifted and moved to the previous record's point
									' first. After the arc the pen moves to x,y, the far end in
									' the drawing direction.
									If ncElm(scanElm - 1).fi = 0 Then
										' ca and b are rounded to two decimals and padded to four,
										' so a sweep of 90.123 prints as 90.1200.
										PrintLine(1, "PD;AA" & convPlt(ncElm(scanElm).cx, False) & "," & convPlt(ncElm(scanElm).cy, True) & "," & clcRound(Trim(Str(ncElm(scanElm).ca)), 4, 2, True) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";")
										PrintLine(1, "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";")
									Else
										PrintLine(1, "PU;PA" & convPlt(ncElm(scanElm - 1).x, False) & "," & convPlt(ncElm(scanElm - 1).y, True) & ";")
										PrintLine(1, "PD;AA" & convPlt(ncElm(scanElm).cx, False) & "," & convPlt(ncElm(scanElm).cy, True) & "," & clcRound(Trim(Str(ncElm(scanElm).ca)), 4, 2, True) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";")
										PrintLine(1, "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";")
									End If
								Else
									If ncElm(scanElm).fi = 3 Then
										If ncElm(scanElm - 1).fi = 0 Then
											PrintLine(1, "PD;AA" & convPlt(ncElm(scanElm).cx, False) & "," & convPlt(ncElm(scanElm).cy, True) & "," & clcRound(Trim(Str(ncElm(scanElm).ca)), 4, 2, True) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";")
											PrintLine(1, "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";")
										Else
											PrintLine(1, "PU;PA" & convPlt(ncElm(scanElm - 1).x, False) & "," & convPlt(ncElm(scanElm - 1).y, True) & ";")
											PrintLine(1, "PD;AA" & convPlt(ncElm(scanElm).cx, False) & "," & convPlt(ncElm(scanElm).cy, True) & "," & clcRound(Trim(Str(ncElm(scanElm).ca)), 4, 2, True) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";")
											PrintLine(1, "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";")
										End If
									Else
										If ncElm(scanElm).fi = 4 Then
											' CI takes the radius in plotter steps, truncated by
											' Int: radius 10 at step 0.025 prints CI400.
											PrintLine(1, "PD;CI" & Trim(Str(Int(ncElm(scanElm).I / chkMinute))) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";")
										Else
											If ncElm(scanElm).fi > 1000 Then
												' Pen select. The LT command is written only after
												' the first one, guarded by WriteFlg.
												PrintLine(1, "SP" & Trim(Str(ncElm(scanElm).fi - 1000)) & ";")
												If WriteFlg = False Then
													PrintLine(1, "LT" & ";")
													WriteFlg = True
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					Next scanElm
					PrintLine(1, afterStr)
					FileClose(1)
					MsgBox("HPGLをファイルに書き出し完了しました", MsgBoxStyle.OkOnly, "DXFサーバ")
				Case Else
					Dim outStr As String
					'座標のＰＬＴ単位化・切捨てテスト
					outStr = preStr
					' Same translation as the file branch, but all commands are joined into one
					' string with no line breaks.
					For scanElm = 0 To kc - 1
						If ncElm(scanElm).fi = 0 Then
							outStr = outStr & "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";"
						Else
							If ncElm(scanElm).fi = 1 Then
								outStr = outStr & "PD;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";"
							Else
								If ncElm(scanElm).fi = 2 Then
									If ncElm(scanElm - 1).fi = 0 Then
										outStr = outStr & "PD;AA" & convPlt(ncElm(scanElm).cx, False) & "," & convPlt(ncElm(scanElm).cy, True) & "," & clcRound(Trim(Str(ncElm(scanElm).ca)), 4, 2, True) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";"
										outStr = outStr & "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";"
									Else
										outStr = outStr & "PU;PA" & convPlt(ncElm(scanElm - 1).x, False) & "," & convPlt(ncElm(scanElm - 1).y, True) & ";"
										outStr = outStr & "PD;AA" & convPlt(ncElm(scanElm).cx, False) & "," & convPlt(ncElm(scanElm).cy, True) & "," & clcRound(Trim(Str(ncElm(scanElm).ca)), 4, 2, True) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";"
										outStr = outStr & "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";"
									End If
								Else
									If ncElm(scanElm).fi = 3 Then
										If ncElm(scanElm - 1).fi = 0 Then
											outStr = outStr & "PD;AA" & convPlt(ncElm(scanElm).cx, False) & "," & convPlt(ncElm(scanElm).cy, True) & "," & clcRound(Trim(Str(ncElm(scanElm).ca)), 4, 2, True) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";"
											outStr = outStr & "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";"
										Else
											outStr = outStr & "PU;PA" & convPlt(ncElm(scanElm - 1).x, False) & "," & convPlt(ncElm(scanElm - 1).y, True) & ";"
											outStr = outStr & "PD;AA" & convPlt(ncElm(scanElm).cx, False) & "," & convPlt(ncElm(scanElm).cy, True) & "," & clcRound(Trim(Str(ncElm(scanElm).ca)), 4, 2, True) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";"
											outStr = outStr & "PU;PA" & convPlt(ncElm(scanElm).x, False) & "," & convPlt(ncElm(scanElm).y, True) & ";"
										End If
									Else
										If ncElm(scanElm).fi = 4 Then
											outStr = outStr & "PD;CI" & Trim(Str(Int(ncElm(scanElm).I / chkMinute))) & "," & clcRound(Trim(Str(ncElm(scanElm).b)), 4, 2, True) & ";"
										Else
											If ncElm(scanElm).fi > 1000 Then
												' fi - 1000 is concatenated as a number, which gives
												' the same digits as the Trim(Str(...)) form for
												' whole pen numbers.
												outStr = outStr & "SP" & (ncElm(scanElm).fi - 1000) & ";"
												If WriteFlg = False Then
													outStr = outStr & "LT" & ";"
													WriteFlg = True
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					Next scanElm
					outStr = outStr & afterStr

					'データコンバート とりあえずファイルオープン
					' The copy is kept only where the drive root can be written; the plot is sent to
					' the port either way.
					Try
						FileOpen(1, "C:\test.plt", OpenMode.Output)
						PrintLine(1, outStr)
						FileClose(1)
					Catch ex As Exception
					End Try
					'シリアルポートオープンテスト
					Call rsOut(outStr)
			End Select

		End Sub		'HPGLout


		''' <summary>
		''' Opens the serial port chosen in the settings with the stored line parameters and sends
		''' the whole HPGL text in one Send call. It reports the outcome in a message box and closes
		''' the port.
		''' </summary>
		Private Sub rsOut(ByVal hpglContents As String)

			Dim portParam As clsSirialApi2


			portParam = New clsSirialApi2

			Dim strBuf As String
			Dim stpBuf As String
			Dim paritySave As Byte
			Dim bitSave As Byte
			Dim comStpBit As Byte
			Dim baute As Integer
			Dim bpsBuf As String
			Dim dataBuf As String
			Dim COMNum As Short
			Dim portFlg As Boolean

			' The settings hold list indices, not rates: 0 to 7 map to 110 through 38400 baud, and
			' the default 5 gives 9600. Any other value leaves baute at 0.
			bpsBuf = GetSetting(regName, "comset", "bps", 5)
			If bpsBuf = "0" Then
				baute = 110
			ElseIf bpsBuf = "1" Then
				baute = 300
			ElseIf bpsBuf = "2" Then
				baute = 1200
			ElseIf bpsBuf = "3" Then
				baute = 2400
			ElseIf bpsBuf = "4" Then
				baute = 4800
			ElseIf bpsBuf = "5" Then
				baute = 9600
			ElseIf bpsBuf = "6" Then
				baute = 19200
			ElseIf bpsBuf = "7" Then
				baute = 38400
			End If

			'データ・ビット
			dataBuf = GetSetting(regName, "comset", "data", 3)
			' Index 0 to 3 maps to 5 to 8 data bits; the default 3 gives 8.
			If dataBuf = "0" Then
				bitSave = 5
			ElseIf dataBuf = "1" Then
				bitSave = 6
			ElseIf dataBuf = "2" Then
				bitSave = 7
			ElseIf dataBuf = "3" Then
				bitSave = 8
			End If

			'パリティ
			strBuf = GetSetting(regName, "comset", "parity", 2)
			' The parity index is reversed before it is passed to Connect: 0 gives 2, 1 gives 1,
			' and 2 (the default) gives 0. Index 3 sets nothing and leaves 0.
			If strBuf = "0" Then
				paritySave = 2
			ElseIf strBuf = "1" Then
				paritySave = 1
			ElseIf strBuf = "2" Then
				paritySave = 0
			ElseIf strBuf = "3" Then
			End If

			'ストップ・ビット
			stpBuf = GetSetting(regName, "comset", "bit", 0)
			' The stop-bit index is passed through unchanged for 0 to 2.
			If stpBuf = "0" Then
				comStpBit = 0
			ElseIf stpBuf = "1" Then
				comStpBit = 1
			ElseIf stpBuf = "2" Then
				comStpBit = 2
			End If

			'データ送信
			portFlg = False
			COMNum = GetSetting(regName, "comset", "port", 0)
			' Port numbers 1 to 15 open COM1 to COM15; hpglOut calls this method only for a
			' non-zero port number.
			Select Case COMNum
				Case 1
					portFlg = portParam.Connect("COM1", baute, bitSave, paritySave, comStpBit)
				Case 2
					portFlg = portParam.Connect("COM2", baute, bitSave, paritySave, comStpBit)
				Case 3
					portFlg = portParam.Connect("COM3", baute, bitSave, paritySave, comStpBit)
				Case 4
					portFlg = portParam.Connect("COM4", baute, bitSave, paritySave, comStpBit)
				Case 5
					portFlg = portParam.Connect("COM5", baute, bitSave, paritySave, comStpBit)
				Case 6
					portFlg = portParam.Connect("COM6", baute, bitSave, paritySave, comStpBit)
				Case 7
					portFlg = portParam.Connect("COM7", baute, bitSave, paritySave, comStpBit)
				Case 8
					portFlg = portParam.Connect("COM8", baute, bitSave, paritySave, comStpBit)
				Case 9
					portFlg = portParam.Connect("COM9", baute, bitSave, paritySave, comStpBit)
				Case 10
					portFlg = portParam.Connect("COM10", baute, bitSave, paritySave, comStpBit)
				Case 11
					portFlg = portParam.Connect("COM11", baute, bitSave, paritySave, comStpBit)
				Case 12
					portFlg = portParam.Connect("COM12", baute, bitSave, paritySave, comStpBit)
				Case 13
					portFlg = portParam.Connect("COM13", baute, bitSave, paritySave, comStpBit)
				Case 14
					portFlg = portParam.Connect("COM14", baute, bitSave, paritySave, comStpBit)
				Case 15
					portFlg = portParam.Connect("COM15", baute, bitSave, paritySave, comStpBit)
			End Select
			' A port that could not be opened or set up, or a port number above 15, is reported as
			' a failed send.
			If portFlg AndAlso portParam.Send(hpglContents) Then
				MsgBox("シリアルポート " & COMNum & "　からデータを送信しました", MsgBoxStyle.OkOnly, "完了")
			Else
				MsgBox("データを送信成功できませんでした", MsgBoxStyle.OkOnly)
			End If

			' Close is reached whether or not Connect or Send succeeded.
			portParam.Close()
		End Sub

		''' <summary>
		''' Same lookup as penNum, but it returns the pen as text. The color is compared with the
		''' stored value plus one and the matched pen is also raised by one, while the pen8 fallback
		''' is returned as stored. With the defaults, color 3 gives "3" and color 50 gives "7".
		''' </summary>
		Private Function pencolConv(ByRef colNum As Short) As String

			Dim i As Short, colorVal(10) As Short, penVal(10) As Short

			colorVal(1) = GetSetting(regName, "set", "color1", 0)
			penVal(1) = GetSetting(regName, "set", "pen1", 0)
			colorVal(2) = GetSetting(regName, "set", "color2", 1)
			penVal(2) = GetSetting(regName, "set", "pen2", 1)
			colorVal(3) = GetSetting(regName, "set", "color3", 2)
			penVal(3) = GetSetting(regName, "set", "pen3", 2)
			colorVal(4) = GetSetting(regName, "set", "color4", 3)
			penVal(4) = GetSetting(regName, "set", "pen4", 3)
			colorVal(5) = GetSetting(regName, "set", "color5", 4)
			penVal(5) = GetSetting(regName, "set", "pen5", 4)
			colorVal(6) = GetSetting(regName, "set", "color6", 5)
			penVal(6) = GetSetting(regName, "set", "pen6", 5)
			colorVal(7) = GetSetting(regName, "set", "color7", 6)
			penVal(7) = GetSetting(regName, "set", "pen7", 6)
			penVal(8) = GetSetting(regName, "set", "pen8", 7)

			For i = 1 To 7
				If colNum = colorVal(i) + 1 Then
					pencolConv = Trim(Str(penVal(i) + 1))
					Exit Function
				End If
			Next i
			pencolConv = Trim(Str(penVal(8)))
		End Function

		''' <summary>
		''' Appends one arc record for element elmNo. arcVec False keeps the stored direction: code
		''' 3, the end point as target, I,J from the start point to the center, and a positive sweep
		''' ca. arcVec True draws it backwards: code 2, the start point as target, I,J from the end
		''' point, and a negated sweep. An arc from 0 to pie/2 gets sa 0, ea 90 and ca 90, or ca -90
		''' when reversed.
		''' </summary>
		Public Sub arcOut(ByRef arcVec As Boolean, ByRef elmNo As Short)
			'arcVec 1:時計回り 0:反時計回り 

			Select Case arcVec
				Case False
					'反時計回り
					ncElm(kc).fi = 3
					ncElm(kc).x = grElm(elmNo).ex
					ncElm(kc).y = grElm(elmNo).ey
					ncElm(kc).I = grElm(elmNo).cx - grElm(elmNo).sx

					ncElm(kc).j = grElm(elmNo).cy - grElm(elmNo).sy

					ncElm(kc).b = calcDeper(dxfElem(elmNo).ra)
					'円弧の角度
					ncElm(kc).sa = dxfElem(elmNo).sa * 180 / pie
					ncElm(kc).ea = dxfElem(elmNo).ea * 180 / pie
					ncElm(kc).ca = (dxfElem(elmNo).ea - dxfElem(elmNo).sa) * 180 / pie

					ncElm(kc).cx = grElm(elmNo).cx
					ncElm(kc).cy = grElm(elmNo).cy
					kc = kc + 1
					ReDim Preserve ncElm(kc)
				Case Else
					'時計回り
					ncElm(kc).fi = 2
					ncElm(kc).x = grElm(elmNo).sx
					ncElm(kc).y = grElm(elmNo).sy
					ncElm(kc).I = grElm(elmNo).cx - grElm(elmNo).ex

					ncElm(kc).j = grElm(elmNo).cy - grElm(elmNo).ey
					ncElm(kc).b = calcDeper(dxfElem(elmNo).ra)

					ncElm(kc).ca = (dxfElem(elmNo).ea - dxfElem(elmNo).sa) * -180 / pie
					'円弧の角度
					ncElm(kc).sa = dxfElem(elmNo).sa * 180 / pie
					ncElm(kc).ea = dxfElem(elmNo).ea * 180 / pie
					ncElm(kc).cx = grElm(elmNo).cx
					ncElm(kc).cy = grElm(elmNo).cy
					kc = kc + 1
					ReDim Preserve ncElm(kc)
			End Select
		End Sub

		Public Sub cirOut(ByRef arcVec As Boolean, ByRef elmNo As Short)
			'arcVec 1:時計回り 0:反時計回り 

			ncElm(kc).fi = 4
			ncElm(kc).x = 0
			ncElm(kc).y = 0
			ncElm(kc).I = dxfElem(elmNo).ra

			ncElm(kc).j = 0

			ncElm(kc).b = calcDeper(dxfElem(elmNo).ra)
			ncElm(kc).cx = grElm(elmNo).cx
			ncElm(kc).cy = grElm(elmNo).cy
			kc = kc + 1
			ReDim Preserve ncElm(kc)

		End Sub

		''' <summary>
		''' Replaces an arc with pen-down line records at a fixed angular step dorpy, the calcDeper
		''' value converted from degrees to radians. ndd is how many steps fit in the sweep; its
		''' whole part sets the loop count, and any fractional remainder adds one last point at the
		''' far end. For a sweep of 1.0 and a step of 0.3, ndd is 3.33 and points go to sa, sa+0.3,
		''' sa+0.6 and then ea.
		''' </summary>
		Public Sub arclineConv(ByRef startFlg As Boolean, ByRef elmNo As Short)

			Dim sx As Double
			Dim sy As Double
			Dim addLen As Short
			Dim sa As Double
			Dim ea As Double
			Dim arc As Double
			Dim ra As Double
			Dim dorpy As Double
			Dim loopAdd As Double
			Dim linCount As Short
			Dim ndd As Double

			sa = dxfElem(elmNo).sa
			ea = dxfElem(elmNo).ea
			arc = dxfElem(elmNo).ea - dxfElem(elmNo).sa
			ra = dxfElem(elmNo).ra
			dorpy = calcDeper(ra) / 180 * pie

			sx = grElm(elmNo).cx
			sy = grElm(elmNo).cy

			ndd = arc / dorpy
			addLen = Int(ndd)
			loopAdd = ndd - addLen

			Select Case startFlg
				Case False
					For linCount = 0 To addLen - 1
						'円弧の線化
						ncElm(kc).fi = 1
						ncElm(kc).x = zahyouX(sa + dorpy * linCount, ra, sx)
						ncElm(kc).y = zahyouY(sa + dorpy * linCount, ra, sy)
						kc = kc + 1
						ReDim Preserve ncElm(kc)
					Next linCount
					If Not loopAdd = 0 Then
						ncElm(kc).fi = 1
						ncElm(kc).x = zahyouX(ea, ra, sx)
						ncElm(kc).y = zahyouY(ea, ra, sy)
						kc = kc + 1
						ReDim Preserve ncElm(kc)
					End If
				Case Else
					' The reversed direction walks down from ea and finishes at sa.
					For linCount = 0 To addLen - 1
						'円弧の線化
						ncElm(kc).fi = 1
						ncElm(kc).x = zahyouX(ea - dorpy * linCount, ra, sx)
						ncElm(kc).y = zahyouY(ea - dorpy * linCount, ra, sy)
						kc = kc + 1
						ReDim Preserve ncElm(kc)
					Next linCount
					If Not loopAdd = 0 Then
						ncElm(kc).fi = 1
						ncElm(kc).x = zahyouX(sa, ra, sx)
						ncElm(kc).y = zahyouY(sa, ra, sy)
						kc = kc + 1
						ReDim Preserve ncElm(kc)
					End If
			End Select
		End Sub		'円弧の変換


		''' <summary>
		''' Draws a full circle as lines. It writes a pen-up move to the angle-0 point (center plus
		''' radius along X), then pen-down points every dorpy radians. A closing point at one full
		''' turn is added when the turn is not a whole number of steps.
		''' </summary>
		Public Sub cirlineConv(ByRef startFlg As Boolean, ByRef elmNo As Short)

			Dim sx As Double
			Dim sy As Double
			Dim addLen As Short
			Dim ra As Double
			Dim dorpy As Double
			Dim loopAdd As Double
			Dim linCount As Short
			Dim nnd As Double

			sx = grElm(elmNo).cx
			sy = grElm(elmNo).cy
			ra = dxfElem(elmNo).ra
			dorpy = calcDeper(ra) / 180 * pie

			nnd = 6.283185307178 / dorpy
			addLen = Int(nnd)
			loopAdd = nnd - addLen
			ncElm(kc).fi = 0
			ncElm(kc).x = sx + ra
			ncElm(kc).y = sy
			kc = kc + 1
			ReDim Preserve ncElm(kc)


			For linCount = 0 To addLen - 1
				'円弧の線化
				ncElm(kc).fi = 1
				ncElm(kc).x = zahyouX(0 + dorpy * linCount, ra, sx)
				ncElm(kc).y = zahyouY(0 + dorpy * linCount, ra, sy)
				kc = kc + 1
				ReDim Preserve ncElm(kc)
			Next linCount
			If Not loopAdd = 0 Then
				ncElm(kc).fi = 1
				ncElm(kc).x = zahyouX(6.283185307178, ra, sx)
				ncElm(kc).y = zahyouY(6.283185307178, ra, sy)
				kc = kc + 1
				ReDim Preserve ncElm(kc)
			End If
		End Sub		'円弧の変換

		''' <summary>
		''' Rebuilds a semicolon-separated command string, replacing every token that is exactly $X
		''' or $Y with the area width or height divided by the step size and rounded to a whole
		''' number. With the default prefix, an area of 1189 by 841 and step 0.025, the result is
		''' IN;IP0,0,47560,33640;SC0,47560,0,33640;. Every command is written back with a trailing
		''' ';', the last one included.
		''' </summary>
		Private Function areaReplace(ByRef opeStr As String) As String
			Dim preStr() As String
			Dim i As Short
			Dim j As Short
			Dim l As Short
			Dim splStr() As String
			Dim areaDiv As Single
			Dim areax As Double
			Dim areay As Double

			Select Case CShort(GetSetting(regName, "set", "stepsize", 2))
				Case 0
					areaDiv = 0.1
				Case 1
					areaDiv = 0.05
				Case 2
					areaDiv = 0.025
				Case 3
					areaDiv = 0.02
				Case 4
					areaDiv = 0.0125
				Case 5
					areaDiv = 0.01
			End Select
			'作業領域:ファイルより読み込み######
			areax = Val(GetSetting(regName, "set", "areax", "1189"))
			areay = Val(GetSetting(regName, "set", "areay", "841"))

			preStr = Split(opeStr, ";")
			j = UBound(preStr)
			' A trailing ';' leaves an empty last piece after Split, which is skipped.
			If Right(opeStr, 1) = ";" Then
				j = UBound(preStr) - 1
			End If
			' The For limit is fixed when the loop starts, so reusing j for the comma count inside
			' does not change how many commands are handled.
			For i = 0 To j
				splStr = Split(preStr(i), ",")
				' The first token is written without a leading comma and the rest with one, which
				' restores the original separators.
				If splStr(0) = "$X" Then
					areaReplace = areaReplace & clcRound(Trim(Str(areax / areaDiv)), 0, 0, True)
				ElseIf splStr(0) = "$Y" Then
					areaReplace = areaReplace & clcRound(Trim(Str(areay / areaDiv)), 0, 0, True)
				Else
					areaReplace = areaReplace & splStr(0)
				End If

				j = UBound(splStr)
				If Right(preStr(i), 1) = "," Then
					j = UBound(splStr) - 1
				End If
				For l = 1 To UBound(splStr)
					If splStr(l) = "$X" Then
						areaReplace = areaReplace & "," & clcRound(Trim(Str(areax / areaDiv)), 0, 0, True)
					ElseIf splStr(l) = "$Y" Then
						areaReplace = areaReplace & "," & clcRound(Trim(Str(areay / areaDiv)), 0, 0, True)
					Else
						areaReplace = areaReplace & "," & splStr(l)
					End If
				Next l
				areaReplace = areaReplace & ";"
			Next i
		End Function

		'dxftpg2.BASより移動
		Private Function convPlt(ByVal dxfScale As Double, _
								ByVal vorhFlg As Boolean) As String
			' Turns a drawing coordinate into whole plotter steps: adds the margin, divides by the
			' step size and rounds half up. vorhFlg False uses the X margin and area, True the Y
			' ones. With position True, half the area is subtracted so the origin sits in the
			' middle. For x 100, margin 50 and step 0.025 the result is 6000; with position True
			' and width 1189 it is (150 - 594.5)/0.025 = -17780. Every call reads the settings
			' again.
			Dim stepIndex As Short
			Dim chkMinute As Single
			Dim areaLenX As Single
			Dim areaLenY As Single
			Dim paddingX As Single
			Dim paddingY As Single
			Dim dxfZero As Boolean

			stepIndex = GetSetting(regName, "set", "stepsize", 2)
			Select Case stepIndex
				Case 0
					chkMinute = 0.1
				Case 1
					chkMinute = 0.05
				Case 2
					chkMinute = 0.025
				Case 3
					chkMinute = 0.02
				Case 4
					chkMinute = 0.0125
				Case 5
					chkMinute = 0.01
			End Select

			areaLenX = GetSetting(regName, "set", "areax", "1189")
			areaLenY = GetSetting(regName, "set", "areay", "841")
			paddingX = GetSetting(regName, "set", "marginx", "50")
			paddingY = GetSetting(regName, "set", "marginy", "50")
			dxfZero = GetSetting(regName, "protter", "position", False)

			If dxfZero Then
				Select Case vorhFlg
					Case False
						convPlt = clcRound(Trim(Str((dxfScale + paddingX - (areaLenX / 2)) / chkMinute)), 0, 0, True)
					Case True
						convPlt = clcRound(Trim(Str((dxfScale + paddingY - (areaLenY / 2)) / chkMinute)), 0, 0, True)
				End Select
			Else
				'dxf原点が左下の場合(VBプロッタ)
				Select Case vorhFlg
					Case False
						convPlt = clcRound(Trim(Str((dxfScale + paddingX) / chkMinute)), 0, 0, True)
					Case True
						convPlt = clcRound(Trim(Str((dxfScale + paddingY) / chkMinute)), 0, 0, True)
				End Select
			End If
		End Function

		''' <summary>
		''' Cuts a decimal text to cutNum decimals, then pads it to trimNum decimals. Exponent forms
		''' are expanded first by indConv. For example, 90.123 with 4, 2, True gives 90.1200, and
		''' 6000.4 with 0, 0, True gives 6000. catchStr is ByRef and is overwritten with the
		''' intermediate text.
		''' </summary>
		Public Function clcRound(ByRef catchStr As String, ByRef trimNum As Short, ByRef cutNum As Short, ByRef cutFlg As Boolean) As String
			Dim splStr() As String
			Dim i As Short
			Dim divStr As String

			If cutNum > trimNum Then
				MsgBox("桁合わせより多い切り捨て・四捨五入する桁数が指定されています", MsgBoxStyle.OkOnly, "内部エラー")
			End If
			catchStr = indConv(catchStr)
			divStr = Trim(Str(10 ^ cutNum))
			' Text without a point is already whole and skips the cut. Int rounds toward minus
			' infinity, so -2.5 cut to 0 decimals gives -3 when truncating and Int(-2.5 + 0.5) =
			' -2 when rounding.
			If InStr(catchStr, ".") > 0 Then
				If cutFlg = False Then
					'切り捨て
					catchStr = Trim(Str(Int(Val(catchStr) * Val(divStr)) / Val(divStr)))
				Else
					'四捨五入
					catchStr = Trim(Str(Int(Val(catchStr) * Val(divStr) + 0.5) / Val(divStr)))
				End If
			End If

			' Missing decimals are filled with zeros up to trimNum, and a whole number gets a
			' point plus trimNum zeros.
			If InStr(catchStr, ".") > 0 Then
				splStr = Split(catchStr, ".")
				If Len(splStr(1)) = trimNum Then
					clcRound = splStr(0) & "." & splStr(1)
				ElseIf Len(splStr(1)) < trimNum Then
					clcRound = splStr(0) & "." & splStr(1)
					For i = Len(splStr(1)) To trimNum - 1
						clcRound = clcRound & "0"
					Next i
				End If
			Else
				If trimNum = 0 Then
					clcRound = catchStr
				Else
					clcRound = catchStr & "."
					For i = 0 To trimNum - 1
						clcRound = clcRound & "0"
					Next i
				End If
			End If
		End Function

		''' <summary>
		''' Rewrites a number printed in exponent form, as Str produces for very small or large
		''' values, as plain digits so the decimal-point handling in clcRound works on fixed-point
		''' text. Text without E or e is returned unchanged.
		''' </summary>
		Private Function indConv(ByVal indStr As String) As String
			Dim zeroStr As String
			Dim lenNum(2) As Short
			Dim splStr() As String
			Dim dotPos As Short
			Dim ePos As Short
			Dim i As Short
			Dim orgStr As String
			Dim plusFlg As Boolean

			ePos = InStr(indStr, "e")
			If ePos > 0 Then
				indStr = Left(indStr, ePos - 1) & "E" & Mid(indStr, ePos + 1)
			End If
			If InStr(indStr, "E") = 0 Then
				indConv = indStr
			Else
				orgStr = indStr
				splStr = Split(indStr, "E")
				lenNum(0) = Len(splStr(0))
				lenNum(1) = Len(splStr(1))
				' A zero in front of the exponent digit is dropped, so 05 becomes 5 and -05
				' becomes -5.
				If lenNum(1) = 2 And Left(splStr(1), 1) = "0" Then
					splStr(1) = Right(splStr(1), 1)
				ElseIf lenNum(1) = 3 And Mid(splStr(1), 2, 1) = "0" Then
					splStr(1) = Left(splStr(1), 1) & Right(splStr(1), 1)
				End If
				'符号
				If Val(splStr(0)) < 0 Then
					splStr(0) = Mid(splStr(0), 2)
					plusFlg = False
				Else
					plusFlg = True
				End If
				dotPos = InStr(splStr(0), ".")
				If dotPos = 0 Then
					splStr(0) = splStr(0)
				Else
					splStr(0) = Left(splStr(0), dotPos - 1) & Mid(splStr(0), dotPos + 1)
				End If
				' For 1.5E-05 the mantissa digits are 15 and dotPos is 2. The loop runs 0 to |2 -
				' 5| = 3 and writes four zeros, giving 0.000015. For 1E-05, without a point, it
				' runs 0 to 5 - 2 = 3, giving 0.00001.
				If Val(splStr(1)) < 0 Then
					If dotPos = 0 Then
						zeroStr = "0."
						For i = 0 To Math.Abs(dotPos + Val(splStr(1))) - 2
							zeroStr = zeroStr & "0"
						Next i
						If plusFlg = False Then
							indConv = "-" & zeroStr & splStr(0)
						Else
							indConv = zeroStr & splStr(0)
						End If
					Else
						zeroStr = "0."
						For i = 0 To Math.Abs(dotPos + Val(splStr(1)))
							zeroStr = zeroStr & "0"
						Next i
						If plusFlg = False Then
							indConv = "-" & zeroStr & splStr(0)
						Else
							indConv = zeroStr & splStr(0)
						End If
					End If
				ElseIf Val(splStr(1)) > 0 Then
					' lenNum(0) was measured before the point and sign were removed. For 1E+15 the
					' loop writes 15 zeros after 1; for 1.5E+15 the Else branch writes 14 zeros
					' after 15.
					If dotPos = 0 Then
						If lenNum(0) - 1 = splStr(1) Then
							indConv = splStr(0)
						ElseIf lenNum(0) - 1 < splStr(1) Then
							zeroStr = ""
							For i = 0 To Val(splStr(1)) - lenNum(0)
								zeroStr = zeroStr & "0"
							Next i
							indConv = splStr(0) & zeroStr
						ElseIf lenNum(0) - 1 > splStr(1) Then
							zeroStr = ""
							For i = 0 To Val(splStr(1)) - lenNum(0)
								zeroStr = zeroStr & "0"
							Next i
							indConv = splStr(0) & zeroStr
						End If
					Else
						zeroStr = ""
						For i = 0 To Val(splStr(1)) - lenNum(0) + 1
							zeroStr = zeroStr & "0"
						Next i
						indConv = splStr(0) & zeroStr
					End If
				End If
			End If
		End Function

		''' <summary>
		''' Angular step in degrees for a radius. It serves as the AA and CI tolerance and, once
		''' arclineConv and cirlineConv convert it to radians, as their segment step. The radius is
		''' clamped to 10 through 1000, so 5 counts as 10 and 2000 as 1000, and the step shrinks as
		''' the radius grows. The result is typed String and is converted implicitly where used as a
		''' number.
		''' </summary>
		Private Function calcDeper(ByVal Rad As Double) As String

			If Rad > 1000 Then
				Rad = 1000 '###直線に見える精度
			ElseIf Rad < 10 Then
				Rad = 10
			End If

			calcDeper = 2.181597 / Rad / 2 / pie * 360
		End Function

		''' <summary>
		''' The angle is in radians; a negative angle is shifted up by one full turn first.
		''' </summary>
		Private Function zahyouX(ByVal Kakudo As Double, ByRef Hankei As Double, ByRef centerX As Double) As Double
				'中心座標Ｘ
			If Kakudo < 0 Then Kakudo = (6.283185307178 + Kakudo)
			' In the first case X is centerX + Hankei·cos(angle); radius 10 around center 5 at
			' angle 0 gives 15.
			Select Case Kakudo
				Case Is >= 0 And Kakudo < 1.5707963267945
					zahyouX = centerX + Hankei * Math.Cos(Kakudo)
				Case 1.5707963267945
					zahyouX = 0
				Case Is > 2 And Kakudo < pie
					zahyouX = centerX - Hankei * Math.Sin(Kakudo - 1.5707963267945)
				Case Is >= 3 And Kakudo < 4.7123889803834995
					zahyouX = centerX - Hankei * Math.Cos(Kakudo - pie)
				Case 4.7123889803834995
					zahyouX = 0
				Case Is > 5 And Kakudo <= 6.283185307178
					zahyouX = centerX + Hankei * Math.Sin(Kakudo - 4.7123889803834995)
			End Select
		End Function
		Private Function zahyouY(ByVal Kakudo As Double, ByRef Hankei As Double, ByRef centerY As Double) As Double
				'中心座標Ｙ
			If Kakudo < 0 Then Kakudo = (6.283185307178 + Kakudo)
			' Y counterpart of zahyouX: in the first case Y is centerY + Hankei·sin(angle), so
			' angle 0 returns centerY itself.
			Select Case Kakudo
				Case Is >= 0 And Kakudo < 1.5707963267945
					zahyouY = centerY + Hankei * Math.Sin(Kakudo)
				Case 1.5707963267945
					zahyouY = centerY + Hankei
				Case Is > 2 And Kakudo < pie
					zahyouY = centerY + Hankei * Math.Cos(Kakudo - 1.5707963267945)
				Case Is >= 3 And Kakudo < 4.7123889803834995
					zahyouY = centerY - Hankei * Math.Sin(Kakudo - pie)
				Case 4.7123889803834995
					zahyouY = centerY - Hankei
				Case Is > 5 And Kakudo <= 6.283185307178
					zahyouY = centerY - Hankei * Math.Cos(Kakudo - 4.7123889803834995)
			End Select
		End Function

	End Class


End Module
