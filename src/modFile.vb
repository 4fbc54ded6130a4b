' Collects file and folder helpers: special-folder and application paths; folder creation,
' existence checks, deletion, copying, moving and renaming; extension handling and path splitting;
' timestamps; and a character-by-character name comparison. Each clsFiler method works only from
' its arguments. The one internal call is compareString ranking characters through nameNumber, and
' numberReplace applies the same width and case folding to whole strings. Folder copying uses the
' imported Scripting FileSystemObject, while the rest uses System.IO and Visual Basic runtime
' functions. Several methods report through message boxes, so they expect an interactive session.
Imports Scripting

Module modFile
#Region "Class Declarations"
    Public Class clsFiler
        ''----------------------------------------------------------------------------
        ''機能     : 指定OSフォルダパスを返す
        ''Param   : indexNum = Short (1-10)
        ''Return   : String strOSParts = OS flder path
        ''Date     : 2003/02/13
        ''Usage    : $$= paticulerFolder(short) 
        ''Caution  :
        ''Modify   :
        ''Revision : 0.1
        ''----------------------------------------------------------------------------
        Function paticulerFolder(ByVal indexNum As Short) As String
            ' Index 1 reads the windir environment variable, and indices 2 to 10 use
            ' Environment.GetFolderPath. Any other index leaves strOSParts unassigned, so Nothing
            ' is returned.
            Dim strOSParts As String
            Select Case indexNum
                Case 1
                    strOSParts = Environ("windir")
                Case 2
                    strOSParts = Environment.GetFolderPath _
                        (Environment.SpecialFolder.System)
                Case 3
                    strOSParts = Environment.GetFolderPath _
                         (Environment.SpecialFolder.DesktopDirectory)
                Case 4
                    strOSParts = Environment.GetFolderPath _
                         (Environment.SpecialFolder.Desktop)
                Case 5
                    strOSParts = Environment.GetFolderPath _
                    (Environment.SpecialFolder.Personal)
                Case 6
                    strOSParts = Environment.GetFolderPath _
                    (Environment.SpecialFolder.MyPictures)
                Case 7
                    strOSParts = Environment.GetFolderPath _
                    (Environment.SpecialFolder.Startup)
                Case 8
                    strOSParts = Environment.GetFolderPath _
                    (Environment.SpecialFolder.InternetCache)
                Case 9
                    strOSParts = Environment.GetFolderPath _
                                    (Environment.SpecialFolder.Templates)
                Case 10
                    strOSParts = Environment.GetFolderPath _
                                    (Environment.SpecialFolder.Recent)
            End Select
            Return strOSParts
        End Function 'paticulerFolder
        ''----------------------------------------------------------------------------
        ''機能     : アプリケーションパスを返す
        ''Param   : -
        ''Return   : String strPath = AppPath
        ''Date     : 2003/02/13
        ''Usage    : $$= GetAppPath()
        ''Caution  :
        ''Modify   :
        ''Revision : 0.1
        ''----------------------------------------------------------------------------
        Function GetAppPath() As String
            Dim strPath As String
            ' Gives the folder of the assembly that holds this code. The trailing backslash lets
            ' callers append a file name directly.
            strPath = System.IO.Path.GetDirectoryName _
                  (Reflection.Assembly.GetExecutingAssembly.Location)
            Return strPath & "\"
        End Function 'GetAppPath
        ''----------------------------------------------------------------------------
        ''機能     : フォルダ作成
        ''Param   : folderNama = String(ex.c:\fold1)
        ''Return   : Boolean strMakeFolderFlg True=成功/False=失敗
        ''Date     : 2003/02/13
        ''Usage    : boolean=makeFolder("folder(full path)")
        ''Caution  :
        ''Modify   :
        ''Revision : 0.1
        ''----------------------------------------------------------------------------
        Function makeFolder(ByVal folderNama As String) As Boolean

            Dim strMakeFolderFlg As Boolean
            ' CreateDirectory also builds missing parent folders and succeeds when the folder
            ' already exists, so True means the folder is present afterwards. Any exception is
            ' shown to the user, after a blank line, and becomes False.
            strMakeFolderFlg = True
            Try
                IO.Directory.CreateDirectory(folderNama)
            Catch ex As Exception
                strMakeFolderFlg = False
                MsgBox(vbCrLf + ex.Message)
            End Try
            Return strMakeFolderFlg

        End Function 'makeFolder
        ''----------------------------------------------------------------------------
        ''機能     : フォルダ存在確認
        ''Param   : folderNama = String(ex.c:\fold1)
        ''Return   : Boolean strFolderExistFlg True=存在/False=存在しない
        ''Date     : 2003/02/13
        ''Usage    : $$=folderExist(folder(fullpath))
        ''Caution  : 
        ''Modify   :
        ''Revision : 0.1
        ''----------------------------------------------------------------------------
        Function folderExist(ByVal folderName As String) As Boolean
            ' Directory.Exists returns False instead of throwing for an invalid path, and also
            ' returns False when the path names a file.
            If IO.Directory.Exists(folderName) Then
                Return True
            Else
                Return False
            End If
        End Function 'folderExist
        ''----------------------------------------------------------------------------
        ''機能     : フォルダ削除(空でない場合は中身ごと削除)
        ''Param   : folderNmae = String(ex.c:\fold1)
        ''Return   : -
        ''Usage    : delFolder(folder(fullpath))
        ''----------------------------------------------------------------------------
        Sub delFolder(ByVal folderNmae As String)
            Try
                ' The non-recursive delete throws for a folder that still has contents. The catch
                ' shows that error and then deletes recursively, so the user sees an error box
                ' even when the folder is removed. An exception from the second delete, such as
                ' for a missing folder, leaves the catch and reaches the caller.
                IO.Directory.Delete(folderNmae)
                MessageBox.Show("空フォルダを削除しました")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                IO.Directory.Delete(folderNmae, True)
                MessageBox.Show("フォルダ及びフォルダ内を全て削除しました")
            End Try
        End Sub 'delFolder
        ''----------------------------------------------------------------------------
        ''機能     : フォルダコピー
        ''Param   : fromfolderNmae = String コピー元
        ''Param   : tofolderNmae = String コピー先
        ''Return   : -
        ''Usage    : copyFolder(folder(fullpath),folder(fullpath))
        ''----------------------------------------------------------------------------
        Sub copyFolder(ByVal fromfolderNmae As String, ByVal tofolderNmae As String)
            Dim fso As New FileSystemObject
            ' The destination is created first. Because the destination ends in a backslash,
            ' CopyFolder places the source folder inside it as a subfolder and overwrites existing
            ' files: C:\a copied to D:\b ends up as D:\b\a.
            IO.Directory.CreateDirectory(tofolderNmae & "\")
            fso.CopyFolder(fromfolderNmae, tofolderNmae & "\", True)
        End Sub 'copyFolder
        ''----------------------------------------------------------------------------
        ''機能     : フォルダ移動
        ''Param   : sourceFolder = String 移動元
        ''Param   : destinationFolder = String 移動先
        ''Return   : -
        ''Usage    : moveFolder(folder(fullpath),folder(fullpath))
        ''----------------------------------------------------------------------------
        Sub moveFolder(ByVal sourceFolder As String, ByVal destinationFolder As String)
            ' Directory.Move throws when the destination already exists or is on another volume,
            ' and it leaves nothing behind at the source.
            IO.Directory.Move(sourceFolder, destinationFolder)
        End Sub 'moveFolder
        ''----------------------------------------------------------------------------
        ''機能     : フォルダ名変更
        ''Param   : oldName = String 旧フォルダ名
        ''Param   : newName = String 新フォルダ名
        ''Return   : -
        ''Usage    : renameFolder(folder(fullpath),folder(fullpath))
        ''----------------------------------------------------------------------------
        Sub renameFolder(ByVal oldName As String, ByVal newName As String)
            ' A bare new name is resolved against the current directory, not the folder's parent,
            ' so pass a full path to keep the folder in place.
            IO.Directory.Move(oldName, newName)
        End Sub 'renameFolder
        ''----------------------------------------------------------------------------
        ''機能     : 拡張子を返す
        ''Param   : fileName = String
        ''Return   : String 拡張子(無い場合は"")
        ''Usage    : $$=extentioncrip(filename)
        ''----------------------------------------------------------------------------
        Function extentioncrip(ByVal fileName As String) As String
            Dim nameParts() As String
            Dim dotPos As Integer
            ' Returns the text after the last dot anywhere in the string: "plan.v2.dxf" gives
            ' "dxf" and "plan" gives "". A dot that appears only in a folder name, as in
            ' "C:\a.b\plan", gives "b\plan".
            nameParts = Split(fileName, ".")
            dotPos = InStr(fileName, ".")
            If dotPos = 0 Then
                Return ""
            Else
                Return nameParts(UBound(nameParts))
            End If
        End Function 'extentioncrip
        ''----------------------------------------------------------------------------
        ''機能     : 拡張子を置き換える
        ''Param   : fileName = String
        ''Param   : extName = String 新しい拡張子
        ''Return   : String 置換後ファイル名
        ''Usage    : $$=extentionRep(filename,extension)
        ''----------------------------------------------------------------------------
        Function extentionRep(ByVal fileName As String, ByVal extName As String) As String
            Dim retStr As String
            Dim i As Short
            Dim nameParts() As String
            ' Keeps everything before the last dot and appends the new extension. ("plan.v2.dxf",
            ' "txt") gives "plan.v2.txt", ("plan", "txt") gives "plan.txt", and an empty extName
            ' strips the extension, so ("plan.dxf", "") gives "plan".
            nameParts = Split(fileName, ".")
            If UBound(nameParts) = 0 Then
                retStr = nameParts(0)
                Select Case extName
                    Case ""
                        retStr = retStr
                    Case Else
                        retStr = retStr & "." & extName
                End Select
            ElseIf UBound(nameParts) > 0 Then
                retStr = nameParts(0)
                For i = 1 To UBound(nameParts) - 1
                    retStr = retStr & "." & nameParts(i)
                Next
                Select Case extName
                    Case ""
                        retStr = retStr
                    Case Else
                        retStr = retStr & "." & extName
                End Select
            End If
            Return retStr
        End Function 'extentionRep
        ''----------------------------------------------------------------------------
        ''機能     : パスからファイル名又はフォルダ名を切り出す
        ''Param   : fileStr = String(fullpath)
        ''Param   : cutFlg = Boolean True=名前のみ/False=フォルダパス
        ''Return   : String
        ''Usage    : $$=fileCut(fullpath,boolean)
        ''----------------------------------------------------------------------------
        Function fileCut(ByVal fileStr As String, ByVal cutFlg As Boolean) As String
            Dim retStr As String
            Dim i As Integer
            Dim strArr() As String
            ' GetAttr throws unless fileStr exists. With cutFlg True the last segment is returned,
            ' and a folder gets a trailing backslash: "C:\data\plan.dxf" gives "plan.dxf" and the
            ' folder "C:\data" gives "data\". A path without backslashes, such as "C:plan.dxf", is
            ' split at the colon instead.
            If cutFlg Then
                ' Only the Directory bit is tested, so a folder with other attributes set (read-only,
                ' archive, hidden) is still a folder.
                If (GetAttr(fileStr) And FileAttribute.Directory) = FileAttribute.Directory Then
                    If InStr(fileStr, "\") = 0 Then
                        strArr = Split(fileStr, ":")
                        retStr = strArr(UBound(strArr)) & "\"
                    Else
                        strArr = Split(fileStr, "\")
                        retStr = strArr(UBound(strArr)) & "\"
                    End If
                Else
                    If InStr(fileStr, "\") = 0 Then
                        strArr = Split(fileStr, ":")
                        retStr = strArr(UBound(strArr))
                    Else
                        strArr = Split(fileStr, "\")
                        retStr = strArr(UBound(strArr))
                    End If
                End If
            Else
                ' With cutFlg False a folder path gets a backslash appended, and a file path loses
                ' its last segment: "C:\data\plan.dxf" gives "C:\data\".
                If (GetAttr(fileStr) And FileAttribute.Directory) = FileAttribute.Directory Then
                    retStr = fileStr & "\"
                ElseIf InStr(fileStr, "\") = 0 Then
                    strArr = Split(fileStr, ":")
                    retStr = strArr(0)
                    If UBound(strArr) > 0 Then
                        For i = 1 To UBound(strArr) - 1
                            retStr = retStr & ":" & strArr(i)
                        Next
                    End If
                    retStr = fileStr & "\"
                Else
                    strArr = Split(fileStr, "\")
                    retStr = strArr(0)
                    If UBound(strArr) > 0 Then
                        For i = 1 To UBound(strArr) - 1
                            retStr = retStr & "\" & strArr(i)
                        Next
                    End If
                    retStr = retStr & "\"
                End If
            End If
            Return retStr
        End Function 'fileCut
        ''----------------------------------------------------------------------------
        ''機能     : ファイルのタイムスタンプを返す
        ''Param   : fileName = String(fullpath)
        ''Param   : dealFlg = Short 0=作成日時/1=更新日時/2=アクセス日時
        ''Return   : Date
        ''Usage    : $$=gettimeStamp(fullpath,short)
        ''----------------------------------------------------------------------------
        Function gettimeStamp(ByVal fileName As String, ByVal dealFlg As Short) As Date
            Dim retDate As Date
            ' A dealFlg other than 0, 1 or 2 returns the default Date value. For a missing file
            ' these System.IO calls return a fixed placeholder time instead of throwing.
            Select Case dealFlg
                Case 0
                    retDate = IO.File.GetCreationTime(fileName)
                Case 1
                    retDate = IO.File.GetLastWriteTime(fileName)
                Case 2
                    retDate = IO.File.GetLastAccessTime(fileName)
            End Select
            Return retDate
        End Function 'gettimeStamp
        ''----------------------------------------------------------------------------
        ''機能     : 文字列比較
        ''Param   : firstStr = String
        ''Param   : secStr = String
        ''Return   : Boolean True=firstStrの文字がsecStrより大きい箇所がある
        ''Usage    : $$=compareString(string,string)
        ''----------------------------------------------------------------------------
        Function compareString(ByVal firstStr As String, ByVal secStr As String) As Boolean
            Dim retFlg As Boolean = False
            Dim minLen As Short
            Dim i As Short
            ' Only the shared prefix is compared, so a length difference alone never yields True:
            ' ("AB", "ABC") is False. CShort limits both strings to 32767 characters.
            If Len(firstStr) < Len(secStr) Then
                minLen = CShort(Len(firstStr))
            Else
                minLen = CShort(Len(secStr))
            End If
            ' The loop stops at the first position where the first string ranks higher, but not
            ' where it ranks lower. So ("AZ", "BA") is True because Z outranks A at position 2,
            ' even though A is below B at position 1.
            For i = 1 To minLen
                If nameNumber(Mid(firstStr, i, 1)) > nameNumber(Mid(secStr, i, 1)) Then
                    retFlg = True
                    Exit For
                End If
            Next
            Return retFlg
        End Function 'compareString
        ''----------------------------------------------------------------------------
        ''機能     : 文字の比較用番号を返す
        ''Param   : letterName = String(1文字)
        ''Return   : Integer
        ''Usage    : $$=nameNumber(string)
        ''----------------------------------------------------------------------------
        Private Function nameNumber(ByVal letterName As String) As Integer
            Dim ascNum As Integer
            ' Folding to half-width and upper case makes the full-width, lower-case and plain
            ' forms of a letter rank the same.
            letterName = StrConv(letterName, VbStrConv.Narrow)
            letterName = letterName.ToUpper()
            ascNum = Asc(letterName)
            ' Asc gives negative codes for some double-byte characters. Adding 100000 moves them
            ' into 67232..99999, above every non-negative code, so -30000 becomes 70000 and such
            ' characters rank after ASCII letters and digits.
            If ascNum < 0 Then ascNum = 100000 + ascNum
            Return ascNum
        End Function 'nameNumber
        ''----------------------------------------------------------------------------
        ''機能     : 文字列中の数字のみを取り出して数値を返す
        ''Param   : nameStr = String
        ''Return   : Long
        ''Usage    : $$=numberReplace(string)
        ''----------------------------------------------------------------------------
        Function numberReplace(ByVal nameStr As String) As Long
            ' Full-width digits turn into ASCII digits here, so they survive the filter below.
            nameStr = StrConv(nameStr, VbStrConv.Narrow)
            nameStr = nameStr.ToUpper()
            Dim i As Short
            Dim numStr As String = ""
            For i = 1 To Len(nameStr)
                ' Only codes 48 to 57, the digits 0 to 9, are kept, so signs and decimal points
                ' are dropped: "v-1.5b" gives 15.
                If Asc(Mid(nameStr, i, 1)) >= 48 And Asc(Mid(nameStr, i, 1)) <= 57 Then numStr &= Mid(nameStr, i, 1)
            Next
            ' Val of an empty string is 0, so a string without digits returns 0. A digit run too
            ' large for Long makes CLng throw.
            Return CLng(Val(numStr))
        End Function 'numberReplace
    End Class

    ''' <summary>
    ''' A value type, so assigning a fileElms copies all seven fields into a separate instance.
    ''' </summary>
    Public Structure fileElms
        Public fp As String
        Public fn As String
        Public ct As Date
        Public wt As Date
        Public xs As Single
        Public ys As Single
        Public rs As Long
    End Structure
#End Region
#Region "****Global decralations****"
    ''' <summary>
    ''' A module-level field, so one value is shared by every caller for the life of the program;
    ''' nothing in this file changes it.
    ''' </summary>
    Public fileCounter As Integer
#End Region

#Region "Functions&Subs"
#End Region
End Module
