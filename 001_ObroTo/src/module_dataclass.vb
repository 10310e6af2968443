''' <summary>
''' Runs SQL scripts that file_dll_read returns under fixed keys against the database, and also
''' holds a Persian date check and a helper that disposes controls. update_bank reads
''' options.virayesh and chooses either the full chain of script steps or only the newest script,
''' then runs dbo.insert_First_record. The chain runs in order: each step calls the next at its end,
''' from update_bank1 through update_bank_201, so a step that exits early stops all later ones. Each
''' step writes its script to its own .sql file under CurDir()\DataModel, reads it back and sends it
''' to sqlExecute one GO-separated batch at a time.
''' </summary>
Module Module_dataclass


    ''' <summary>
    ''' Disposes the object it is given through late binding, so the call works for any type with a
    ''' dispose member. Any exception is swallowed, including one from an object without that member
    ''' or from Nothing.
    ''' </summary>
    Public Sub ClearControls(User_Control As Object)
        Try
            User_Control.dispose()
            ' Because the parameter is ByVal, this clears only the local reference; the caller's
            ' variable still refers to the disposed object.
            User_Control = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A virayesh value above 635 runs only the update_bank_jadid_301 script. Anything else,
    ''' including text that Val reads as 0, first runs the whole chain from update_bank1 and then
    ''' that script. For example "640" gives 640 and skips the chain, while "600" runs it.
    ''' </summary>
    Public Sub update_bank()
        ' An exception that escapes a step lands in the empty Catch below, so the rest of the
        ' sequence and the success message are skipped without notice. SQL errors inside a batch
        ' are caught and shown by the step itself, so the success message can still appear after
        ' such errors.
        Try
            Dim vir As String = tak_Data("select virayesh  FROM options")
            If Val(vir) > 635 Then
                update_bank_jadid_301()
                sqlExecute_time("exec dbo.insert_First_record")
                payam_msgbox("بروزآوری بانکها با موفقیت انجام شد")
            Else
                update_bank1()
                update_bank_jadid_301()
                sqlExecute_time("exec dbo.insert_First_record")
                payam_msgbox("بروزآوری بانکها  با موفقیت انجام شد")
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Runs the script stored under "bazsazi_bank" and then hands over to update_bank2. The steps
    ''' below are the pattern that every script runner in this module shares.
    ''' </summary>
    Public Sub update_bank1()
        Dim file As System.IO.StreamReader
        Try
            ' The writer below opens in append mode, so the old file is removed first. Otherwise
            ' the new script would follow the previous run's text, and the old batches would run
            ' again. File.Delete does not throw for a missing file, so this fails when the file is
            ' locked or the folder is missing.
            System.IO.File.Delete(CurDir() & "\DataModel\myfile.sql")
        Catch ex As Exception
            ' On failure the user is asked to leave the program and repeat this step. The Exit Sub
            ' also stops every later step of the chain, since the next step is called only at the
            ' end.
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        ' The path comes from the process's current directory, which need not be the executable's
        ' folder, so the DataModel folder must exist there.
        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile.sql"), True)
        file1.Write(file_dll_read("bazsazi_bank"))

        ' Closing flushes the text to disk before the reader opens the same file.
        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile.sql"))
        ' Each pass of the outer loop builds one batch. For the lines "CREATE TABLE t (a int)",
        ' "", "GO", "INSERT t VALUES (1)", the first batch is the CREATE line and the second is
        ' the INSERT line; the blank line is dropped.
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                ' Blank lines and separator lines are left out. A separator must be exactly "GO",
                ' so "go", or "GO" with a trailing space, neither ends the batch and stays in it
                ' as SQL text.
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            ' A batch is empty between two consecutive GO lines or for an empty script, and is
            ' then skipped.
            If sqlStr.ToString() > "" Then
                Try
                    ' Only SqlException is caught here: its message is shown and the next batch
                    ' still runs. Any other exception leaves the method and skips the later steps;
                    ' when the call came from update_bank, it ends in that method's empty Catch.
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()

        file1.Dispose()

        ' The next step starts only after every batch of this script has been sent.
        update_bank2()

    End Sub

    ''' <summary>
    ''' Same steps for the "bazsazi_bank2" script through myfile2.sql; the chain then continues with
    ''' update_bank11.
    ''' </summary>
    Public Sub update_bank2()
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfile2.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile2.sql"), True)
        file1.Write(file_dll_read("bazsazi_bank2"))

        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile2.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()

        file1.Dispose()

        update_bank11()

    End Sub
    ''' <summary>
    ''' Runs the "bazsazi_bank11" script through myfile11.sql and continues with
    ''' update_bank_hoghogh.
    ''' </summary>
    Public Sub update_bank11()
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfile11.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile11.sql"), True)
        file1.Write(file_dll_read("bazsazi_bank11"))

        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile11.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()

        update_bank_hoghogh()
    End Sub

    ''' <summary>
    ''' Runs the "bazsazi_hoghogh" script through myfile12.sql and continues with update_bank_amval.
    ''' </summary>
    Public Sub update_bank_hoghogh()
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfile12.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile12.sql"), True)
        file1.Write(file_dll_read("bazsazi_hoghogh"))

        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile12.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()

        update_bank_amval()
    End Sub

    ''' <summary>
    ''' Runs the "bazsazi_amval" script through myfile14.sql and continues with update_bank12.
    ''' </summary>
    Public Sub update_bank_amval()
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfile14.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile14.sql"), True)
        file1.Write(file_dll_read("bazsazi_amval"))

        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile14.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()

        update_bank12()

    End Sub
    ''' <summary>
    ''' Runs the "bazsazi_bank12" script through myfile15.sql and continues with update_bank13.
    ''' </summary>
    Public Sub update_bank12()
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfile15.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile15.sql"), True)
        file1.Write(file_dll_read("bazsazi_bank12"))

        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile15.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()

        update_bank13()
    End Sub
    ''' <summary>
    ''' Runs the "bazsazi_bank13" script through myfile16.sql and continues with update_bank_201.
    ''' </summary>
    Public Sub update_bank13()
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfile16.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile16.sql"), True)
        file1.Write(file_dll_read("bazsazi_bank13"))

        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile16.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()
        update_bank_201()
    End Sub
    ''' <summary>
    ''' Last link of the chain: runs the "bazsazi_bank_201" script through myfile201.sql and calls
    ''' no further step.
    ''' </summary>
    Public Sub update_bank_201()
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfile201.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile201.sql"), True)
        file1.Write(file_dll_read("bazsazi_bank_201"))

        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile201.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()

    End Sub
    ''' <summary>
    ''' Runs the "bazsazi_bank_jadid_1" script through myfilenew_1.sql. It is not part of the chain;
    ''' update_bank calls it directly in both branches, after the chain when the chain runs.
    ''' </summary>
    Public Sub update_bank_jadid_301()
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfilenew_1.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfilenew_1.sql"), True)
        file1.Write(file_dll_read("bazsazi_bank_jadid_1"))

        file1.Close()
        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfilenew_1.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Dispose()
        file1.Dispose()

    End Sub

    ''' <summary>
    ''' Runs the "dastrasi_mdb_file" script batch by batch through myfile21.sql, then executes the
    ''' caller's sql.
    ''' </summary>
    Public Sub ejraie_sql_in_mdb_file(ByVal sql As String)
        Dim file As System.IO.StreamReader
        Try
            System.IO.File.Delete(CurDir() & "\DataModel\myfile21.sql")
        Catch ex As Exception
            msgbox1("از برنامه خارج شوید و مجددا این قسمت را انجام دهید", "", 1)
            ' Leaving here means the caller's sql is not executed either.
            Exit Sub
        End Try

        Dim file1 As New System.IO.StreamWriter((CurDir() & "\DataModel\myfile21.sql"), True)
        file1.Write(file_dll_read("dastrasi_mdb_file"))

        file1.Close()

        Dim line As String = ""
        Dim sqlStr As System.Text.StringBuilder
        file = New System.IO.StreamReader((CurDir() & "\DataModel\myfile21.sql"))
        Do
            sqlStr = New System.Text.StringBuilder()
            Do
                line = file.ReadLine()
                If line > "" And line <> "GO" Then sqlStr.Append(line & vbNewLine)
            Loop While Not (line = "GO" Or file.Peek() = -1)

            If sqlStr.ToString() > "" Then
                Try
                    sqlExecute(sqlStr.ToString())

                Catch ex As SqlClient.SqlException
                    MessageBox.Show(ex.Message)
                End Try

            End If

        Loop While file.Peek() <> -1
        file.Close()

        ' The caller's text is sent as one command after the setup batches, without splitting at
        ' GO. An exception from it is not caught here.
        sqlExecute(sql)
        file1.Dispose()
    End Sub

    ''' <summary>
    ''' Checks a Persian date by fixed positions in "yyyy/mm/dd": year at 1-4, month at 6-7, day at
    ''' 9-10. The separator characters are not checked. A non-digit part makes the function return
    ''' False.
    ''' </summary>
    Public Function ok_tarikh(ByVal t As String) As Boolean
        Dim rooz, mah, sal As String
        Dim karbisal As Boolean
        ' Exactly 10 characters are required, so an unpadded date such as "1403/1/5" is rejected
        ' before any parsing.
        If Len(t) <> 10 Then
            ok_tarikh = False
            Exit Function
        End If
        Try
            ' Only FormatException is caught. Format with "00" pads, so month 5 becomes "05" and
            ' year 1403 stays "1403".
            rooz = Format(Convert.ToInt32(Mid(t, 9, 2)), "00")
            mah = Format(Convert.ToInt32(Mid(t, 6, 2)), "00")
            sal = Format(Convert.ToInt32(Mid(t, 1, 4)), "00")
        Catch ex As FormatException
            ok_tarikh = False
            Exit Function
        End Try
        ' A zero day, month or year, as in "1403/00/10", is rejected.
        If rooz = "00" Or mah = "00" Or sal = "00" Then
            ok_tarikh = False
            Exit Function
        End If
        ' The year is a leap year by the 33-year cycle that dbo.engdate uses. For example, 1403 and
        ' 1408 count as leap, while 1402 and 1407 do not.
        If (25 * sal + 11) Mod 33 < 8 Then
            karbisal = True
        End If
        ' Comparing the padded strings with numbers converts them back to numbers. Months 1 to 6
        ' allow 31 days and months 7 to 12 allow 30, so "1402/07/31" fails because 7 > 6 and 31 >
        ' 30.
        If mah > 12 Or (mah > 6 And rooz > 30) Or (mah < 7 And rooz > 31) Then
            ok_tarikh = False
            Exit Function
        ElseIf Not karbisal And mah = 12 And rooz > 29 Then
            ok_tarikh = False
            Exit Function

        End If

        ' Reached only when every check above passes.
        ok_tarikh = True
    End Function

End Module
