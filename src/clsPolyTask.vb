' Reads one polyline entity from an open DXF text file, turns its vertices into line and arc
' elements, and appends them to the shared dxfElem array. readPolyline reads the header groups
' into polyInfo, then calls readVertex repeatedly; each call grows polyElement and vercnt, until
' SEQEND is reached. Without smoothing, or when any vertex carries a bulge, changeElement1
' converts each segment directly into outElement. Otherwise makeElement fits arcs into
' transElement, getElement merges similar neighbours into outElement through Mama and Gousei, and
' Kukei may join the last and first arcs of a closed polyline. In both paths writePolyline then
' copies outElement into dxfElem, and the module-level arrays and counters are reset so the next
' call starts empty; makeLine, makeARC and makeUniform build DXF LINE, CIRCLE and ARC text in
' lastElement.
Option Explicit On 

Module PolyTask
    ''' <summary>
    ''' One vertex as readVertex stores it: X and Y from groups 10 and 20, bu from group 42 (zero
    ''' when absent), and fit set to 1 only when group 70 reads exactly 1.
    ''' </summary>
    Private Structure rootData
        Dim X As Double
        Dim Y As Double
        Dim bu As Double
        Dim fit As Integer
    End Structure

    ''' <summary>
    ''' One segment of the fitting path built by makeElement. It holds the end points and the length
    ''' lo, and fbu and bbu as bulge estimates from the circles through the previous and the next
    ''' vertex, each weighted by this segment's share of the two lengths. bu is their mean once the
    ''' segment becomes an arc.
    ''' </summary>
    Private Structure newPolyData
        Dim la As String
        Dim sx As Double
        Dim sy As Double
        Dim ex As Double
        Dim ey As Double
        Dim lo As Double
        Dim bu As Double
        Dim fbu As Double
        Dim bbu As Double
        Dim an As Integer
    End Structure

    ''' <summary>
    ''' Fitting thresholds, reset at the start of every readPolyline call. ra is the relative radius
    ''' tolerance (0.3 accepts radii within 30 percent), of scales the allowed centre distance by
    ''' the radius in getElement, mo multiplies the mean radius, and li is the radius at or above
    ''' which addElm and stock1 write an arc as a straight line.
    ''' </summary>
    Private Structure convValue
        Dim ra As Double
        Dim [of] As Double
        Dim mo As Short
        Dim li As Short
    End Structure
    ''' <summary>
    ''' Shared by the polyline header and the vertex reader. cl is set by the closed bit, and la, va
    ''' and co carry layer, linetype and colour into the output elements; readVertex returns ef True
    ''' on SEQEND and bf True when its vertex had a bulge group.
    ''' </summary>
    Private Structure polCont
        Dim cl As Boolean
        Dim la As String
        Dim ef As Boolean
        Dim bf As Boolean
        Dim co As Short
        Dim va As String
    End Structure

    ''' <summary>
    ''' A candidate middle point for a merged arc: integer-rounded coordinates and le, the distance
    ''' of the point's running position from half the summed ci of the run.
    ''' </summary>
    Private Structure pointInfo
        Dim x As Integer
        Dim y As Integer
        Dim le As Double
    End Structure
    ''' <summary>
    ''' Vertices of the polyline being read, valid from 0 to vercnt minus 1; erased at the start of
    ''' each readPolyline and after each polyline is written.
    ''' </summary>
    Private polyElement() As rootData
    Private convInfo As convValue
    ''' <summary>
    ''' Segments of the fitting path, filled from index 0 by makeElement using cnt as the next slot.
    ''' </summary>
    Private newElement() As newPolyData
    ''' <summary>
    ''' transElement holds makeElement's per-segment lines and arcs, outElement the merged or
    ''' directly converted elements that addElm writes, and collElement the result of the second
    ''' grouping by Mama2 and Gousei2.
    ''' </summary>
    Private transElement() As drawData
    Private outElement() As drawData
    Private collElement() As drawData
    ''' <summary>
    ''' outCnt counts valid outElement entries and collCnt valid collElement entries; each is also
    ''' the next free slot.
    ''' </summary>
    Private outCnt As Integer
    Private collCnt As Integer
    ''' <summary>
    ''' vercnt is the number of stored vertices and the slot readVertex fills next; cnt is the
    ''' running element count of makeElement and changeElement1, and both are zeroed after each
    ''' polyline.
    ''' </summary>
    Private vercnt As Integer
    Private cnt As Integer
    ''' <summary>
    ''' makeLine and makeARC end the program once hndCnt, the next free column of lastElement, goes
    ''' past this value.
    ''' </summary>
    Public Const outputLim As Integer = 5000
    Public hndCnt As Integer
    ''' <summary>
    ''' Rows 0 to 17 of a column hold one entity as DXF text: the entity name, then group-code and
    ''' value strings, padded with empty strings. The column index is hndCnt.
    ''' </summary>
    Public lastElement(17, 0) As String
    Private polyInfo As polCont
    Public Class clsPolyTask
        ''' <summary>
        ''' Reads DXF group pairs, a code line followed by a value line, until the polyline's SEQEND
        ''' has been handled or the file ends. Header groups go into polyInfo; at the first VERTEX
        ''' the vertices are read, and the polyline is converted by one of two paths and appended to
        ''' dxfElem before returning.
        ''' </summary>
        Public Sub readPolyline(ByVal fileNo As Integer)
            ' Set on every call so both conversion paths see the same thresholds, whatever earlier
            ' calls did.
            convInfo.ra = 0.3
            convInfo.of = 0.5
            convInfo.mo = 1
            convInfo.li = 1000
            Dim smooth As Boolean
            Static done As Object = False
            Static vf As polCont
            ' GetSetting reads the stored application setting under the key exactly as spelled
            ' here, falling back to False when it has never been saved; CBool turns the stored
            ' text back into a Boolean.
            smooth = CBool(GetSetting(regName, "output", "smorthing", CStr(False)))
            ' done starts anew for each polyline: True without smoothing, and otherwise False
            ' until one of its vertices carries a bulge.
            If smooth = False Then
                done = True
            Else
                done = False
            End If
            ' Clears vertices left from the previous polyline; readVertex regrows the array one
            ' slot at a time from vercnt.
            Erase polyElement
            ' cl must start false for each polyline, because only the closed bit sets it. Layer,
            ' colour and linetype start empty, so a polyline without them takes none from the last.
            polyInfo.cl = False
            polyInfo.la = Nothing : polyInfo.co = 0 : polyInfo.va = Nothing
            Dim iBuf As String
            Dim itmp As Double
            Do
                iBuf = LineInput(fileNo)
                ' Val of the code line gives its number; a line that does not start with digits
                ' yields 0 and is handled like the entity-name group.
                itmp = Val(iBuf)
                Select Case itmp
                    ' Group 6 is the linetype, 8 the layer, 70 the flags with bit 1 meaning closed,
                    ' and 62 the colour.
                    Case 6
                        iBuf = LineInput(fileNo)
                        polyInfo.va = iBuf
                    Case 8
                        iBuf = LineInput(fileNo)
                        polyInfo.la = iBuf
                    Case 70
                        iBuf = LineInput(fileNo)
                        If (CInt(Val(iBuf)) And 1) = 1 Then
                            polyInfo.cl = True
                        End If
                    Case 62
                        iBuf = LineInput(fileNo)
                        polyInfo.co = CShort(Val(iBuf))
                    Case 0
                        ' Any entity name other than VERTEX is read past, and the header loop
                        ' continues.
                        iBuf = LineInput(fileNo)
                        If iBuf = "VERTEX" Then
                            ' Each pass reads up to two vertices. The second read is skipped when
                            ' the first already reached SEQEND. A bulge on either sets done.
                            Do
                                vf = readVertex(fileNo)
                                If vf.bf = True Then
                                    done = vf.bf
                                End If
                                If vf.ef = False Then
                                    vf = readVertex(fileNo)
                                    If vf.bf = True Then
                                        done = vf.bf
                                    End If
                                End If
                                ' With smoothing on and no bulge seen, the polyline goes through
                                ' the fitting path. Otherwise it is converted segment by segment
                                ' in changeElement1.
                                If done = False And vf.ef = True Then
                                    ' makeElement fits arcs into transElement, getElement merges
                                    ' similar neighbours into outElement, Kukei may fold the last
                                    ' arc into the first, and writePolyline copies outElement into
                                    ' dxfElem. The order matters because each step reads the array
                                    ' and count left by the one before.
                                    makeElement()
                                    getElement()
                                    Kukei()
                                    writePolyline()
                                    ' Shared arrays and counters are cleared because the next call
                                    ' starts appending at index 0, and readVertex stores at
                                    ' vercnt.
                                    Erase polyElement
                                    Erase outElement
                                    Erase collElement
                                    vercnt = 0
                                    cnt = 0
                                    polyInfo.cl = False
                                    outCnt = 0
                                    collCnt = 0
                                    Exit Sub
                                End If
                                If vf.ef = True Then
                                    ' changeElement1 fills outElement and sets outCnt, which
                                    ' writePolyline needs.
                                    changeElement1()
                                    writePolyline()
                                    Erase polyElement
                                    Erase outElement
                                    vercnt = 0
                                    cnt = 0
                                    polyInfo.cl = False
                                    outCnt = 0
                                    Exit Sub
                                End If
                                If EOF(fileNo) = True Then
                                    Exit Do
                                End If
                            Loop
                        End If
                    Case Else
                        iBuf = LineInput(fileNo)
                        ' data cannot read
                End Select
                ' A file that ends before SEQEND leaves the loop here with the vertices read but
                ' no element converted.
                If EOF(fileNo) = True Then
                    Exit Do
                End If
            Loop
        End Sub
        ''' <summary>
        ''' Reads the groups of one vertex into polyElement(vercnt), stopping at the next VERTEX, at
        ''' SEQEND or at ENDSEC, and advances vercnt unless the vertex repeats the previous one. The
        ''' returned polCont has ef True only after SEQEND and bf True when a group 42 was met.
        ''' </summary>
        Private Function readVertex(ByVal fileNo As Integer) As polCont
            ' stX and stY are Static, so they keep the previous vertex's coordinates across calls.
            ' They are compared only with a vertex of the same polyline (vercnt greater than 0).
            Static stX As Double
            Static stY As Double
            Dim pfRet As polCont
            pfRet.ef = False
            ' Grows the array to vercnt plus one slots and keeps earlier vertices; the new slot
            ' starts with no bulge and no fit flag.
            ReDim Preserve polyElement(vercnt)
            polyElement(vercnt).bu = 0
            polyElement(vercnt).fit = 0
            ' stb becomes 1 when X matches the previous vertex's X, and 2 when Y then matches too.
            ' Y is compared only after a matching X, so the X group must come before the Y group.
            Dim stb As Integer = 0
            Dim iBuf As String
            Dim itmp As Double
            Do
                iBuf = LineInput(fileNo)
                itmp = Val(iBuf)
                Select Case itmp
                    Case 10
                        iBuf = LineInput(fileNo)
                        polyElement(vercnt).X = Val(iBuf)
                        If vercnt > 0 And stX = polyElement(vercnt).X Then
                            stb = 1
                        End If
                        stX = polyElement(vercnt).X
                    Case 20
                        iBuf = LineInput(fileNo)
                        polyElement(vercnt).Y = Val(iBuf)
                        If stb = 1 And stY = polyElement(vercnt).Y Then
                            stb = stb + 1
                        End If
                        stY = polyElement(vercnt).Y
                    Case 42
                        pfRet.bf = True
                        iBuf = LineInput(fileNo)
                        polyElement(vercnt).bu = Val(iBuf)
                    Case 70
                        iBuf = LineInput(fileNo)
                        ' Only the flag value 1 is recorded; any other value, such as 16, leaves
                        ' fit at 0.
                        If Val(iBuf) = 1 Then
                            polyElement(vercnt).fit = CInt(Val(iBuf))
                        End If
                    Case 0
                        iBuf = LineInput(fileNo)
                        If iBuf = "VERTEX" Then
                            Exit Do
                        ElseIf iBuf = "ENDSEC" Then
                            ' ENDSEC returns at once with ef False and vercnt unchanged, so the
                            ' vertex just read stays in its slot but is not counted.
                            Return pfRet
                        ElseIf iBuf = "SEQEND" Then
                            pfRet.ef = True
                            Exit Do
                        End If
                    Case Else
                        iBuf = LineInput(fileNo)
                        iBuf = iBuf
                        ' data cannot read
                End Select
                If EOF(fileNo) = True Then
                    Exit Do
                End If
            Loop
            ' A vertex equal to the previous one is not counted, so the next vertex overwrites its
            ' slot; (5, 7) read twice in a row leaves one vertex.
            If stb = 2 Then
                vercnt = vercnt
            Else
                vercnt = vercnt + 1
            End If
            ' More than 3000 vertices shows a message, and End stops the whole program.
            If vercnt > 3000 Then
                MsgBox("VERTEXの数が予定数を越えました。", , "フローエラー")
                End
            End If
            Return pfRet
        End Function
        ''' <summary>
        ''' Fitting path: builds one segment per vertex pair in newElement and estimates a bulge for
        ''' each from the circles through it and its neighbours. Each segment is then written to
        ''' transElement, as a line when both estimates are zero or as an arc from getArc with their
        ''' mean bulge. Leaves cnt at the number of segments for getElement.
        ''' </summary>
        Private Sub makeElement()
            Dim tmpElement As threePntData
            Dim gosei As threePntData
            Dim clTP As New threePoint.clsThreePoint
            Dim clDxfConv As New DxfConv.clsDxfConv
            Dim cls As New commonCalc.clsCommonCalc
            Dim I As Integer
            Dim LenghtL As Double
            ' Two vertices give a single straight element and one vertex gives nothing, since the
            ' three-point circles below need at least three vertices.
            If vercnt = 2 Then
                ReDim transElement(0)
                transElement(I).fl = 0
                transElement(I).fi = 1
                transElement(I).la = polyInfo.la
                transElement(I).va = polyInfo.va
                transElement(I).co = polyInfo.co

                transElement(I).sx = polyElement(I).X
                transElement(I).sy = polyElement(I).Y
                transElement(I).mx = (polyElement(I).X + polyElement(I + 1).X) / 2
                transElement(I).my = (polyElement(I).Y + polyElement(I + 1).Y) / 2
                transElement(I).ex = polyElement(I + 1).X
                transElement(I).ey = polyElement(I + 1).Y

                transElement(I).cx = 0
                transElement(I).cy = 0
                transElement(I).sa = 0
                transElement(I).ea = 0
                transElement(I).ra = 0
                transElement(I).le = 0
                transElement(I).an = 0

                transElement(I).bu = 0
                cnt = 1
                Exit Sub
            ElseIf vercnt = 1 Then
                Exit Sub
            Else
                For I = 0 To vercnt - 2

                    ReDim Preserve newElement(cnt)

                    ' The first segment has no previous vertex, so its fbu is 0, and the last has
                    ' no next vertex, so its bbu is 0; with three vertices only these two branches
                    ' run.
                    If I = 0 Then
                        newElement(cnt).sx = polyElement(I).X
                        newElement(cnt).sy = polyElement(I).Y
                        newElement(cnt).ex = polyElement(I + 1).X
                        newElement(cnt).ey = polyElement(I + 1).Y

                        With newElement(cnt)
                            .lo = cls.LenghtL(polyElement(I).X, polyElement(I).Y, polyElement(I + 1).X, polyElement(I + 1).Y)
                        End With
                        newElement(cnt).bu = 0
                        newElement(cnt).fbu = 0
                        tmpElement = clTP.cir_3Point(polyElement(I).X, polyElement(I).Y, polyElement(I + 1).X, polyElement(I + 1).Y, polyElement(I + 2).X, polyElement(I + 2).Y)
                        LenghtL = cls.LenghtL(polyElement(I + 1).X, polyElement(I + 1).Y, polyElement(I + 2).X, polyElement(I + 2).Y)
                        ' The bulge of the circle through this segment and the next is scaled by
                        ' this segment's share of both lengths; for lengths 3 and 1 and a circle
                        ' bulge of 0.4 this gives 0.4 × 3 / 4 = 0.3.
                        newElement(cnt).bbu = tmpElement.bu * newElement(cnt).lo / (newElement(cnt).lo + LenghtL)
                        newElement(cnt).an = CInt(tmpElement.va)
                    ElseIf I = vercnt - 2 Then
                        newElement(cnt).sx = polyElement(I).X
                        newElement(cnt).sy = polyElement(I).Y
                        newElement(cnt).ex = polyElement(I + 1).X
                        newElement(cnt).ey = polyElement(I + 1).Y

                        With newElement(cnt)
                            .lo = cls.LenghtL(polyElement(I).X, polyElement(I).Y, polyElement(I + 1).X, polyElement(I + 1).Y)
                        End With
                        newElement(cnt).bu = 0
                        tmpElement = clTP.cir_3Point(polyElement(I - 1).X, polyElement(I - 1).Y, polyElement(I).X, polyElement(I).Y, polyElement(I + 1).X, polyElement(I + 1).Y)
                        ' fbu uses the previous segment's length from newElement(cnt - 1), which
                        ' the prior iteration already filled.
                        newElement(cnt).fbu = tmpElement.bu * newElement(cnt).lo / (newElement(cnt).lo + newElement(cnt - 1).lo)
                        newElement(cnt).bbu = 0
                        newElement(cnt).an = CInt(tmpElement.va)
                    Else
                        newElement(cnt).sx = polyElement(I).X
                        newElement(cnt).sy = polyElement(I).Y
                        newElement(cnt).ex = polyElement(I + 1).X
                        newElement(cnt).ey = polyElement(I + 1).Y

                        With newElement(cnt)
                            .lo = cls.LenghtL(polyElement(I).X, polyElement(I).Y, polyElement(I + 1).X, polyElement(I + 1).Y)
                        End With
                        newElement(cnt).bu = 0
                        tmpElement = clTP.cir_3Point(polyElement(I - 1).X, polyElement(I - 1).Y, polyElement(I).X, polyElement(I).Y, polyElement(I + 1).X, polyElement(I + 1).Y)
                        newElement(cnt).fbu = tmpElement.bu * newElement(cnt).lo / (newElement(cnt).lo + newElement(cnt - 1).lo)
                        tmpElement = clTP.cir_3Point(polyElement(I).X, polyElement(I).Y, polyElement(I + 1).X, polyElement(I + 1).Y, polyElement(I + 2).X, polyElement(I + 2).Y)
                        LenghtL = cls.LenghtL(polyElement(I + 1).X, polyElement(I + 1).Y, polyElement(I + 2).X, polyElement(I + 2).Y)
                        newElement(cnt).bbu = tmpElement.bu * newElement(cnt).lo / (newElement(cnt).lo + LenghtL)
                        newElement(cnt).an = CInt(tmpElement.va)
                    End If
                    newElement(cnt).la = " 1"
                    cnt = cnt + 1
                    ' More than 3000 segments shows a message and ends the program.
                    If cnt > 3000 Then
                        MsgBox("出力要素の数が予定数を越えました。", , "フローエラー(コード003)")
                        End
                    End If
                Next
                ' And binds tighter than Or, so the test reads: closed, and either end coordinate
                ' differs. A closing segment from the last vertex back to the first is added, and
                ' the joints around it get new bulge estimates.
                If polyInfo.cl = True And polyElement(0).X <> polyElement(vercnt - 1).X Or _
                    polyInfo.cl = True And polyElement(0).Y <> polyElement(vercnt - 1).Y Then
                    ReDim Preserve newElement(cnt)
                    newElement(cnt).sx = polyElement(vercnt - 1).X
                    newElement(cnt).sy = polyElement(vercnt - 1).Y
                    newElement(cnt).ex = polyElement(0).X
                    newElement(cnt).ey = polyElement(0).Y
                    With newElement(cnt)
                        .lo = cls.LenghtL(polyElement(vercnt - 1).X, polyElement(vercnt - 1).Y, polyElement(0).X, polyElement(0).Y)
                    End With
                    newElement(cnt).bu = 0
                    tmpElement = clTP.cir_3Point(polyElement(vercnt - 2).X, polyElement(vercnt - 2).Y, polyElement(vercnt - 1).X, polyElement(vercnt - 1).Y, polyElement(0).X, polyElement(0).Y)
                    LenghtL = cls.LenghtL(polyElement(vercnt - 2).X, polyElement(vercnt - 2).Y, polyElement(vercnt - 1).X, polyElement(vercnt - 1).Y)
                    newElement(cnt).fbu = tmpElement.bu * newElement(cnt).lo / (newElement(cnt).lo + newElement(cnt - 1).lo)
                    ' The former last segment now has a following segment, so its bbu is
                    ' recomputed from the circle through the last two vertices and vertex 0.
                    newElement(cnt - 1).bbu = tmpElement.bu * newElement(cnt - 1).lo / (newElement(cnt - 1).lo + newElement(cnt).lo)

                    ' The circle through the last vertex, vertex 0 and vertex 1 serves both the
                    ' closing segment's bbu and the first segment's fbu.
                    tmpElement = clTP.cir_3Point(polyElement(vercnt - 1).X, polyElement(vercnt - 1).Y, polyElement(0).X, polyElement(0).Y, polyElement(1).X, polyElement(1).Y)
                    newElement(cnt).bbu = tmpElement.bu * newElement(cnt).lo / (newElement(cnt).lo + newElement(0).lo)

                    newElement(0).fbu = tmpElement.bu * newElement(0).lo / (newElement(0).lo + newElement(cnt).lo)
                    cnt = cnt + 1
                ElseIf polyInfo.cl = True And polyElement(0).X = polyElement(vercnt - 1).X And _
                        polyInfo.cl = True And polyElement(0).Y = polyElement(vercnt - 1).Y Then
                    tmpElement = clTP.cir_3Point(polyElement(vercnt - 2).X, polyElement(vercnt - 2).Y, polyElement(0).X, polyElement(0).Y, polyElement(1).X, polyElement(1).Y)
                    newElement(0).fbu = tmpElement.bu * newElement(0).lo / (newElement(0).lo + newElement(cnt - 1).lo)
                    LenghtL = cls.LenghtL(polyElement(0).X, polyElement(0).Y, polyElement(1).X, polyElement(1).Y)
                    newElement(cnt - 1).bbu = tmpElement.bu * newElement(cnt - 1).lo / (newElement(cnt - 1).lo + newElement(0).lo)
                ElseIf polyInfo.cl = False And polyElement(0).X = polyElement(vercnt - 1).X And _
                            polyInfo.cl = False And polyElement(0).Y = polyElement(vercnt - 1).Y Then
                    tmpElement = clTP.cir_3Point(polyElement(vercnt - 2).X, polyElement(vercnt - 2).Y, polyElement(0).X, polyElement(0).Y, polyElement(1).X, polyElement(1).Y)
                    newElement(0).fbu = tmpElement.bu * newElement(0).lo / (newElement(0).lo + newElement(cnt - 1).lo)
                    LenghtL = cls.LenghtL(polyElement(0).X, polyElement(0).Y, polyElement(1).X, polyElement(1).Y)
                    newElement(cnt - 1).bbu = tmpElement.bu * newElement(cnt - 1).lo / (newElement(cnt - 1).lo + newElement(0).lo)
                Else
                    newElement(0).bbu = newElement(0).bbu * 2
                    newElement(cnt - 1).fbu = newElement(cnt - 1).fbu * 2
                End If
                ' Sized to cnt, one slot more than the cnt elements written below.
                ReDim Preserve transElement(cnt)
                For I = 0 To cnt - 1
                    ' A zero sum of both estimates marks a straight segment: fi 1, midpoint
                    ' halfway, and arc fields zero.
                    If newElement(I).fbu + newElement(I).bbu = 0 Then
                        transElement(I).fl = 0
                        transElement(I).fi = 1
                        transElement(I).la = polyInfo.la
                        transElement(I).va = polyInfo.va
                        transElement(I).co = polyInfo.co

                        transElement(I).sx = newElement(I).sx
                        transElement(I).sy = newElement(I).sy
                        transElement(I).mx = (newElement(I).sx + newElement(I).ex) / 2
                        transElement(I).my = (newElement(I).sy + newElement(I).ey) / 2

                        transElement(I).ex = newElement(I).ex
                        transElement(I).ey = newElement(I).ey

                        transElement(I).cx = 0
                        transElement(I).cy = 0
                        transElement(I).sa = 0
                        transElement(I).ea = 0
                        transElement(I).ra = 0
                        transElement(I).le = 0
                        transElement(I).an = 0

                        transElement(I).bu = 0
                    Else
                        transElement(I).fl = 0
                        transElement(I).fi = 2
                        transElement(I).la = polyInfo.la
                        transElement(I).va = polyInfo.va
                        transElement(I).co = polyInfo.co
                        ' The arc takes the mean of the two estimates as its bulge; getArc
                        ' supplies centre, angles, radius and midpoint.
                        newElement(I).bu = (newElement(I).fbu + newElement(I).bbu) / 2
                        gosei = clDxfConv.getArc(newElement(I).sx, newElement(I).sy, newElement(I).ex, newElement(I).ey, newElement(I).bu)
                        transElement(I).sx = newElement(I).sx
                        transElement(I).sy = newElement(I).sy
                        transElement(I).mx = gosei.mx
                        transElement(I).my = gosei.my

                        transElement(I).ex = newElement(I).ex
                        transElement(I).ey = newElement(I).ey

                        transElement(I).cx = gosei.cx
                        transElement(I).cy = gosei.cy
                        transElement(I).sa = gosei.sa
                        transElement(I).ea = gosei.ea
                        transElement(I).ra = gosei.ra
                        transElement(I).le = gosei.le
                        transElement(I).an = gosei.an
                        transElement(I).bu = newElement(I).bu

                        ' ci grows with the radius and the angle span ea minus sa; Gousei and
                        ' Kukei sum it as the length along a run.
                        transElement(I).ci = gosei.ra * pie * 2 * (gosei.ea - gosei.sa) / 6.283185307178
                    End If
                Next I
            End If
        End Sub
        ''' <summary>
        ''' Walks transElement from index i and groups consecutive arcs whose radius and centre stay
        ''' close to those of the run's first arc, st. A group of at least two goes to Gousei, which
        ''' fits one arc from st to the end of the group; a line, or an arc with no close neighbour,
        ''' is copied unchanged by Mama. Each step moves i to the first element not yet consumed.
        ''' </summary>
        Private Sub getElement()
            Dim register As Double
            Dim gs As Integer
            Dim i, ii, st As Integer
            Dim gosei As Double
            Dim cls As New TwoPoint.clsTwoPoint
            Dim clc As New commonCalc.clsCommonCalc
            While i <= cnt - 1
                If i = cnt - 1 Then
                    Mama(i)
                    Exit Sub
                End If

                st = i
                For ii = st + 1 To cnt - 1
                    If transElement(st).fi = 2 Then
                        Dim LenghtL As Double = clc.LenghtL(transElement(st).cx, transElement(st).cy, transElement(ii).cx, transElement(ii).cy)
                        ' Arc ii joins the run when its radius lies strictly inside st's radius
                        ' times 1 ± ra and its centre is closer to st's centre than st's radius
                        ' times of; for a radius of 10 at st that means radii between 7 and 13 and
                        ' a centre distance under 5.
                        If transElement(ii).ra < transElement(st).ra * (1 + convInfo.ra) And _
                            transElement(ii).ra > transElement(st).ra * (1 - convInfo.ra) And _
                            LenghtL < transElement(st).ra * convInfo.of Then
                            ' The first match also adds st's own radius, so register / gs is the
                            ' mean radius of every arc in the run; after one match gs is 2.
                            If gs = 0 Then
                                register = transElement(st).ra
                                gs = 1
                            End If
                            register = register + transElement(ii).ra
                            gs = gs + 1

                            ' A run that reaches the last element includes it, so Gousei gets ii +
                            ' 1 as the exclusive end, and the walk is over.
                            If ii = cnt - 1 Then
                                If gs = 0 Then
                                    Mama(i)
                                    i = ii
                                    GoTo lbl10
                                End If
                                gosei = register / gs * convInfo.mo
                                If transElement(st).bu > 0 Then
                                    Gousei(st, ii + 1, gosei)
                                    i = ii
                                    gs = 0
                                Else
                                    Gousei(st, ii + 1, gosei)
                                    i = ii
                                    gs = 0
                                End If
                                Exit Sub
                            End If
                        Else
                            ' The run ends at the first arc that fails the test. With no match, st
                            ' is copied alone; otherwise elements st to ii minus 1 are merged.
                            ' Either way ii starts the next run.
                            If gs = 0 Then
                                Mama(i)
                                i = ii
                                GoTo lbl10
                            End If

                            gosei = register / gs * convInfo.mo
                            If transElement(st).bu > 0 Then
                                Gousei(st, ii, gosei)
                                i = ii
                                gs = 0
                            Else
                                Gousei(st, ii, gosei)
                                i = ii
                                gs = 0
                            End If

                            GoTo lbl10
                        End If
                    Else
                        ' A line at st is never merged; it is copied, and the walk resumes at the
                        ' next element.
                        Mama(i)
                        i = ii
                        GoTo lbl10
                    End If

                Next ii
' Jumping here restarts the While with the updated i.
lbl10:
            End While

        End Sub
        ''' <summary>
        ''' For a closed polyline, checks whether the last and first elements of outElement are arcs
        ''' of similar radius with nearby centres. If so, it replaces the first with one arc from
        ''' the start of the last element to the end of the first, and drops the last by lowering
        ''' outCnt. The middle point of the new arc is picked from six candidates, much as Gousei
        ''' does.
        ''' </summary>
        Private Sub Kukei()
            Dim sWork As pointData
            Dim clT As New TwoPoint.clsTwoPoint
            Dim cls As New commonCalc.clsCommonCalc
            Dim clsTp As New threePoint.clsThreePoint
            Dim BAE As Double
            Dim work As Double
            Dim i As Integer
            Dim serchWork As Double
            Dim ArcStr As threePntData
            Dim sr As pointInfo()
            Dim chk As Integer
            Dim serchTmp As Double
            Dim pul As Integer

            Dim tmpRCal As Double
            Dim tmpTCal As Double

            ' Without elements there is nothing to join, and an open polyline has no wrap-around
            ' joint.
            If outCnt <> 0 Then
                BAE = cls.LenghtL(outElement(0).cx, outElement(0).cy, outElement(outCnt - 1).cx, outElement(outCnt - 1).cy)
                If polyInfo.cl = False Then
                    Exit Sub
                End If
                If outCnt = 0 Then
                    Exit Sub
                End If
                ' Same radius tolerance as getElement; the centre distance BAE is compared with
                ' the first element's radius times ra.
                If outElement(outCnt - 1).ra < outElement(0).ra * (1 + convInfo.ra) And _
                    outElement(outCnt - 1).ra > outElement(0).ra * (1 - convInfo.ra) And _
                    BAE < outElement(0).ra * convInfo.ra Then
                    ' Candidates 0 to 2 are start, middle and end of the last element, and 5 to 3
                    ' the end, middle and start of the first. Each has le = |running position
                    ' minus half of work|, where work is the combined ci. For ci 4 and 6, work is
                    ' 10, giving le 5, 3, 1 for the last element and 5, 2, 1 for candidates 5, 4,
                    ' 3.
                    ReDim sr(6)
                    work = outElement(0).ci + outElement(outCnt - 1).ci

                    tmpTCal = outElement(outCnt - 1).ci / 2

                    serchTmp = serchTmp + tmpTCal * 0
                    sr(0).le = Math.Abs(serchTmp - work / 2)
                    sr(0).x = CInt(outElement(outCnt - 1).sx)
                    sr(0).y = CInt(outElement(outCnt - 1).sy)

                    serchTmp = serchTmp + tmpTCal * 1
                    sr(1).le = Math.Abs(serchTmp - work / 2)
                    sr(1).x = CInt(outElement(outCnt - 1).mx)
                    sr(1).y = CInt(outElement(outCnt - 1).my)

                    serchTmp = serchTmp + tmpTCal
                    sr(2).le = Math.Abs(serchTmp - work / 2)
                    sr(2).x = CInt(outElement(outCnt - 1).ex)
                    sr(2).y = CInt(outElement(outCnt - 1).ey)

                    tmpTCal = outElement(0).ci / 2
                    serchTmp = 0

                    serchTmp = serchTmp + tmpTCal * 0
                    sr(5).le = Math.Abs(serchTmp - work / 2)
                    sr(5).x = CInt(outElement(0).ex)
                    sr(5).y = CInt(outElement(0).ey)

                    serchTmp = serchTmp + tmpTCal * 1
                    sr(4).le = Math.Abs(serchTmp - work / 2)
                    sr(4).x = CInt(outElement(0).mx)
                    sr(4).y = CInt(outElement(0).my)

                    serchTmp = serchTmp + tmpTCal * 1
                    sr(3).le = Math.Abs(serchTmp - work / 2)
                    sr(3).x = CInt(outElement(0).sx)
                    sr(3).y = CInt(outElement(0).sy)

                    pul = 6
                    serchWork = sr(1).le
                    chk = 1

                    ' Searches candidates 1 to 4 for the smallest le and keeps the earlier index
                    ' on ties; in the example sr(2) and sr(3) both have 1, so chk is 2, the end of
                    ' the last element.
                    For i = 1 To pul - 2
                        If serchWork > sr(i).le Then
                            serchWork = sr(i).le
                            chk = i
                        Else
                            serchWork = serchWork
                        End If
                    Next

                    tmpRCal = work / 2
                    ' The circle runs through the start of the last element, the chosen candidate
                    ' and the end of the first; all three coordinates were rounded to integers by
                    ' CInt.
                    ArcStr = clsTp.cir_3Point(sr(0).x, sr(0).y, sr(chk).x, sr(chk).y, sr(5).x, sr(5).y)

                    outElement(0).fi = 2
                    outElement(0).la = outElement(0).la
                    outElement(0).va = CStr(0)
                    outElement(0).co = outElement(0).co

                    ' The new arc starts where the last element starts and keeps the first
                    ' element's end, so it spans both.
                    outElement(0).sx = outElement(outCnt - 1).sx
                    outElement(0).sy = outElement(outCnt - 1).sy
                    outElement(0).ex = outElement(0).ex
                    outElement(0).ey = outElement(0).ey

                    outElement(0).cx = ArcStr.cx
                    outElement(0).cy = ArcStr.cy
                    outElement(0).sa = ArcStr.sa
                    outElement(0).ea = ArcStr.ea
                    outElement(0).ra = ArcStr.ra
                    outElement(0).bu = ArcStr.bu
                    outElement(0).ci = ArcStr.ra * 2 * pie * (ArcStr.ea - ArcStr.sa) / 6.283185307178
                    sWork = cls.getmidPoint(ArcStr.cx, ArcStr.cy, ArcStr.ra, ArcStr.sa, ArcStr.ea)
                    outElement(0).mx = sWork.X
                    outElement(0).my = sWork.Y
                    ' The merged arc now sits in slot 0, so the last slot is dropped from what
                    ' addElm writes.
                    outCnt = outCnt - 1
                End If
            End If
        End Sub
        ''' <summary>
        ''' Appends outElement(0) to outElement(outCnt - 1) to the shared dxfElem array at ec. Each
        ''' becomes a line when fi is 1 or the radius reaches li, and otherwise the copied arc with
        ''' ci and midpoint recomputed. Every entry then gets its bounding box from commonCalc
        ''' according to its type.
        ''' </summary>
        Private Sub addElm()
            Dim i As Short
            Dim conv As New DxfConv.clsDxfConv
            Dim cls As New commonCalc.clsCommonCalc
            Dim cen As pointData
            Dim rect As rectPoint

            For i = 0 To outCnt - 1
                ReDim Preserve dxfElem(ec)
                ' With li at 1000, an arc of radius 1000 or more is written as the straight chord
                ' between its ends, with length le and direction an from Khantei.
                If convInfo.li <= outElement(i).ra Or outElement(i).fi = 1 Then
                    dxfElem(ec).fi = 1

                    dxfElem(ec).la = outElement(i).la
                    dxfElem(ec).va = outElement(i).la
                    dxfElem(ec).co = outElement(i).co

                    dxfElem(ec).sx = outElement(i).sx
                    dxfElem(ec).sy = outElement(i).sy
                    dxfElem(ec).ex = outElement(i).ex
                    dxfElem(ec).ey = outElement(i).ey
                    dxfElem(ec).cx = 0
                    dxfElem(ec).cy = 0
                    dxfElem(ec).sa = 0
                    dxfElem(ec).ea = 0
                    dxfElem(ec).ra = 0
                    dxfElem(ec).bu = 0
                    dxfElem(ec).le = cls.LenghtL(dxfElem(ec).sx, dxfElem(ec).sy, dxfElem(ec).ex, dxfElem(ec).ey)
                    dxfElem(ec).an = cls.Khantei(dxfElem(ec).ey - dxfElem(ec).sy, dxfElem(ec).ex - dxfElem(ec).sx)
                Else
                    dxfElem(ec).fi = outElement(i).fi
                    dxfElem(ec).la = outElement(i).la
                    dxfElem(ec).va = outElement(i).la
                    dxfElem(ec).co = outElement(i).co

                    dxfElem(ec).sx = outElement(i).sx
                    dxfElem(ec).sy = outElement(i).sy
                    dxfElem(ec).ex = outElement(i).ex
                    dxfElem(ec).ey = outElement(i).ey
                    dxfElem(ec).cx = outElement(i).cx
                    dxfElem(ec).cy = outElement(i).cy
                    dxfElem(ec).sa = outElement(i).sa
                    dxfElem(ec).ea = outElement(i).ea
                    dxfElem(ec).ra = outElement(i).ra
                    dxfElem(ec).bu = outElement(i).bu
                    dxfElem(ec).ci = outElement(i).ra * 2 * pie * (outElement(i).ea - outElement(i).sa) / 6.283185307178

                    cen = cls.getmidPoint(outElement(i).cx, outElement(i).cy, outElement(i).ra, outElement(i).sa, outElement(i).ea)
                    dxfElem(ec).mx = cen.X
                    dxfElem(ec).my = cen.Y
                    dxfElem(ec).ci = dxfElem(ec).ra * pie * 2 * (dxfElem(ec).ea - dxfElem(ec).sa) / 6.283185307178
                End If
                ' fi minus 1 picks the box: 0 gives a line box from the end points; 1 gives an arc
                ' box plus the full circle's box in rx, ry, rw and rh; 2 gives the circle box for
                ' both.
                Select Case dxfElem(ec).fi - 1
                    Case 0
                        rect = cls.rectangSearchL(dxfElem(ec).sx, dxfElem(ec).sy, dxfElem(ec).ex, dxfElem(ec).ey)
                        dxfElem(ec).bx = rect.bx
                        dxfElem(ec).by = rect.by
                        dxfElem(ec).tx = rect.tx
                        dxfElem(ec).ty = rect.ty
                    Case 1
                        rect = cls.rectangSearchA(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra, dxfElem(ec).sa, dxfElem(ec).ea)
                        dxfElem(ec).bx = rect.bx
                        dxfElem(ec).by = rect.by
                        dxfElem(ec).tx = rect.tx
                        dxfElem(ec).ty = rect.ty
                        rect = cls.rectangSearchC(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra)
                        dxfElem(ec).rx = rect.bx
                        dxfElem(ec).ry = rect.ty
                        dxfElem(ec).rw = dxfElem(ec).ra * 2
                        dxfElem(ec).rh = dxfElem(ec).ra * 2
                    Case 2
                        rect = cls.rectangSearchC(dxfElem(ec).cx, dxfElem(ec).cy, dxfElem(ec).ra)
                        dxfElem(ec).bx = rect.bx
                        dxfElem(ec).by = rect.by
                        dxfElem(ec).tx = rect.tx
                        dxfElem(ec).ty = rect.ty
                        dxfElem(ec).rx = rect.bx
                        dxfElem(ec).ry = rect.ty
                        dxfElem(ec).rw = dxfElem(ec).ra * 2
                        dxfElem(ec).rh = dxfElem(ec).ra * 2
                End Select
                ' ec is shared across polylines, so each call continues after the elements already
                ' stored.
                ec = ec + 1
                If ec Mod 100 = 0 Then
                    ReDim Preserve dxfElem(ec + 100)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Output step of both paths: appends the current outElement to dxfElem.
        ''' </summary>
        Private Sub writePolyline()
            addElm()
        End Sub
        ''' <summary>
        ''' Direct path, used without smoothing or when a bulge is present. Each vertex pair becomes
        ''' a line when the first vertex's bulge is 0, and otherwise an arc from getArc with that
        ''' bulge, its ends recomputed by arcEnds. Elements go to outElement from index cnt with
        ''' layer from polyInfo, va "0" and colour 1, and outCnt is set to the total at the end.
        ''' </summary>
        Private Sub changeElement1()
            Dim tmpElement As threePntData
            Dim conv As New DxfConv.clsDxfConv
            For i As Integer = 0 To vercnt - 2
                ReDim Preserve outElement(cnt)
                If polyElement(i).bu = 0 Then

                    outElement(cnt).fi = 1

                    outElement(cnt).sx = polyElement(i).X
                    outElement(cnt).sy = polyElement(i).Y
                    outElement(cnt).ex = polyElement(i + 1).X
                    outElement(cnt).ey = polyElement(i + 1).Y
                    outElement(cnt).cx = 0
                    outElement(cnt).cy = 0
                    outElement(cnt).sa = 0
                    outElement(cnt).ea = 0
                    outElement(cnt).ra = 0
                Else
                    outElement(cnt).fi = 2
                    ' Arc end points come from its centre, radius and angles, as ReadARC does.
                    tmpElement = conv.getArc(polyElement(i).X, polyElement(i).Y, polyElement(i + 1).X, polyElement(i + 1).Y, polyElement(i).bu)
                    outElement(cnt).cx = tmpElement.cx
                    outElement(cnt).cy = tmpElement.cy
                    outElement(cnt).sa = tmpElement.sa
                    outElement(cnt).ea = tmpElement.ea
                    outElement(cnt).ra = tmpElement.ra
                    arcEnds(cnt)
                End If
                outElement(cnt).la = polyInfo.la
                outElement(cnt).va = CStr(0)
                outElement(cnt).co = 1

                cnt = cnt + 1
                ' More than 3000 elements shows a message and ends the program.
                If cnt > 3000 Then
                    MsgBox("出力要素の数が予定数を越えました。", , "フローエラー(コード003)")
                    End
                End If

            Next
            ' A closed polyline with distinct ends gets one more element for the joint, using the
            ' last vertex's bulge; in its line form, vertex 0 is stored as the start and the last
            ' vertex as the end.
            If polyInfo.cl = True And polyElement(0).X <> polyElement(vercnt - 1).X Or _
                polyInfo.cl = True And polyElement(0).Y <> polyElement(vercnt - 1).Y Then
                ReDim Preserve outElement(cnt)
                If polyElement(vercnt - 1).bu = 0 Then
                    outElement(cnt).fi = 1
                    outElement(cnt).sx = polyElement(0).X
                    outElement(cnt).sy = polyElement(0).Y
                    outElement(cnt).ex = polyElement(vercnt - 1).X
                    outElement(cnt).ey = polyElement(vercnt - 1).Y

                    outElement(cnt).cx = 0
                    outElement(cnt).cy = 0
                    outElement(cnt).sa = 0
                    outElement(cnt).ea = 0
                    outElement(cnt).ra = 0
                Else
                    outElement(cnt).fi = 2
                    tmpElement = conv.getArc(polyElement(vercnt - 1).X, polyElement(vercnt - 1).Y, polyElement(0).X, polyElement(0).Y, polyElement(vercnt - 1).bu)
                    outElement(cnt).cx = tmpElement.cx
                    outElement(cnt).cy = tmpElement.cy
                    outElement(cnt).sa = tmpElement.sa
                    outElement(cnt).ea = tmpElement.ea
                    outElement(cnt).ra = tmpElement.ra
                    arcEnds(cnt)
                End If
                outElement(cnt).la = polyInfo.la
                outElement(cnt).va = CStr(0)
                outElement(cnt).co = 1

                cnt = cnt + 1
            End If
            ' addElm writes outElement(0) to outElement(outCnt - 1).
            outCnt = cnt
        End Sub
        ''' <summary>
        ''' Sets the start and end points of outElement(no) from its centre, radius and start and
        ''' end angles through clsGraphic, so they follow from the stored circle rather than from
        ''' the vertices.
        ''' </summary>
        Private Sub arcEnds(ByVal no As Integer)
            Dim gr As New Graphic.clsGraphic
            outElement(no).sx = gr.zahyouX(outElement(no).sa, outElement(no).ra, outElement(no).cx)
            outElement(no).sy = gr.zahyouY(outElement(no).sa, outElement(no).ra, outElement(no).cy)
            outElement(no).ex = gr.zahyouX(outElement(no).ea, outElement(no).ra, outElement(no).cx)
            outElement(no).ey = gr.zahyouY(outElement(no).ea, outElement(no).ra, outElement(no).cy)
        End Sub
        ''' <summary>
        ''' Copies transElement(no) into the next outElement slot, growing the array by one, marks
        ''' va "1", and recomputes ci and mx, my from centre, radius and angles. A line has radius
        ''' and angles of zero, so its ci becomes 0.
        ''' </summary>
        Private Sub Mama(ByVal no As Integer)
            ReDim Preserve outElement(outCnt)
            Dim cd1 As pointData
            Dim cel As New commonCalc.clsCommonCalc
            outElement(outCnt).fi = transElement(no).fi
            outElement(outCnt).la = transElement(no).la
            outElement(outCnt).va = CStr(1)
            outElement(outCnt).co = transElement(no).co

            outElement(outCnt).sx = transElement(no).sx
            outElement(outCnt).sy = transElement(no).sy
            outElement(outCnt).ex = transElement(no).ex
            outElement(outCnt).ey = transElement(no).ey
            outElement(outCnt).cx = transElement(no).cx
            outElement(outCnt).cy = transElement(no).cy
            outElement(outCnt).sa = transElement(no).sa
            outElement(outCnt).ea = transElement(no).ea
            outElement(outCnt).ra = transElement(no).ra
            outElement(outCnt).bu = transElement(no).bu
            outElement(outCnt).ci = transElement(no).ra * 2 * pie * (transElement(no).ea - transElement(no).sa) / 6.283185307178
            cd1 = cel.getmidPoint(transElement(no).cx, transElement(no).cy, transElement(no).ra, transElement(no).sa, transElement(no).ea)
            outElement(outCnt).mx = cd1.X
            outElement(outCnt).my = cd1.Y
            outCnt = outCnt + 1
        End Sub
        ''' <summary>
        ''' Replaces transElement(f_Point) to transElement(s_Point - 1) with one arc in the next
        ''' outElement slot. It sums ci over the run and lays out three candidates per element at
        ''' running positions 0, ci/2 and ci. The arc is the circle through the run's first start,
        ''' the candidate closest to half the total, and the run's last end.
        ''' </summary>
        Private Sub Gousei(ByVal f_Point As Integer, ByVal s_Point As Integer, ByVal r As Double)
            Dim dataTand() As pointInfo
            Dim i As Integer
            Dim Area As Double
            Dim sft As Integer

            Dim meanData As threePntData
            Dim clsTp As New threePoint.clsThreePoint
            Dim cls As New commonCalc.clsCommonCalc
            Dim cd1 As pointData

            Dim displacement As Double
            Dim index As Integer
            Dim tmpTCal As Double
            Dim serchWork As Double
            Dim serchTmp As Double

            ' s_Point is an exclusive end; a run that reaches the final element is passed cnt.
            ' Each element fills three entries.
            ReDim dataTand(3 * (s_Point - f_Point))
            ' Area is the summed ci of the run; half of it is the target position for the middle
            ' point.
            For i = f_Point To s_Point - 1
                Area = Area + transElement(i).ci
            Next
            sft = 0
            serchTmp = 0
            ' serchTmp keeps running across elements: ci 4 and 6 give positions 0, 2, 4, 4, 7, 10
            ' and le 5, 3, 1, 1, 2, 5 against the half total 5.
            For i = f_Point To s_Point - 1
                tmpTCal = transElement(i).ci / 2
                serchTmp = serchTmp + tmpTCal * 0
                dataTand(sft).le = Math.Abs(serchTmp - Area / 2)
                dataTand(sft).x = CInt(transElement(i).sx)
                dataTand(sft).y = CInt(transElement(i).sy)
                sft = sft + 1
                serchTmp = serchTmp + tmpTCal * 1
                dataTand(sft).le = Math.Abs(serchTmp - Area / 2)
                dataTand(sft).x = CInt(transElement(i).mx)
                dataTand(sft).y = CInt(transElement(i).my)
                sft = sft + 1
                serchTmp = serchTmp + tmpTCal * 1
                dataTand(sft).le = Math.Abs(serchTmp - Area / 2)
                dataTand(sft).x = CInt(transElement(i).ex)
                dataTand(sft).y = CInt(transElement(i).ey)
                sft = sft + 1
            Next
            ' The search covers indices 1 to sft minus 2, so the run's own end points are never
            ' picked; the strict comparison keeps the earlier of equal values, which gives index 2
            ' in the example.
            index = 1
            serchWork = dataTand(1).le
            For i = 2 To sft - 2
                If serchWork > dataTand(i).le Then
                    serchWork = dataTand(i).le
                    index = i
                Else
                    serchWork = serchWork
                End If
            Next
            displacement = Area / 2
            ' Candidate coordinates were rounded to integers by CInt, so the middle point can be
            ' up to half a unit off the element's own point.
            meanData = clsTp.cir_3Point(transElement(f_Point).sx, transElement(f_Point).sy, dataTand(index).x, dataTand(index).y, transElement(s_Point - 1).ex, transElement(s_Point - 1).ey)

            ' The merged arc keeps the layer and colour of the run's first element.
            ReDim Preserve outElement(outCnt)
            outElement(outCnt).fi = 2

            outElement(outCnt).la = transElement(f_Point).la

            outElement(outCnt).va = CStr(0)
            outElement(outCnt).co = transElement(f_Point).co

            outElement(outCnt).sx = transElement(f_Point).sx
            outElement(outCnt).sy = transElement(f_Point).sy
            outElement(outCnt).ex = transElement(s_Point - 1).ex
            outElement(outCnt).ey = transElement(s_Point - 1).ey
            outElement(outCnt).cx = meanData.cx
            outElement(outCnt).cy = meanData.cy
            outElement(outCnt).sa = meanData.sa
            outElement(outCnt).ea = meanData.ea
            outElement(outCnt).ra = meanData.ra
            outElement(outCnt).bu = meanData.bu
            outElement(outCnt).ci = meanData.ra * 2 * pie * (meanData.ea - meanData.sa) / 6.283185307178

            cd1 = cls.getmidPoint(meanData.cx, meanData.cy, meanData.ra, meanData.sa, meanData.ea)
            outElement(outCnt).mx = cd1.X
            outElement(outCnt).my = cd1.Y
            outCnt = outCnt + 1
        End Sub
        ''' <summary>
        ''' Second grouping from outElement into collElement. It sums ci from fst onward, and once
        ''' the sum exceeds limLen it either copies a single element with Mama2 or merges fst to
        ''' cnt2 minus 1 with Gousei2, then continues from cnt2.
        ''' </summary>
        Private Sub collectElement()
            Dim radius As Double
            Dim sumLen As Double
            Dim limLen As Integer
            Dim cnt1 As Integer
            Dim num, cnt2, fst As Integer
            Dim cls As New TwoPoint.clsTwoPoint

            While cnt1 <= outCnt - 1
                If cnt1 = cnt - 1 Then
                    Mama2(cnt1)
                    Exit Sub
                End If

                fst = cnt1
                num = 0
                For cnt2 = fst + 1 To outCnt
                    sumLen = sumLen + outElement(cnt2 - 1).ci
                    num = num + 1
                    If sumLen > limLen Then
                        If num = 1 Then
                            Mama2(cnt1)
                            cnt1 = cnt2
                            sumLen = 0
                            num = 0
                            Exit For
                        End If
                        Gousei2(fst, cnt2, radius)
                        cnt1 = cnt2
                        sumLen = 0
                        num = 0
                        Exit For
                    End If
                Next
            End While
        End Sub
        ''' <summary>
        ''' Writes each collElement as DXF text: lines, and arcs with a radius at or above li, go
        ''' through makeLine as straight chords, while other arcs go through makeARC.
        ''' </summary>
        Private Sub stock1()
            Dim i As Integer
            For i = 0 To collCnt - 1
                If collElement(i).fi = 1 Then
                    makeLine(collElement(i).sx, collElement(i).sy, collElement(i).ex, collElement(i).ey)
                ElseIf convInfo.li <= collElement(i).ra Then
                    makeLine(collElement(i).sx, collElement(i).sy, collElement(i).ex, collElement(i).ey)
                Else
                    makeARC(collElement(i).cx, collElement(i).cy, collElement(i).ra, collElement(i).sa, collElement(i).ea)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Copies outElement(no) into collElement(collCnt) as Mama does for outElement; it does not
        ''' grow collElement, so a slot at collCnt must already exist.
        ''' </summary>
        Private Sub Mama2(ByVal no As Integer)
            Dim cd1 As pointData
            Dim cel As New commonCalc.clsCommonCalc
            collElement(collCnt).fi = outElement(no).fi
            collElement(collCnt).la = outElement(no).la
            collElement(collCnt).va = CStr(1)
            collElement(collCnt).co = outElement(no).co

            collElement(collCnt).sx = outElement(no).sx
            collElement(collCnt).sy = outElement(no).sy
            collElement(collCnt).ex = outElement(no).ex
            collElement(collCnt).ey = outElement(no).ey
            collElement(collCnt).cx = outElement(no).cx
            collElement(collCnt).cy = outElement(no).cy
            collElement(collCnt).sa = outElement(no).sa
            collElement(collCnt).ea = outElement(no).ea
            collElement(collCnt).ra = outElement(no).ra
            collElement(collCnt).bu = outElement(no).bu
            collElement(collCnt).ci = outElement(no).ra * 2 * pie * (outElement(no).ea - outElement(no).sa) / 6.283185307178
            cd1 = cel.getmidPoint(outElement(no).cx, outElement(no).cy, outElement(no).ra, outElement(no).sa, outElement(no).ea)
            collElement(collCnt).mx = cd1.X
            collElement(collCnt).my = cd1.Y
            collCnt = collCnt + 1
        End Sub
        ''' <summary>
        ''' Counterpart of Gousei that reads outElement and writes collElement, with the same
        ''' candidate search and three-point circle and the same need for an existing slot at
        ''' collCnt. The bulge of outElement(added) sets the direction: a positive bulge keeps the
        ''' first start and last end, otherwise the two ends are swapped.
        ''' </summary>
        Private Sub Gousei2(ByVal f_Point As Integer, ByVal s_Point As Integer, ByVal r As Double)
            Dim dataTand(3 * (s_Point - f_Point)) As pointInfo
            Dim i As Integer
            Dim Area As Double
            Dim sft As Integer
            Dim meanData As threePntData
            Dim clsTp As threePoint.clsThreePoint
            Dim cls As commonCalc.clsCommonCalc
            Dim cd1 As pointData

            Dim added As Integer
            Dim displacement As Double
            Dim index As Integer
            Dim tmpTCal As Double
            Dim serchWork As Double
            Dim serchTmp As Double


            For i = f_Point To s_Point - 1
                Area = Area + outElement(i).ci
            Next
            sft = 0
            serchTmp = 0

            For i = f_Point To s_Point - 1

                tmpTCal = outElement(i).ci / 2

                serchTmp = serchTmp + tmpTCal * 0
                dataTand(sft).le = Math.Abs(serchTmp - Area / 2)
                dataTand(sft).x = CInt(outElement(i).sx)
                dataTand(sft).y = CInt(outElement(i).sy)
                sft = sft + 1

                serchTmp = serchTmp + tmpTCal * 1
                dataTand(sft).le = Math.Abs(serchTmp - Area / 2)
                dataTand(sft).x = CInt(outElement(i).mx)
                dataTand(sft).y = CInt(outElement(i).my)
                sft = sft + 1

                serchTmp = serchTmp + tmpTCal * 1
                dataTand(sft).le = Math.Abs(serchTmp - Area / 2)
                dataTand(sft).x = CInt(outElement(i).ex)
                dataTand(sft).y = CInt(outElement(i).ey)
                sft = sft + 1
            Next

            serchWork = dataTand(1).le
            index = 1
            For i = 2 To sft - 2
                If serchWork > dataTand(i).le Then
                    serchWork = dataTand(i).le
                    index = i
                Else
                    serchWork = serchWork
                End If
            Next

            displacement = Area / 2
            clsTp = New threePoint.clsThreePoint
            meanData = clsTp.cir_3Point(outElement(f_Point).sx, outElement(f_Point).sy, dataTand(index).x, dataTand(index).y, outElement(s_Point - 1).ex, outElement(s_Point - 1).ey)
            If outElement(added).bu > 0 Then
                collElement(collCnt).fi = 2
                collElement(collCnt).la = outElement(f_Point).la
                collElement(collCnt).va = CStr(0)
                collElement(collCnt).co = outElement(f_Point).co
                collElement(collCnt).sx = outElement(f_Point).sx
                collElement(collCnt).sy = outElement(f_Point).sy
                collElement(collCnt).ex = outElement(s_Point - 1).ex
                collElement(collCnt).ey = outElement(s_Point - 1).ey
            Else
                collElement(collCnt).fi = 2
                collElement(collCnt).la = outElement(f_Point).la
                collElement(collCnt).va = CStr(0)
                collElement(collCnt).co = outElement(f_Point).co
                collElement(collCnt).sx = outElement(s_Point - 1).ex
                collElement(collCnt).sy = outElement(s_Point - 1).ey
                collElement(collCnt).ex = outElement(f_Point).sx
                collElement(collCnt).ey = outElement(f_Point).sy
            End If

            collElement(collCnt).cx = meanData.cx
            collElement(collCnt).cy = meanData.cy
            collElement(collCnt).sa = meanData.sa
            collElement(collCnt).ea = meanData.ea
            collElement(collCnt).ra = meanData.ra
            collElement(collCnt).bu = meanData.bu
            collElement(collCnt).ci = meanData.ra * 2 * pie * (meanData.ea - meanData.sa) / 6.283185307178

            cls = New commonCalc.clsCommonCalc
            cd1 = cls.getmidPoint(meanData.cx, meanData.cy, meanData.ra, meanData.sa, meanData.ea)
            collElement(collCnt).mx = cd1.X
            collElement(collCnt).my = cd1.Y
            collCnt = collCnt + 1
        End Sub
        '-- exchange routine
        Private Sub makeLine(ByVal firstX As Double, ByVal firstY As Double, ByVal secondX As Double, ByVal secondY As Double)
            ' Fills column hndCnt with a LINE entity. Layer BASELAYER, linetype CONTINUOUS and
            ' colour 1 are fixed, the start goes in groups 10 and 20 and the end in 11 and 21, and
            ' values are formatted by makeUniform. Row 15 holds the group code 0 that precedes the
            ' next entity name, and rows 16 and 17 stay empty.
            lastElement(0, hndCnt) = "LINE"
            lastElement(1, hndCnt) = "  8"
            lastElement(2, hndCnt) = "BASELAYER"
            lastElement(3, hndCnt) = "  6"
            lastElement(4, hndCnt) = "CONTINUOUS"
            lastElement(5, hndCnt) = " 62"
            lastElement(6, hndCnt) = "1"
            lastElement(7, hndCnt) = " 10"
            lastElement(8, hndCnt) = makeUniform(firstX)
            lastElement(9, hndCnt) = " 20"
            lastElement(10, hndCnt) = makeUniform(firstY)
            lastElement(11, hndCnt) = " 11"
            lastElement(12, hndCnt) = makeUniform(secondX)
            lastElement(13, hndCnt) = " 21"
            lastElement(14, hndCnt) = makeUniform(secondY)
            lastElement(15, hndCnt) = "  0"
            lastElement(16, hndCnt) = ""
            lastElement(17, hndCnt) = ""
            hndCnt = hndCnt + 1
            ' Past outputLim entities the program shows a message and ends.
            If hndCnt > outputLim Then
                MsgBox("出力要素の数が予定数を越えました。", , "フローエラー(コード002)")
                End
            End If
        End Sub
        Private Sub makeARC(ByVal centerX As Double, ByVal centerY As Double, ByVal redius As Double, ByVal firstAngle As Double, ByVal secondAngle As Double)
            ' And binds before Or, so 0 and 360 in either order count as a full circle and are
            ' written as CIRCLE with centre and radius only. Any other pair becomes an ARC with
            ' its start angle in group 50 and end angle in 51; both forms put the group code 0 in
            ' row 17.
            If firstAngle = 0 And secondAngle = 360 Or _
            firstAngle = 360 And secondAngle = 0 Then
                lastElement(0, hndCnt) = "CIRCLE"
                lastElement(1, hndCnt) = "  8"
                lastElement(2, hndCnt) = "BASELAYER"
                lastElement(3, hndCnt) = "  6"
                lastElement(4, hndCnt) = "CONTINUOUS"
                lastElement(5, hndCnt) = " 62"
                lastElement(6, hndCnt) = "1"
                lastElement(7, hndCnt) = " 10"
                lastElement(8, hndCnt) = makeUniform(centerX)
                lastElement(9, hndCnt) = " 20"
                lastElement(10, hndCnt) = makeUniform(centerY)
                lastElement(11, hndCnt) = " 40"
                lastElement(12, hndCnt) = makeUniform(redius)
                lastElement(13, hndCnt) = ""
                lastElement(14, hndCnt) = ""
                lastElement(15, hndCnt) = ""
                lastElement(16, hndCnt) = ""
                lastElement(17, hndCnt) = "  0"
            Else
                lastElement(0, hndCnt) = "ARC"
                lastElement(1, hndCnt) = "  8"
                lastElement(2, hndCnt) = "BASELAYER"
                lastElement(3, hndCnt) = "  6"
                lastElement(4, hndCnt) = "CONTINUOUS"
                lastElement(5, hndCnt) = " 62"
                lastElement(6, hndCnt) = "1"
                lastElement(7, hndCnt) = " 10"
                lastElement(8, hndCnt) = makeUniform(centerX)
                lastElement(9, hndCnt) = " 20"
                lastElement(10, hndCnt) = makeUniform(centerY)
                lastElement(11, hndCnt) = " 40"
                lastElement(12, hndCnt) = makeUniform(redius)
                lastElement(13, hndCnt) = " 50"
                lastElement(14, hndCnt) = makeUniform(firstAngle)
                lastElement(15, hndCnt) = " 51"
                lastElement(16, hndCnt) = makeUniform(secondAngle)
                lastElement(17, hndCnt) = "  0"
            End If
            hndCnt = hndCnt + 1
            If hndCnt > outputLim Then
                MsgBox("出力要素の数が予定数を越えました。", , "フローエラー(コード001)")
                End
            End If
        End Sub
        ''' <summary>
        ''' Formats a Double as plain fixed-point text with eight decimals. It rounds to eight
        ''' places, expands any exponent notation from Str into digits, then pads the fraction with
        ''' zeros. For example, 12.5 becomes "12.50000000", and 0.00001, which Str gives as 1E-05,
        ''' becomes "0.00001000".
        ''' </summary>
        Private Function makeUniform(ByVal indStr As Double) As String
            Dim I As Integer
            Dim data() As String
            Dim tmp(2) As Integer
            Dim soja As String
            Dim minus As String
            ' Adding 0.5 before Int rounds halves upward at the eighth decimal; Trim drops the
            ' leading space that Str puts before a non-negative number.
            soja = Trim(Str(Int(indStr * 100000000 + 0.5) / 100000000))
            Dim plus As Boolean
            Dim s_Point As Integer
            Dim Lenght As Integer

            ' Exponent form is split into the mantissa data(0) and the exponent data(1).
            If InStr(soja, "E") > 0 Then
                data = Split(soja, "E")
                tmp(0) = Len(data(0))
                tmp(1) = Len(data(1))
                ' Drops a zero in front of a single exponent digit: "05" becomes "5" and "-05"
                ' becomes "-5".
                If tmp(1) = 2 And Left(data(1), 1) = "0" Then
                    data(1) = Right(data(1), 1)
                ElseIf tmp(1) = 3 And Mid(data(1), 2, 1) = "0" Then
                    data(1) = Left(data(1), 1) & Right(data(1), 1)
                End If
                ' The sign is removed here and put back when the result is built.
                If Val(data(0)) < 0 Then
                    data(0) = Mid(data(0), 2)
                    plus = False
                Else
                    plus = True
                End If
                ' s_Point keeps the position of the point in the mantissa after the point is
                ' removed, so 1.5 becomes 15 with s_Point 2.
                s_Point = InStr(data(0), ".")
                If s_Point = 0 Then
                    data(0) = data(0)
                Else
                    data(0) = Left(data(0), s_Point - 1) & Mid(data(0), s_Point + 1)
                End If
                ' Negative exponent: writes "0." and enough zeros before the digits. For 1E-5 the
                ' loop runs from 0 to 3, giving "0.0000" & "1" = "0.00001"; for 1.5E-5 it runs 0
                ' to |2 - 5| = 3, giving "0.000015".
                If Val(data(1)) < 0 Then
                    If s_Point = 0 Then
                        minus = "0."
                        For i = 0 To (Math.Abs(s_Point + Val(data(1))) - 2)
                            minus = minus & "0"
                        Next
                        If plus = False Then
                            soja = "-" & minus & data(0)
                        Else
                            soja = minus & data(0)
                        End If
                    Else
                        minus = "0."
                        For i = 0 To Math.Abs(s_Point + Val(data(1)))
                            minus = minus & "0"
                        Next
                        If plus = False Then
                            soja = "-" & minus & data(0)
                        Else
                            soja = minus & data(0)
                        End If
                    End If
                ElseIf Val(data(1)) > 0 Then
                    ' Positive exponent: appends zeros to the digits. For 1E+15 the mantissa has
                    ' one digit, the loop runs from 0 to 14, and fifteen zeros follow the 1.
                    If s_Point = 0 Then
                        If tmp(0) - 1 = CDbl(data(1)) Then
                            soja = data(0)
                        ElseIf tmp(0) - 1 < CDbl(data(1)) Then
                            minus = ""
                            For i = 0 To Val(data(1)) - tmp(0)
                                minus = minus & "0"
                            Next
                            soja = data(0) & minus
                        ElseIf tmp(0) - 1 > CDbl(data(1)) Then
                            minus = ""
                            For i = 0 To Val(data(1)) - tmp(0)
                                minus = minus & "0"
                            Next
                            soja = data(0) & minus
                        End If
                    Else
                        minus = ""
                        For i = 0 To Val(data(1)) - tmp(0) + 1
                            minus = minus & "0"
                        Next
                        soja = data(0) & minus
                    End If
                End If
            End If

            ' Padding: with no point, ".00000000" is added, and a leading point gets a 0 in front
            ' and is returned as it is. Otherwise the fraction is filled up to eight digits; in
            ' "12.5" Lenght is 1, so seven zeros are added.
            s_Point = InStr(soja, ".")
            Lenght = Len(soja) - s_Point
            Select Case s_Point
                Case 0
                    Return soja & ".00000000"
                Case 1
                    Return "0" & soja
                Case Else
                    Select Case Lenght - 1
                        Case 0
                            Return soja & "0000000"
                        Case 1
                            Return soja & "000000"
                        Case 2
                            Return soja & "00000"
                        Case 3
                            Return soja & "0000"
                        Case 4
                            Return soja & "000"
                        Case 5
                            Return soja & "00"
                        Case 6
                            Return soja & "0"
                        Case Else
                            Return soja
                    End Select
            End Select
        End Function
    End Class
End Module
