' Clears old Temp_File*.xls files from the current directory and returns an unused numbered file
' name.
Imports System.IO

Module model_fileTemp

    Private _temp_file As Integer = 0

    Public Function temp_file() As String

        Dim dir As DirectoryInfo = New DirectoryInfo(CurDir())

        Dim files As FileInfo() = dir.GetFiles("Temp_File*.xls")

        For Each old_file As FileInfo In files
            Try
                old_file.Delete()
            Catch ex As Exception

            End Try
        Next
        ' Files that could not be deleted still exist, so the loop steps past their numbers; the
        ' counter keeps rising across calls.
        Do
            _temp_file += 1
        Loop Until Not File.Exists("Temp_File" & _temp_file & ".xls")
        Return "Temp_File" & _temp_file & ".xls"

    End Function

End Module
