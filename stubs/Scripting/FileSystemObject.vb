' Stand-in for the Windows COM library "Scripting" (Microsoft Scripting Runtime), which does not
' exist off Windows. It holds the one member that modFile.clsFiler.copyFolder calls.
Namespace Scripting
    Public Class FileSystemObject
        ' Copies the folder source with all its files and subfolders. A destination that ends with
        ' a path separator is an existing folder that receives a copy of source under its own name;
        ' otherwise destination is the copy itself. Existing files are replaced only when
        ' overWriteFiles is True.
        Public Sub CopyFolder(ByVal source As String, ByVal destination As String, Optional ByVal overWriteFiles As Boolean = True)
            If destination.EndsWith("\") Or destination.EndsWith("/") Then
                destination = IO.Path.Combine(destination, IO.Path.GetFileName(source.TrimEnd("\"c, "/"c)))
            End If
            IO.Directory.CreateDirectory(destination)
            For Each f As String In IO.Directory.GetFiles(source)
                IO.File.Copy(f, IO.Path.Combine(destination, IO.Path.GetFileName(f)), overWriteFiles)
            Next
            For Each d As String In IO.Directory.GetDirectories(source)
                CopyFolder(d, IO.Path.Combine(destination, IO.Path.GetFileName(d)), overWriteFiles)
            Next
        End Sub
    End Class
End Namespace
