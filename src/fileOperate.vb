' Writes a list of drawing elements out as an ASCII DXF file, and also provides small path and
' folder helpers. writedxf drives the export: writeHeader creates or truncates the file, each
' element is appended by writePoint, writeLine, writeArc or writeCircle, and writeFooter closes
' the ENTITIES section. Each writer opens its own StreamWriter on the same path and closes it
' again, so the header must run first and the calls must keep file order. Coordinates, radii and
' angles pass through numberTrim to get six decimal places. fileCut splits a path into its name or
' parent folder, and FolderName appends a backslash to a folder looked up through a delegate such
' as IndexFld.
Option Strict Off
Option Explicit On
Module fileOperate
	Public Class clsFileOperate
		''' <summary>
		''' Walks dxfElem from 0 to ec - 1 and skips any element whose Gr is negative.
		''' </summary>
		Sub writedxf(ByVal myfileName As String)
			Call writeHeader(myfileName)

			For i As Integer = 0 To ec - 1
				If dxfElem(i).Gr >= 0 Then
					' m is the last digit of FI, and it picks the entity type: FI = 12 gives 12 -
					' 1 * 10 = 2, an arc, and FI = 3 gives a circle. A last digit of 4 to 9 writes
					' nothing.
					Dim m As Double = dxfElem(i).FI - Int(dxfElem(i).FI / 10) * 10

					If m = 0 Then
						Call writePoint(dxfElem(i).LA, dxfElem(i).VA, dxfElem(i).CO, _
								dxfElem(i).SX, dxfElem(i).SY, myfileName)

					ElseIf m = 1 Then
						Call writeLine(dxfElem(i).LA, dxfElem(i).VA, dxfElem(i).CO, _
								dxfElem(i).SX, dxfElem(i).SY, _
								dxfElem(i).EX, dxfElem(i).EY, myfileName)

					ElseIf m = 2 Then
						' SA and EA are multiplied by 180 / pie before they become the arc's 50
						' and 51 values.
						Call writeArc(dxfElem(i).LA, dxfElem(i).VA, dxfElem(i).CO, _
								dxfElem(i).CX, dxfElem(i).CY, dxfElem(i).Ra, _
								dxfElem(i).SA * 180 / pie, dxfElem(i).EA * 180 / pie, myfileName)
					ElseIf m = 3 Then
						Call writeCircle(dxfElem(i).LA, dxfElem(i).VA, dxfElem(i).CO, _
								dxfElem(i).CX, dxfElem(i).CY, dxfElem(i).Ra, myfileName)
					End If
				End If
			Next i

			' With ec = 0 the file holds only the header and footer, which is an empty ENTITIES
			' section.
			Call writeFooter(myfileName)
		End Sub

		''' <summary>
		''' Opens with append False, so an existing file is replaced. The extents and limits are
		''' fixed at 0,0 to 1540,1120 whatever the elements are, and TABLES and BLOCKS stay empty.
		''' </summary>
		Private Sub writeHeader(ByVal fileNmae As String)
			Dim sr As New System.IO.StreamWriter(fileNmae, False, System.Text.Encoding.Default)

			sr.Write("  0")
			sr.Write(vbCrLf & "SECTION")
			sr.Write(vbCrLf & "  2")
			sr.Write(vbCrLf & "HEADER")
			sr.Write(vbCrLf & "  9")
			sr.Write(vbCrLf & "$EXTMIN")
			sr.Write(vbCrLf & " 10")
			sr.Write(vbCrLf & "0.00000000")
			sr.Write(vbCrLf & " 20")
			sr.Write(vbCrLf & "0.00000000")
			sr.Write(vbCrLf & "  9")
			sr.Write(vbCrLf & "$EXTMAX")
			sr.Write(vbCrLf & " 10")
			sr.Write(vbCrLf & "1540.00000000")
			sr.Write(vbCrLf & " 20")
			sr.Write(vbCrLf & "1120.00000000")
			sr.Write(vbCrLf & "  9")
			sr.Write(vbCrLf & "$LIMMIN")
			sr.Write(vbCrLf & " 10")
			sr.Write(vbCrLf & "0.00000000")
			sr.Write(vbCrLf & " 20")
			sr.Write(vbCrLf & "0.00000000")
			sr.Write(vbCrLf & "  9")
			sr.Write(vbCrLf & "$LIMMAX")
			sr.Write(vbCrLf & " 10")
			sr.Write(vbCrLf & "1540.00000000")
			sr.Write(vbCrLf & " 20")
			sr.Write(vbCrLf & "1120.00000000")
			sr.Write(vbCrLf & "  0")
			sr.Write(vbCrLf & "ENDSEC")
			sr.Write(vbCrLf & "  0")
			sr.Write(vbCrLf & "SECTION")
			sr.Write(vbCrLf & "  2")
			sr.Write(vbCrLf & "TABLES")
			sr.Write(vbCrLf & "  0")
			sr.Write(vbCrLf & "ENDSEC")
			sr.Write(vbCrLf & "  0")
			sr.Write(vbCrLf & "SECTION")
			sr.Write(vbCrLf & "  2")
			sr.Write(vbCrLf & "BLOCKS")
			sr.Write(vbCrLf & "  0")
			sr.Write(vbCrLf & "ENDSEC")
			sr.Write(vbCrLf & "  0")
			sr.Write(vbCrLf & "SECTION")
			sr.Write(vbCrLf & "  2")
			sr.Write(vbCrLf & "ENTITIES")
			' This trailing group code 0 takes the next entity name or ENDSEC as its value. Every
			' entity writer depends on it and ends with another one.
			sr.Write(vbCrLf & "  0")
			sr.Close()
		End Sub

		''' <summary>
		''' Writes group 8 (layer), 6 (linetype), 62 (color) and 10/20 (X/Y), each code followed by
		''' its value on the next line.
		''' </summary>
		Private Sub writePoint(ByVal Layor As String, ByVal Varaiety As String, ByVal Color As Integer, _
						   ByVal firstX As Double, ByVal firstY As Double, ByVal fileNmae As String)
			Dim sr As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

			sr.Write(vbCrLf & "POINT")
			sr.Write(vbCrLf & "  8")
			sr.Write(vbCrLf & Layor)
			sr.Write(vbCrLf & "  6")
			sr.Write(vbCrLf & Varaiety)
			sr.Write(vbCrLf & " 62")
			' Str puts a leading space before a non-negative number, Trim removes it, and five
			' spaces are then prepended.
			sr.Write(vbCrLf & "     " & Trim(Str(Color)))
			sr.Write(vbCrLf & " 10")
			sr.Write(vbCrLf & numberTrim(Trim(Str(firstX))))
			sr.Write(vbCrLf & " 20")
			sr.Write(vbCrLf & numberTrim(Trim(Str(firstY))))
			sr.Write(vbCrLf & "  0")
			sr.Close()

		End Sub

		''' <summary>
		''' Same layout as writePoint, plus the end point as groups 11/21.
		''' </summary>
		Private Sub writeLine(ByVal Layor As String, ByVal Varaiety As String, ByVal Color As Integer, _
						   ByVal firstX As Double, ByVal firstY As Double, _
						   ByVal secondX As Double, ByVal secondY As Double, ByVal fileNmae As String)
			Dim sr As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

			sr.Write(vbCrLf & "LINE")
			sr.Write(vbCrLf & "  8")
			sr.Write(vbCrLf & Layor)
			sr.Write(vbCrLf & "  6")
			sr.Write(vbCrLf & Varaiety)
			sr.Write(vbCrLf & " 62")
			sr.Write(vbCrLf & "     " & Trim(Str(Color)))
			sr.Write(vbCrLf & " 10")
			sr.Write(vbCrLf & numberTrim(Trim(Str(firstX))))
			sr.Write(vbCrLf & " 20")
			sr.Write(vbCrLf & numberTrim(Trim(Str(firstY))))
			sr.Write(vbCrLf & " 11")
			sr.Write(vbCrLf & numberTrim(Trim(Str(secondX))))
			sr.Write(vbCrLf & " 21")
			sr.Write(vbCrLf & numberTrim(Trim(Str(secondY))))
			sr.Write(vbCrLf & "  0")
			sr.Close()
		End Sub

		''' <summary>
		''' Writes the center as 10/20 and the radius as 40. It is public, but it still needs the
		''' header written first and the closing group 0 from the previous entity.
		''' </summary>
		Sub writeCircle(ByVal Layor As String, ByVal Varaiety As String, ByVal Color As Integer, _
						   ByVal centpointX As Double, ByVal centpointY As Double, _
						   ByVal c_Rad As Double, ByVal fileNmae As String)
			Dim sr As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

			sr.Write(vbCrLf & "CIRCLE")
			sr.Write(vbCrLf & "  8")
			sr.Write(vbCrLf & Layor)
			sr.Write(vbCrLf & "  6")
			sr.Write(vbCrLf & Varaiety)
			sr.Write(vbCrLf & " 62")
			sr.Write(vbCrLf & "     " & Trim(Str(Color)))
			sr.Write(vbCrLf & " 10")
			sr.Write(vbCrLf & numberTrim(Trim(Str(centpointX))))
			sr.Write(vbCrLf & " 20")
			sr.Write(vbCrLf & numberTrim(Trim(Str(centpointY))))
			sr.Write(vbCrLf & " 40")
			sr.Write(vbCrLf & numberTrim(Trim(Str(c_Rad))))
			sr.Write(vbCrLf & "  0")
			sr.Close()
		End Sub

		''' <summary>
		''' Writes the arc center, the radius (40), and the start and end angles (50/51) exactly as
		''' the caller passes them.
		''' </summary>
		Private Sub writeArc(ByVal Layor As String, ByVal Varaiety As String, ByVal Color As Integer, _
			ByVal centpointX As Double, ByVal centpointY As Double, _
			ByVal c_Rad As Double, ByVal a_Sta As Double, ByVal a_End As Double, _
			ByVal fileNmae As String)

			Dim sr As New System.IO.StreamWriter( _
					fileNmae, True, System.Text.Encoding.Default)

			sr.Write(vbCrLf & "ARC")
			sr.Write(vbCrLf & "  8")
			sr.Write(vbCrLf & Layor)
			sr.Write(vbCrLf & "  6")
			sr.Write(vbCrLf & Varaiety)
			sr.Write(vbCrLf & " 62")
			sr.Write(vbCrLf & "     " & Trim(Str(Color)))
			sr.Write(vbCrLf & " 10")
			sr.Write(vbCrLf & numberTrim(Trim(Str(centpointX))))
			sr.Write(vbCrLf & " 20")
			sr.Write(vbCrLf & numberTrim(Trim(Str(centpointY))))
			sr.Write(vbCrLf & " 40")
			sr.Write(vbCrLf & numberTrim(Trim(Str(c_Rad))))
			sr.Write(vbCrLf & " 50")
			sr.Write(vbCrLf & numberTrim(Trim(Str(a_Sta))))
			sr.Write(vbCrLf & " 51")
			sr.Write(vbCrLf & numberTrim(Trim(Str(a_End))))
			sr.Write(vbCrLf & "  0")
			sr.Close()

		End Sub

		''' <summary>
		''' Relies on the last entity's trailing group 0, so ENDSEC becomes its value. EOF ends the
		''' file.
		''' </summary>
		Sub writeFooter(ByVal fileNmae As String)
			Dim sr As New System.IO.StreamWriter(fileNmae, True, System.Text.Encoding.Default)

			sr.Write(vbCrLf & "ENDSEC")
			sr.Write(vbCrLf & "  0")
			sr.Write(vbCrLf & "EOF")
			sr.Close()
		End Sub

		''' <summary>
		''' Normalises a Str-formatted number to exactly six decimals. It first rounds scientific or
		''' long forms, then restores a dropped leading zero, then pads or rounds the fraction.
		''' </summary>
		Public Function numberTrim(ByVal originNbr As String) As String

			Dim i As Integer
			Dim ePSD As Integer
			Dim count As Integer
			Dim sn As Integer


			' Scientific form is rounded to six decimals through implicit conversion: "1.5E-07"
			' gives Int(0.15 + 0.5) / 1000000 = 0, which ends up as "0.000000".
			If InStr(originNbr, "E") <> 0 Then
				sn = InStr(originNbr, "E")
				originNbr = Int(originNbr * 1000000 + 0.5) / 1000000
			Else
				' Strings longer than ten characters are cut to ten and rounded to four decimals:
				' "123.456789012" becomes "123.456789", then Int(1234567.89 + 0.5) / 10000 =
				' 123.4568.
				If InStr(originNbr, "E") = 0 And Len(originNbr) > 10 Then
					originNbr = Int(Left(originNbr, 10) * 10000 + 0.5) / 10000
				End If
			End If

			' Str omits the zero before the point, so Str(0.5) trims to ".5". This step makes it
			' "0.5", and "-.5" becomes "-0.5".
			If InStr(originNbr, ".") = 1 Then
				originNbr = "0" & originNbr

			ElseIf InStr(originNbr, ".") = 2 And Left(originNbr, 1) = "-" Then
				originNbr = "-0" & Mid(originNbr, 2)
			End If

			count = Len(originNbr)

			ePSD = InStr(originNbr, ".")
			' i is the number of digits after the decimal point. It is only used when a point
			' exists.
			i = count - ePSD

			If InStr(originNbr, ".") <> 0 Then
				If i = 1 Then
					numberTrim = originNbr & "00000"
					Exit Function
				ElseIf i = 2 Then
					numberTrim = originNbr & "0000"
					Exit Function
				ElseIf i = 3 Then
					numberTrim = originNbr & "000"
					Exit Function
				ElseIf i = 4 Then
					numberTrim = originNbr & "00"
					Exit Function
				ElseIf i = 5 Then
					numberTrim = originNbr & "0"
					Exit Function
				ElseIf i > 6 Then
					numberTrim = Left(Int(originNbr * 1000000 + 0.5) / 1000000, ePSD + 6)
					Exit Function
				End If
			Else
				' A number without a point gets six zeros, so "7" becomes "7.000000".
				numberTrim = originNbr & ".000000"
				Exit Function
			End If

			' Reached only when there are exactly six decimals, so the string is returned
			' unchanged.
			numberTrim = originNbr

		End Function

		''' <summary>
		''' With openMode and cutFlg both True it returns the last path segment. With openMode True
		''' and cutFlg False it returns the parent folder with a trailing backslash. openMode False
		''' also returns the parent, but without querying the disk. Segments split on backslash, or
		''' on colon when there is none.
		''' </summary>
		Public Function fileCut(ByVal fileStr As String, ByVal cutFlg As Boolean, _
					ByVal openMode As Boolean) As String
			Dim cutPart() As String
			Dim dereList As String
			Dim i As Integer

			If openMode = True Then
				If cutFlg = True Then
					' Name branch: "C:\data\a.dxf" gives "a.dxf". A folder also gets a trailing
					' backslash. A path with neither separator comes back whole.
					If (GetAttr(fileStr) And FileAttribute.Directory) = FileAttribute.Directory Then
						If InStr(fileStr, "\") = 0 Then
							cutPart = Split(fileStr, ":")
							dereList = cutPart(UBound(cutPart)) & "\"
						Else
							cutPart = Split(fileStr, "\")
							dereList = cutPart(UBound(cutPart)) & "\"
						End If
					Else
						If InStr(fileStr, "\") = 0 Then
							cutPart = Split(fileStr, ":")
							dereList = cutPart(UBound(cutPart))
						Else
							cutPart = Split(fileStr, "\")
							dereList = cutPart(UBound(cutPart))
						End If
					End If
				Else
					' GetAttr reads the path from disk, so here the file or folder must exist. A
					' folder path is returned with a backslash appended.
					If (GetAttr(fileStr) And FileAttribute.Directory) = FileAttribute.Directory Then
						dereList = fileStr & "\"
					Else
						If InStr(fileStr, "\") = 0 Then
							cutPart = Split(fileStr, ":")
							dereList = cutPart(0)
							If UBound(cutPart) > 0 Then
								For i = 1 To UBound(cutPart) - 1
									dereList = dereList & ":" & cutPart(i)
								Next i
							End If
							dereList = fileStr & "\"
						Else
							' Rejoins every segment but the last: "C:\data\a.dxf" gives
							' "C:\data\".
							cutPart = Split(fileStr, "\")

							dereList = cutPart(0)
							If UBound(cutPart) > 0 Then
								For i = 1 To UBound(cutPart) - 1

									dereList = dereList & "\" & cutPart(i)
								Next i
							End If
							dereList = dereList & "\"
						End If
					End If
				End If
			Else
				' Same parent extraction as above, but GetAttr is not called, so the path need not
				' exist.
				If InStr(fileStr, "\") = 0 Then
					cutPart = Split(fileStr, ":")
					dereList = cutPart(0)
					If UBound(cutPart) > 0 Then
						For i = 1 To UBound(cutPart) - 1
							dereList = dereList & ":" & cutPart(i)
						Next i
					End If
					dereList = fileStr & "\"
				Else

					cutPart = Split(fileStr, "\")

					dereList = cutPart(0)
					If UBound(cutPart) > 0 Then
						For i = 1 To UBound(cutPart) - 1

							dereList = dereList & "\" & cutPart(i)
						Next i
					End If
					dereList = dereList & "\"
				End If
			End If
			fileCut = dereList
		End Function

		''' <summary>
		''' Maps 1 to 14 onto Environment special folders. Any other c assigns nothing, so the
		''' function returns Nothing.
		''' </summary>
		Function IndexFld(ByVal c As Integer) As String

			Select Case (c)
				Case 1
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
				Case 2
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.Cookies)
				Case 3
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
				Case 4
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)

				Case 5
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.History)
				Case 6
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)

				Case 7
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
				Case 8
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)

				Case 9
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
				Case 10
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.Programs)
				Case 11
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
				Case 12
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.Recent)
				Case 13
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
				Case 14
					IndexFld = Environment.GetFolderPath(Environment.SpecialFolder.System)
			End Select
		End Function

		''' <summary>
		''' Calls whatever method the delegate wraps, for example IndexFld, and appends a backslash
		''' to the folder it returns.
		''' </summary>
		Function FolderName(ByVal c As Integer, ByVal IndexMethod As testDelegate.FolderDelegate) As String
			FolderName = IndexMethod(c) + "\"
		End Function

	End Class
End Module
