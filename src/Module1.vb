''' <summary>
''' Defines the records the drawing code shares and the module-wide state they live in. drawData is
''' one drawing element whose fields are set by name through setdrawData, which converts each value
''' to the field's type and holds the layer and line-type codes at a fixed 20 characters. The
''' smaller structures carry results and working values, among them the circle results returned by
''' clsTwoPoint and clsThreePoint. Main stores the command-line text in bootInfo before it creates
''' Form1, so the form's constructor and events already see it.
''' </summary>
Friend Module Module1
    'データ固定長構造体宣言
    Public Structure drawData
        Dim ID As Int16                                'ID
        Dim gr As Int16                                'グループコード
        Dim fl As Int16                                  '間引きフラグ(間引き時:-1 有効データ:0)
        Dim sc As Int16                                  'ソートカウンタ
        Dim se As Boolean                            '選択フラグ
        Dim fi As Int16                                 'データの形状
        Dim la As String                                'レイヤコード
        Dim va As String                               '線種コード
        Dim co As Int16                              '線色
        Dim sx As Double                              '開始Ｘ座標
        Dim sy As Double                              '開始Ｙ座標
        Dim mx As Double                              '中心Ｘ座標
        Dim my As Double                             '中心Ｙ座標
        Dim ex As Double                              '終了Ｘ座標
        Dim ey As Double                              '終了Ｙ座標
        Dim bx As Double                             'BOXの左下Ｘ座標
        Dim by As Double                             'BOXの左下Ｙ座標
        Dim tx As Double                              'BOXの右上Ｘ座標
        Dim ty As Double                             'BOXの右上Ｙ座標
        Dim rx As Double                             '四角形BOXの左上Ｘ座標
        Dim ry As Double                             '四角形BOXの左上Ｙ座標
        Dim rw As Double                             '四角形BOXの幅
        Dim rh As Double                             '四角形BOXの高さ
        Dim cx As Double                              '中心点Ｘ座標
        Dim cy As Double                             '中心点Ｙ座標
        Dim sa As Double                             '円弧開始角度
        Dim ea As Double                             '円弧終了角度
        Dim ra As Double                             '円弧半径
        Dim le As Double                             '長さ
        Dim an As Double                            '角度
        Dim bu As Double                             'バルジ
        Dim ci As Double                             '円の大きさ
        ''' <summary>
        ''' Finds the field by the exact text in strucNane and assigns limData to it, converting the
        ''' Object to that field's type. For example, "12" passed under "co" becomes the Int16 12,
        ''' while text that cannot convert raises an exception instead of returning a status. Being
        ''' a structure method, it changes the instance it is called on, so call it on the array
        ''' element itself and not on a copy.
        ''' </summary>
        Public Function setdrawData(ByVal strucNane As String, ByVal limData As Object) As VariantType
            Dim retVal As VariantType = -1
            Select Case strucNane
                Case "ID" : ID = limData
                Case "gr" : gr = limData
                Case "fl" : fl = limData
                Case "fi" : fi = limData
                Case "la"
                    ' The layer code must fit 20 characters. Longer text shows a message box and
                    ' returns vbEmpty with the field untouched. Shorter text is padded with
                    ' trailing spaces, so "A1" is stored as "A1" plus 18 spaces.
                    If Len(limData) > 20 Then
                        MsgBox("レイヤ指定の文字数が規定を超えています", vbOKOnly, "固定長エラー")
                        Return vbEmpty
                    End If
                    la = LSet(limData, 20)
                Case "va"
                    ' Same 20-character rule as the layer code, applied to the line-type code.
                    If Len(limData) > 20 Then
                        MsgBox("線種指定の文字数が規定を超えています", vbOKOnly, "固定長エラー")
                        Return vbEmpty
                    End If
                    va = LSet(limData, 20)
                Case "co" : co = limData
                Case "sx" : sx = limData
                Case "sy" : sy = limData
                Case "mx" : mx = limData
                Case "my" : my = limData
                Case "ex" : ex = limData
                Case "ey" : ey = limData
                Case "bx" : bx = limData
                Case "by" : by = limData
                Case "tx" : tx = limData
                Case "ty" : ty = limData
                Case "rx" : rx = limData
                Case "ry" : ry = limData
                Case "rw" : rw = limData
                Case "rh" : rh = limData
                Case "cx" : cx = limData
                Case "cy" : cy = limData
                Case "sa" : sa = limData
                Case "ea" : ea = limData
                Case "ra" : ra = limData

                Case "sc" : sc = limData
                Case "se" : se = limData
                Case "le" : le = limData
                Case "an" : an = limData
                Case "bu" : bu = limData
                Case "ci" : ci = limData
            End Select
            ' Reached by every name that passes the length checks, including a name matching no
            ' field, which changes nothing. Callers can therefore only tell a rejected string
            ' (vbEmpty) apart from everything else.
            Return retVal
        End Function
    End Structure
    Public Structure limAeraElm
        Dim ix As Double
        Dim iy As Double
        Dim ax As Double
        Dim ay As Double
        Dim rw As Double
        Dim rh As Double
    End Structure
    Public Structure pictureInfo
        Dim hi As Single
        Dim wi As Single
        Dim my As Single
        Dim mx As Single
        Dim re As Double
    End Structure
    Public Structure zipContents
        Dim baseElm As Int16
        Dim fstLine As Int16
        Dim sedLine As Int16
    End Structure
    Public Structure letterInfo
        Dim sx As Single
        Dim sy As Single
        Dim le As String
        Dim vh As Boolean
    End Structure

    Public Structure pointData
        Dim X As Double
        Dim Y As Double
    End Structure

    ''' <summary>
    ''' Filled by cir_2Point. nx and ny get the chosen centre, and sa and ea get angles in degrees,
    ''' with sa shifted below zero where needed so that it does not exceed ea.
    ''' </summary>
    Public Structure twoPntData
        Dim nx As Double
        Dim ny As Double
        Dim sa As Double
        Dim ea As Double
    End Structure
    ''' <summary>
    ''' Filled by cir_3Point. er stays True only when a centre was found, and the angles are in
    ''' radians. ve is 0 for counterclockwise, 1 for clockwise and -1 when the middle point lies on
    ''' the chord. va is ea minus sa, and bu is the signed bulge.
    ''' </summary>
    Public Structure threePntData
        Dim er As Boolean
        Dim cx As Double
        Dim cy As Double
        Dim sa As Double
        Dim ea As Double
        Dim va As Double
        Dim ra As Double
        Dim mx As Double
        Dim my As Double
        Dim ci As Double
        Dim le As Double
        Dim an As Double
        Dim ve As Int16
        Dim bu As Double
    End Structure
    Public Structure rectPoint
        Dim bx As Double
        Dim by As Double
        Dim tx As Double
        Dim ty As Double
    End Structure
    Public Structure indicElm
        Dim p As Pen
        Dim sx As Single
        Dim sy As Single
        Dim ex As Single
        Dim ey As Single
        Dim cx As Single
        Dim cy As Single
        Dim rx As Single
        Dim ry As Single
        Dim rw As Single
        Dim rh As Single
        Dim ra As Single
        Dim sa As Single
        Dim sw As Single
    End Structure
    Public picData As Module1.pictureInfo
    Public bootInfo As String
    '文字データ
    Public letterCont() As Module1.letterInfo
    '文字データ
    Public grLetterCont() As Module1.letterInfo
    '文字データ
    Public regrLetterCont() As Module1.letterInfo
    Public le As Int32
    Public limAera As Module1.limAeraElm
    ''' <summary>
    ''' Declared without bounds, so these arrays are Nothing until sized with ReDim, and indexing
    ''' them before that throws.
    ''' </summary>
    Public dxfElem() As Module1.drawData
    Public ec As Int32
    Public grCounter As Int16
    Public proccesFlg As Int16
    Public proccesDoFlg As Boolean
    Public regName As String = "HPGL_Outer"
    Public ratio As Single = 1
    Public Const regNo = "REGISTRATION_NO"
    Public verteCnt As Int16
    Public zipMode As Int16
    Public zipElm As Module1.zipContents
    Public grElm() As Module1.drawData
    Public regrElm() As Module1.indicElm
    '引き伸ばし上限
    Public limitCnt As Int16 = 20
    Public cursorHani As Int16 = 5
    Public cursorShihtX As Int16 = -2
    Public cursorShihtY As Int16 = 0

    '起動時の引数(JW_CADの外部変形から起動された時)を受け取ってメイン画面を開く
    Public Sub Main()
        ' Command returns the argument text that follows the program name. Application.Run then
        ' shows Form1 and keeps the message loop going until that form closes.
        bootInfo = Command()
        Application.Run(New Form1)
    End Sub
End Module
