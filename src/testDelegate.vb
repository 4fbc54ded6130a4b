''' <summary>
''' Declares FolderDelegate with the same signature as IndexClass.IndexFld, so IndexFld can be bound
''' to it and called through the delegate. IndexFld turns a code from 1 to 14 into the path of a
''' Windows special folder.
''' </summary>
Module testDelegate
    ' 委譲宣言
    Public Delegate Function FolderDelegate(ByVal c As Integer) As String

    Class IndexClass
        Public Function IndexFld(ByVal c As Integer) As String
            ' Codes outside 1 to 14 match no Case and the function ends without a Return, so it
            ' yields Nothing. For example, IndexFld(3) gives the desktop directory and IndexFld(0)
            ' gives Nothing.
            Select Case c
                Case 1 : Return Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
                Case 2 : Return Environment.GetFolderPath(Environment.SpecialFolder.Cookies)
                Case 3 : Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                Case 4 : Return Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
                Case 5 : Return Environment.GetFolderPath(Environment.SpecialFolder.History)
                Case 6 : Return Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
                Case 7 : Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                Case 8 : Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
                Case 9 : Return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
                Case 10 : Return Environment.GetFolderPath(Environment.SpecialFolder.Programs)
                Case 11 : Return Environment.GetFolderPath(Environment.SpecialFolder.Startup)
                Case 12 : Return Environment.GetFolderPath(Environment.SpecialFolder.Recent)
                Case 13 : Return Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
                Case 14 : Return Environment.GetFolderPath(Environment.SpecialFolder.System)
            End Select
        End Function
    End Class
End Module
