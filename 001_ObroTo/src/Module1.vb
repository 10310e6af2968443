' Collects shared helpers for the rest of the program: number-to-text formatting, Windows Forms
' file and folder pickers, single-value and table SQL reads, thread culture switching, code and
' digit string conversions, and price lookups. The SQL readers open a connection from the shared
' ConnectionString for each call, and the price functions build on tak_Data, falling back from a
' barcode price to a per-party price to a database function. The date helpers read the shared
' sal_mali, sal_shoroe and sal_payan values and write shoroe_sal, payan_sal and sometimes
' sal_payan, so those values must be set before the helpers are called. Most helpers turn failures
' into a neutral result such as 0, "" or an empty table instead of throwing.
Imports System.Threading
Imports System.Globalization
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Docking
Imports System.IO
Imports System.Data.Sql
Imports sharik_sql
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Module Module1
    ''' <summary>
    ''' Builds a WPF Image whose MouseMove handler attaches a new DropShadowEffect. Nothing here
    ''' removes the effect, so after the pointer first moves over the image the shadow stays.
    ''' </summary>
    Function image() As System.Windows.Controls.Image
        Dim i As New System.Windows.Controls.Image()
        AddHandler i.MouseMove, Sub() i.Effect = New System.Windows.Media.Effects.DropShadowEffect()
        Return i
    End Function
    ''' <summary>
    ''' Renumbers shomareh_auto on every hesab_asnad_auto row whose bayegani matches sal_mali,
    ''' passing a category, tarikh and shomareh to dbo.shomareh_sanad.
    ''' </summary>
    Sub shomarehgozari__asnad()
        ' The category is noe itself unless noe is 0. In that case it becomes 33, or 3 when atf
        ' equals 6313999. Because of isnull, a NULL atf counts as 0 and takes the 33 branch.
        Dim Query = "update hesab_asnad_auto set shomareh_auto=dbo.shomareh_sanad(case when noe=0 and isnull(atf,0)<>6313999 then 33 when noe=0 and isnull(atf,0)=6313999 then 3 else  noe end,tarikh,shomareh ) where bayegani ='" & sal_mali & "'"
        takdata_execute_table.sqlExecute(Query)
    End Sub
    ''' <summary>
    ''' Negative values appear as their absolute value in parentheses. N0 rounds to a whole number
    ''' and uses the current culture's group separator, so -1234.6 gives "( 1,235 )" under en-US.
    ''' </summary>
    Function format_ril(ByVal ril As Double) As String 'نمايش رقم به صورت يک در ميان
        If ril < 0 Then
            Return "( " & String.Format("{0:N0}", -ril) & " )"
        Else
            Return (String.Format("{0:N0}", ril))
        End If
    End Function
    Function format_number(ByVal ril As Double) As String 'نمايش رقم به صورت يک در ميان
        ' This is true when the value is whole to three decimals. For 2.0004 both sides are 2, so
        ' the result is "2". For 2.5, Math.Round uses banker's rounding to give 2 while the
        ' three-place round gives 2.5, so the result is "2.500".
        If Math.Round(ril) = Math.Round(ril, 3) Then
            Return (String.Format("{0:N0}", ril))
        Else
            Return (String.Format("{0:N3}", ril))
        End If
    End Function
    ''' <summary>
    ''' Combines the parenthesised negatives of format_ril with the whole-or-three-decimals choice
    ''' of format_number. Any exception gives "0".
    ''' </summary>
    Function format_number_ril(ByVal ril As Double) As String 'نمايش رقم به صورت يک در ميان
        Try
            If ril < 0 Then
                If Math.Round(ril) = Math.Round(ril, 3) Then
                    Return "( " & String.Format("{0:N0}", -ril) & " )"
                Else
                    Return "( " & String.Format("{0:N3}", -ril) & " )"
                End If

            Else
                If Math.Round(ril) = Math.Round(ril, 3) Then
                    Return (String.Format("{0:N0}", ril))
                Else
                    Return (String.Format("{0:N3}", ril))
                End If
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Uses the same whole test but custom formats. "#,##" has no required digit, so 0 and values
    ''' such as 0.0004 come out as an empty string. The fractional branch keeps two decimals, so 2.5
    ''' gives "2.50".
    ''' </summary>
    Function format_number_ril2(ByVal ril As Double) As String 'نمايش رقم به صورت يک در ميان
        Try
            If ril < 0 Then
                If Math.Round(ril) = Math.Round(ril, 3) Then
                    Return "( " & String.Format("{0:#,##}", -ril) & " )"
                Else
                    Return "( " & String.Format("{0:#,##0.00}", -ril) & " )"
                End If

            Else
                If Math.Round(ril) = Math.Round(ril, 3) Then
                    Return (String.Format("{0:#,##}", ril))
                Else
                    Return (String.Format("{0:#,##0.00}", ril))
                End If
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Same as format_number_ril2 except that the fractional branch shows three decimals, so 2.5
    ''' gives "2.500". Zero still formats as an empty string.
    ''' </summary>
    Function format_number_ril3(ByVal ril As Double) As String 'نمايش رقم به صورت يک در ميان
        Try
            If ril < 0 Then
                If Math.Round(ril) = Math.Round(ril, 3) Then
                    Return "( " & String.Format("{0:#,##}", -ril) & " )"
                Else
                    Return "( " & String.Format("{0:#,##0.000}", -ril) & " )"
                End If

            Else
                If Math.Round(ril) = Math.Round(ril, 3) Then
                    Return (String.Format("{0:#,##}", ril))
                Else
                    Return (String.Format("{0:#,##0.000}", ril))
                End If
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    Function format_number_ril_fix(ByVal ril As Double) As String 'نمايش رقم به صورت يک در ميان
        Try
            ' The value is rounded before formatting, using banker's rounding: -2.5 becomes -2 and
            ' shows as "( 2 )", while 3.5 becomes 4.
            ril = Math.Round(ril)
            If ril < 0 Then
                Return "( " & String.Format("{0:N0}", -ril) & " )"
            Else
                Return (String.Format("{0:N0}", ril))
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Always shows exactly three decimals, with a leading zero, so 0 gives "0.000" and -1.5 gives
    ''' "( 1.500 )".
    ''' </summary>
    Function format_number_ashari(ByVal ril As Double) As String 'نمايش رقم به صورت يک در ميان
        Try
            If ril < 0 Then
                Return "( " & String.Format("{0:#,##0.000}", -ril) & " )"
            Else
                Return (String.Format("{0:#,##0.000}", ril))
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    Function format_number_oprator(ByVal ril As Double) As String 'نمايش رقم به صورت يک در ميان
        Try

            ' The shared noe_format_vazn_tala picks the style. 0 behaves like
            ' format_number_ashari, and 1 behaves like format_number_ril3, including its empty
            ' text for zero.
            Select Case noe_format_vazn_tala
                Case 0
                    Try
                        If ril < 0 Then
                            Return "( " & String.Format("{0:#,##0.000}", -ril) & " )"
                        Else
                            Return (String.Format("{0:#,##0.000}", ril))
                        End If
                    Catch ex As Exception
                        Return "0"
                    End Try
                Case 1
                    Try
                        If ril < 0 Then
                            If Math.Round(ril) = Math.Round(ril, 3) Then
                                Return "( " & String.Format("{0:#,##}", -ril) & " )"
                            Else
                                Return "( " & String.Format("{0:#,##0.000}", -ril) & " )"
                            End If

                        Else
                            If Math.Round(ril) = Math.Round(ril, 3) Then
                                Return (String.Format("{0:#,##}", ril))
                            Else
                                Return (String.Format("{0:#,##0.000}", ril))
                            End If
                        End If
                    Catch ex As Exception
                        Return "0"
                    End Try
                ' Any other setting shows three decimals with an ordinary minus sign instead of
                ' parentheses, so -1.5 gives "-1.500".
                Case Else
                    Return (String.Format("{0:#,##0.000}", ril))
            End Select


        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Opens a picker in the server's pic_People folder and returns a relative path made of that
    ''' folder prefix and the chosen file name only, whatever folder the user actually browsed to.
    ''' The stream sr is never assigned, so the Try block does no work.
    ''' </summary>
    Function Open_Files_pic_ashkhas() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = serverdir.server_dir() & "\pic_People"
        AttachmentDialog.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True
        If AttachmentDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                If Not sr Is Nothing Then
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try
        End If

        ' Runs whether or not OK was pressed. On cancel SafeFileName is empty, so the caller
        ' receives only "\pic_People\".
        Return "\pic_People\" + AttachmentDialog.SafeFileName
    End Function
    Function shoroesal_mali() As String
        ' Prefixes the options row's sal_shoroe with sal_mali: year Y and sal_shoroe MM/DD give
        ' "Y/MM/DD".
        Dim tarikh = sal_mali & "/" & tak_Data("select top(1) sal_shoroe  FROM options")
        tarikh = tarikh

        Return tarikh
    End Function
    Function payansal_mali() As String
        Dim tarikh As String
        ' x is used only to choose the year. Each branch queries sal_payan again, so the options
        ' table is read twice per call.
        Dim x = tak_Data("select top(1) sal_payan  FROM options")
        ' An end month starting with "12" means the period closes in year sal_mali. Any other end
        ' month, such as "06/31", puts the end in sal_mali + 1.
        If Left(x, 2) = "12" Then
            tarikh = sal_mali & "/" & tak_Data("select top(1) sal_payan  FROM options")
        Else
            tarikh = (sal_mali + 1) & "/" & tak_Data("select top(1) sal_payan  FROM options")
        End If
        Dim farvardin_kabise As New Class_date
        ' Mid(tarikh, 6, 5) assumes a four-digit year followed by "/". A "12/" end only arises in
        ' the same-year branch, so rebuilding with sal_mali keeps the year. Kabiseh 0 turns 12/30
        ' into 12/29 and 1 turns 12/29 into 12/30.
        If farvardin_kabise.Kabiseh(sal_mali) = 0 And Mid(tarikh, 6, 5) = "12/30" Then tarikh = sal_mali & "/12/29"
        If farvardin_kabise.Kabiseh(sal_mali) = 1 And Mid(tarikh, 6, 5) = "12/29" Then tarikh = sal_mali & "/12/30"
        tarikh = tarikh

        Return tarikh
    End Function
    ''' <summary>
    ''' Same picker pattern as Open_Files_pic_ashkhas, but it starts in the pic_kala folder and
    ''' returns "\pic_kala\" plus the file name, or just the prefix on cancel.
    ''' </summary>
    Function Open_Files_pic_People() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = serverdir.server_dir() & "\pic_kala"
        AttachmentDialog.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True
        If AttachmentDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                If Not sr Is Nothing Then
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try
        End If

        Return "\pic_kala\" + AttachmentDialog.SafeFileName
    End Function
    ''' <summary>
    ''' Same pattern for the pic_chek folder.
    ''' </summary>
    Function Open_Files_pic_chek() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = serverdir.server_dir() & "\pic_chek"
        AttachmentDialog.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True
        If AttachmentDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                If Not sr Is Nothing Then
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try
        End If

        Return "\pic_chek\" + AttachmentDialog.SafeFileName
    End Function
    ''' <summary>
    ''' Same pattern for the pic_faktor folder.
    ''' </summary>
    Function Open_Files_pic_faktor() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = serverdir.server_dir() & "\pic_faktor"
        AttachmentDialog.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True
        If AttachmentDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                If Not sr Is Nothing Then
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try
        End If

        Return "\pic_faktor\" + AttachmentDialog.SafeFileName
    End Function
    ''' <summary>
    ''' Starts a save dialog in the process's current directory rather than the server directory.
    ''' The dialog result is ignored. The return type is implicitly Object.
    ''' </summary>
    Function save_file_backup()
        Dim AttachmentDialog As New System.Windows.Forms.SaveFileDialog

        AttachmentDialog.InitialDirectory = CurDir() & "\backup"
        AttachmentDialog.Filter = "database backup file (*.bak)|*.bak"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True
        AttachmentDialog.Title = "Save an backup File"
        AttachmentDialog.ShowDialog()

        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else

            ' An empty FileName, as left by cancel, is reported with the sentinel "backup", which
            ' callers must check for.
            Return "backup"
        End If
    End Function
    ''' <summary>
    ''' Returns the full chosen path, or "backup" when nothing was chosen.
    ''' </summary>
    Function Open_Files_backup_k() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = serverdir.server_dir() & "\backup"

        AttachmentDialog.Filter = "database backup file (*.bak)|*.bak"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True

        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else

            Return "backup"
        End If
    End Function
    Function Open_Files_backup() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = serverdir.server_dir() & "\backup"

        AttachmentDialog.Filter = "database backup file (*.bak)|*.bak"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True
        If AttachmentDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                If Not sr Is Nothing Then
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try
        End If

        ' Unlike Open_Files_backup_k, this returns only a leading backslash plus the bare file
        ' name, which is "\" on cancel.
        Return "\" + AttachmentDialog.SafeFileName
    End Function
    ''' <summary>
    ''' Returns the first column of the first row as an Integer. It returns 0 when there are no rows
    ''' or a SqlException occurs, so a real 0 cannot be told apart from a miss.
    ''' </summary>
    Public Function tak_Data_int(ByVal selectCommand As String) As Integer

        Try
            Dim connection As New SqlConnection(ConnectionString)
            If connection.State <> ConnectionState.Open Then connection.Open()
            Dim command As SqlCommand = New SqlCommand(selectCommand, connection)
            ' CloseConnection ties the connection's lifetime to the reader, so each Close on the
            ' reader also closes the connection.
            Dim rowsCopied As SqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
            command = Nothing

            If rowsCopied.HasRows Then
                While rowsCopied.Read
                    ' Convert.ToInt32 rounds decimals to even, so 2.5 becomes 2. A NULL or
                    ' non-numeric value throws an exception that is not a SqlException and so
                    ' reaches the caller.
                    Dim value As Integer = Convert.ToInt32(rowsCopied(0))
                    rowsCopied.Close()
                    Return value
                End While
            End If
            rowsCopied.Close()
            rowsCopied = Nothing
        Catch ex As SqlException
            Return 0
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Returns the first column of the first row as text. A NULL becomes "" through
    ''' Convert.ToString, and no rows also gives "".
    ''' </summary>
    Public Function tak_Data_chek(ByVal selectCommand As String) As String
        Dim g_p As String = ""

        Dim connection As New SqlConnection(ConnectionString)
        Try
            If connection.State <> ConnectionState.Open Then connection.Open()
            Dim command As SqlCommand = New SqlCommand(selectCommand, connection)
            Dim rowsCopied As SqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
            command = Nothing

            If rowsCopied.HasRows Then
                While rowsCopied.Read
                    g_p = Convert.ToString(rowsCopied(0))
                    Exit While
                End While
            End If
            rowsCopied.Close()
            rowsCopied = Nothing
        Catch ex As SqlException
            ' The connection is declared outside the Try so it can be closed here when the failure
            ' happened before a reader existed. Other exception types are not caught.
            connection.Close()
        End Try
        Return g_p
    End Function
    ''' <summary>
    ''' Behaves like tak_Data_chek, but a SqlException yields "" without an explicit close.
    ''' </summary>
    Public Function tak_Data1(ByVal selectCommand As String) As String
        Dim g_p As String = ""

        Try
            Dim connection As New SqlConnection(ConnectionString)
            If connection.State <> ConnectionState.Open Then connection.Open()
            Dim command As SqlCommand = New SqlCommand(selectCommand, connection)
            Dim rowsCopied As SqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
            command = Nothing

            If rowsCopied.HasRows Then
                While rowsCopied.Read
                    g_p = Convert.ToString(rowsCopied(0))
                    Exit While
                End While
            End If
            rowsCopied.Close()
            rowsCopied = Nothing
        Catch ex As SqlException
            g_p = ""
        End Try
        Return g_p
    End Function

    ''' <summary>
    ''' The data adapter opens and closes the connection itself. Any exception returns the table as
    ''' it stands, usually empty, so callers cannot tell an error from an empty result.
    ''' </summary>
    Function data_table_not_error(ByVal sql As String) As DataTable
        Dim dt As New DataTable

        Try
            Dim adap As New SqlClient.SqlDataAdapter(sql, ConnectionString)
            ' CommandTimeout is in seconds, so a long query is allowed to run for up to 10000
            ' seconds.
            adap.SelectCommand.CommandTimeout = 10000
            adap.Fill(dt)
            Return dt
        Catch ex As Exception
            Return dt
        End Try

    End Function
    Sub copy_vouch_to_temp()


    End Sub
    ''' <summary>
    ''' Switches the Windows Forms input language and the current thread's formatting and UI
    ''' cultures to fa-IR. This affects only the calling thread.
    ''' </summary>
    Sub farsi_read()
        Dim CultureInfo1 As New Globalization.CultureInfo("fa-IR")

        System.Windows.Forms.InputLanguage.CurrentInputLanguage() = System.Windows.Forms.InputLanguage.FromCulture(CultureInfo1)


        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("fa-IR")
        Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("fa-IR")
        ' CreateSpecificCulture returns a writable culture, so the decimal separator can be forced
        ' to "." and the number formatters and parsing then use a dot under the Persian culture.
        Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = "."
    End Sub
    ''' <summary>
    ''' Reverses farsi_read for en-US. The en-US decimal separator is already ".", so nothing is
    ''' overridden.
    ''' </summary>
    Sub English_read()
        Dim CultureInfo1 As New Globalization.CultureInfo("en-us")

        ' windows...
        System.Windows.Forms.InputLanguage.CurrentInputLanguage() = System.Windows.Forms.InputLanguage.FromCulture(CultureInfo1)

        ' .Net...
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
        Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("en-US")
    End Sub
    ''' <summary>
    ''' Both texts are compared with spaces removed. If text2 starts with text1, text2 is returned
    ''' unchanged with its spaces. For "ab c" and "abc def" the result is "abc def". An empty text1
    ''' always matches and returns text2.
    ''' </summary>
    Function text_to_text(ByVal text1 As String, ByVal text2 As String) As String
        If Left(Replace(text2, " ", ""), Len(Replace(text1, " ", ""))) = Replace(text1, " ", "") Then
            Return text2
        Else
            Return text1
        End If
    End Function
    Function numer_or_string(ByVal _string As String) As Boolean
        Try
            Dim c As Integer
            ' In VB a Nothing string compares equal to "", so both Nothing and empty input return
            ' False.
            If _string = "" Then
                Return False
            End If
            Dim jo As String = "0"
            ' Counts the ASCII digits. Only when every character is one of 0-9 does the count
            ' equal the length, so "12a" gives 2 against 3 and returns False. Persian digits do
            ' not count.
            For i As Integer = 1 To Len(_string)
                jo = Mid(_string, i, 1)
                If InStr("0123456789", jo) > 0 Then c += 1
            Next
            If c = Len(_string) Then Return True
            Return False
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Splits a code into four-character segments and returns segment noe (1 to 6) as text,
    ''' starting at characters 1, 5, 9, 13, 17 and 21.
    ''' </summary>
    Function tabtid_kod_be_adad(ByVal kod As String, ByVal noe As Integer) As String 'تبدیل کد به عدد
        Dim adad As String = "0"

        If noe = 1 Then adad = Left(kod, 4) 'هر چهار رقم محاسبه شود
        ' For example, "000100020003" with noe 2 gives "0002". A code too short for the requested
        ' segment gives "", and a noe outside 1 to 6 gives "0".
        If noe = 2 Then adad = Left(Mid(kod, 5), 4)
        If noe = 3 Then adad = Left(Mid(kod, 9), 4)
        If noe = 4 Then adad = Left(Mid(kod, 13), 4)
        If noe = 5 Then adad = Left(Mid(kod, 17), 4)
        If noe = 6 Then adad = Left(Mid(kod, 21), 4)
        Return adad
    End Function
    ''' <summary>
    ''' Replaces the Arabic forms of yeh and kaf with their Persian forms, so text typed on either
    ''' keyboard compares equal.
    ''' </summary>
    Function tabtid_arabi_to_farsi(ByVal arabi_text As String) As String
        Dim farsi_text As String
        farsi_text = Replace(arabi_text, "ي", "ی")
        farsi_text = Replace(farsi_text, "ك", "ک")
        Return farsi_text
    End Function
    ''' <summary>
    ''' "0###" pads to at least four digits, and Right keeps only the last four: 7 becomes "0007",
    ''' while 12345 becomes "2345".
    ''' </summary>
    Function tabdil_adad_be_kod(ByVal adad As Integer) As String
        Dim kod As String = Right(String.Format("{0:0###}", adad), 4)
        ' For negatives the padded text carries the sign, so -7 first gives "0007" and then
        ' "-007". The result keeps three digits after the minus.
        If adad < 0 Then kod = "-" & Right(kod, 3)
        Return (kod)
    End Function
    ''' <summary>
    ''' Only a DataException is caught, and only its type name is written to the console.
    ''' </summary>
    Sub ClearTable(ByVal table As DataTable)
        Try
            table.Clear()
        Catch e As DataException
            Console.WriteLine("Exception of type {0} occurred.", e.GetType().ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Replaces only the ten Persian digit characters with ASCII digits. Other text is left as it
    ''' is.
    ''' </summary>
    Function ToEnglishNumber(ByVal input As String) As String 'تبدیل اعداد فارسی به انگلیسی
        Try
            input = input.Replace("۰", "0")
            input = input.Replace("۱", "1")
            input = input.Replace("۲", "2")
            input = input.Replace("۳", "3")
            input = input.Replace("۴", "4")
            input = input.Replace("۵", "5")
            input = input.Replace("۶", "6")
            input = input.Replace("۷", "7")
            input = input.Replace("۸", "8")
            input = input.Replace("۹", "9")
            Return (input)
        Catch ex As Exception
            ' A Nothing input makes Replace throw, which lands here and returns "".
            Return ("")
        End Try
    End Function

    ''' <summary>
    ''' Only the ten Persian digit characters are tested, so text with Persian letters but no such
    ''' digit returns False, as does empty text.
    ''' </summary>
    Function fasi(ByVal input As String) As Boolean 'آیا متن حاوی حروف فارسی است یا خیر
        Dim ds As String
        For h As Integer = 1 To Len(input)
            ds = Mid(input, h, 1)
            If InStr("۰۱۲۳۴۵۶۷۸۹", ds) > 0 Then Return True
        Next
        Return (False)
    End Function
    ''' <summary>
    ''' Same rule as numer_or_string without the exception handler: the text must be non-empty and
    ''' made entirely of ASCII digits.
    ''' </summary>
    Function text_add_ok(ByVal input As String) As Boolean
        If Len(input) = 0 Then Return (False)
        Dim ds As String
        For h As Integer = 1 To Len(input)
            ds = Mid(input, h, 1)
            If InStr("0123456789", ds) = 0 Then Return (False)
        Next
        Return (True)
    End Function
    ''' <summary>
    ''' Returns the shared tarikh_roz when kontrol_tarikh_salmali accepts it.
    ''' </summary>
    Function tarikh_roz_sal() As String
        If kontrol_tarikh_salmali(tarikh_roz) Then
            Return (tarikh_roz)
        Else
            ' Otherwise it keeps the last six characters of tarikh_roz, the "/MM/DD" part, and
            ' puts sal_mali in front of them as the year.
            Return (sal_mali & Right(tarikh_roz, 6))
        End If

    End Function
    ''' <summary>
    ''' Rounds to the nearest multiple of noe_round: 12345 with 1000 gives 12.345, which rounds to
    ''' 12 and becomes 12000.
    ''' </summary>
    Function round_adad(ByVal adad As Double) As Double
        Dim s As Double
        Try
            s = Math.Round(((adad) / noe_round)) * noe_round
            ' A result that is not positive falls back to the unrounded input, so 400 with 1000
            ' rounds to 0 and returns 400. Negative amounts also come back unchanged.
            If s > 0 Then
                Return (s)
            End If
        Catch ex As Exception
            Return (adad)
        End Try
        Return (adad)
    End Function
    ''' <summary>
    ''' Starts in a fixed Program Files folder and returns the full path, or the sentinel "mdb" when
    ''' nothing was chosen.
    ''' </summary>
    Function Open_Files_mdb() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = "C:\Program Files (x86)\TTMS_4.010"

        AttachmentDialog.Filter = "Access Database (*.mdb)|*.mdb"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True

        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else

            Return "mdb"
        End If
    End Function
    ''' <summary>
    ''' Turns Nothing, and anything whose comparison with Nothing throws, into "". Other values go
    ''' through CType to String.
    ''' </summary>
    Function null_text(ByVal str As Object) As String 'هشدار در صورت تهی بودن نام در خدمات دهنده بنویس
        Try
            If str = Nothing Then Return ""
        Catch ex As Exception
            Return ""
        End Try
        Return CType(str, String)
    End Function
    ''' <summary>
    ''' Each of the following pickers returns the full chosen path, or "" when FileName is left
    ''' empty. None of them checks the dialog result.
    ''' </summary>
    Function Open_Files_music() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing
        AttachmentDialog.Filter = "All Supported File Types(*.mp3,*.wav,*.mpeg,*.wmv,*.avi)|*.mp3;*.wav;*.mpeg;*.wmv;*.avi"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True
        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else
            Return ""
        End If
    End Function
    Function Open_Files_print() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.Filter = "All Supported File Types(*.lpa)|*.lpa"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True
        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else
            Return ""
        End If
    End Function
    Function Open_Files_aks() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True

        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else

            Return ""
        End If
    End Function
    Function Open_Files_bank() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing
        AttachmentDialog.Filter = "CSV files (*.csv)|*.csv|txt files (*.txt)|*.txt"
        ' FilterIndex is 1-based, so the txt filter, not CSV, is selected first.
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True

        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else

            Return ""
        End If
    End Function
    Function Open_Files_mdb_bimeh() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = "C:\Program Files (x86)\Tamin\DataBase"

        AttachmentDialog.Filter = "Access Database (*.mdb)|*.mdb"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True

        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else

            Return ""
        End If
    End Function
    Function Open_Files_excel() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog
        Dim sr As Stream = Nothing

        AttachmentDialog.InitialDirectory = serverdir.server_dir()

        AttachmentDialog.Filter = "Excel Files(.xls)|*.xls| Excel Files(.xlsx)|*.xlsx| Excel Files(*.xlsm)|*.xlsm"
        ' Index 2 preselects the .xlsx entry among the three Excel filters.
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True

        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName
        Else

            Return ""
        End If
    End Function
    ''' <summary>
    ''' Returns the selected folder path, or "" unless OK was pressed.
    ''' </summary>
    Function open_folder() As String

        Dim folder_dialog As System.Windows.Forms.FolderBrowserDialog
        Dim dialog_result As System.Windows.Forms.DialogResult
        Dim savedir As String = ""
        folder_dialog = New System.Windows.Forms.FolderBrowserDialog
        dialog_result = folder_dialog.ShowDialog
        If dialog_result = System.Windows.Forms.DialogResult.OK Then
            savedir = folder_dialog.SelectedPath
        End If
        Return savedir
    End Function
    ''' <summary>
    ''' Delegates to sharik_sql.sql_file.resors_file_to_string and turns any exception into "".
    ''' </summary>
    Function file_dll_read(ByVal name_file_sql As String) As String
        Try
            Dim c As New sharik_sql.sql_file
            Return c.resors_file_to_string(name_file_sql)
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Codes shorter than 16 characters return 0 without touching the database.
    ''' </summary>
    Function fi_frosh_hankar_va_sayer(ByVal kod_kala As String, ByVal kod_ashkhas As String) As Double 'فی فروش هرکاره و سایر
        Try
            If Len(kod_kala) < 16 Then Return (0)
            ' noe is compared as text, not as a number: "2" and "10" both exceed "1", while "",
            ' "0" and "1" do not. Only parties above that threshold are checked for a positive
            ' fi_hamkar.
            If tak_Data("select noe from ashkhas where id='" & Replace(kod_ashkhas, "'", "''") & "'").ToString > "1" Then
                ' Single quotes are doubled so the value stays inside the SQL literal. The same is
                ' done for the other inserted values below.
                Dim fi_hamkar As Double = CDbl(tak_Data("select isnull((select top(1) fi_hamkar from kala where full_kod='" & Replace(kod_kala, "'", "''") & "'),0)"))
                If fi_hamkar > 0 Then Return fi_hamkar
            End If
            ' Otherwise the price comes from dbo.fi_vahed_frosh_new. Any failure, such as a result
            ' that CDbl cannot convert, returns 0.
            Return CDbl(tak_Data(" select dbo.fi_vahed_frosh_new('" & Replace(kod_kala, "'", "''") & "')"))

        Catch ex As Exception
            Return (0)
        End Try
    End Function
    Function fi_frosh_barcode_jadid(ByVal kod_kala As String, ByVal barcode_kala As String, ByVal kod_ashkhas As String) As Double

        ' When the shared new_ril_in_barcode_dovom is False, barcode prices are skipped entirely.
        If new_ril_in_barcode_dovom = False Then
            Return (fi_frosh_hankar_va_sayer(kod_kala, kod_ashkhas))
        Else
            Try
                'اول چک کنیم که بارکود جدید خالی است یا نه
                If tak_Data("select count(id) from kala_new_barcode").ToString > "0" Then

                    ' Looks up a positive ril for this exact code and barcode pair, with isnull
                    ' turning no match into 0. The N prefix keeps the Unicode literals intact.
                    Dim riz = CDbl(tak_Data("select isnull((SELECT dbo.kala_new_barcode.ril AS ril FROM  dbo.kala LEFT OUTER JOIN   dbo.kala_new_barcode ON dbo.kala.full_kod = dbo.kala_new_barcode.full_kod  WHERE (dbo.kala.full_kod = N'" & Replace(kod_kala, "'", "''") & "') AND (dbo.kala_new_barcode.barcode = N'" & Replace(barcode_kala, "'", "''") & "') AND (dbo.kala_new_barcode.ril > 0)),0)"))
                    ' Only a positive barcode price wins. Otherwise the ordinary price path is
                    ' used.
                    If riz > 0 Then Return riz
                    Return fi_frosh_hankar_va_sayer(kod_kala, kod_ashkhas)
                Else
                    Return (fi_frosh_hankar_va_sayer(kod_kala, kod_ashkhas))
                End If

            Catch ex As Exception
                Return (0)
            End Try
        End If
    End Function
    ''' <summary>
    ''' Returns the full path and the bare file name joined by "***", for example
    ''' "C:\apps\app.exe***app.exe", so the caller can split them.
    ''' </summary>
    Function Open_Files_telegram() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog

        Dim sr As Stream = Nothing
        AttachmentDialog.Filter = "Executable Files|*.exe"
        AttachmentDialog.Title = "فایل اجرایی تلگرام یا آی گرام یا ..را انتخاب کنید"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True

        AttachmentDialog.ShowDialog()
        If Not AttachmentDialog.FileName = "" Then
            Return AttachmentDialog.FileName & "***" & AttachmentDialog.SafeFileName
        Else

            Return ""
        End If
    End Function
    ''' <summary>
    ''' The dialog is preloaded with a bare executable name so it is suggested to the user.
    ''' </summary>
    Function Open_Files_nicelabel() As String
        Dim AttachmentDialog As New System.Windows.Forms.OpenFileDialog

        Dim sr As Stream = Nothing
        AttachmentDialog.Filter = "Executable Files|*.exe"
        AttachmentDialog.Title = "فایل اجرایی نایس لیبل را انتخاب کنید  NiceLabelPrint.exe "
        AttachmentDialog.FileName = "NiceLabelPrint.exe"
        AttachmentDialog.FilterIndex = 2
        AttachmentDialog.RestoreDirectory = True

        AttachmentDialog.ShowDialog()
        ' Cancel leaves the preset bare name in FileName, so that case is treated like no
        ' selection. A real choice always gives a full path.
        If AttachmentDialog.FileName <> "" And AttachmentDialog.FileName <> "NiceLabelPrint.exe" Then
            Return AttachmentDialog.FileName
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Builds shoroe_sal and payan_sal from the shared year and the month/day settings without
    ''' querying the database, unlike shoroesal_mali and payansal_mali.
    ''' </summary>
    Sub taein_sal()
        Dim sal1 As String = sal_mali & "/" & sal_shoroe
        shoroe_sal = sal1
        Dim farvardin_kabise As New Class_date
        ' This overwrites the shared sal_payan itself, so later readers see "12/29", not only
        ' payan_sal; a leap year turns it back into "12/30".
        If farvardin_kabise.Kabiseh(sal_mali) = 0 And sal_payan = "12/30" Then sal_payan = "12/29"
        If farvardin_kabise.Kabiseh(sal_mali) = 1 And sal_payan = "12/29" Then sal_payan = "12/30"
        ' Any start later than "01/01", compared as text, means the period spills into the next
        ' year: "07/01" gives an end year of sal_mali + 1.
        If sal_shoroe > "01/01" Then
            ' Addition binds tighter than &, so the year is incremented before the "/" and
            ' sal_payan are appended.
            payan_sal = sal_mali + 1 & "/" & sal_payan
        Else
            payan_sal = sal_mali & "/" & sal_payan
        End If
        Return

    End Sub
End Module
