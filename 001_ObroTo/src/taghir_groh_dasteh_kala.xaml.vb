' Fills a dialog panel with one grid per tafzil row of the current mode, and moves the rows a user
' has marked in other grids into the grid whose transfer button was clicked. Each transfer reads
' the clicked grid's code, then calls the taghir_groh_dasteh procedure once for each marked row
' elsewhere. After that it rebuilds the whole panel so the grids show the new placement. The mode
' field decides which tafzil rows make the grids, which kala column filters each grid and which
' transfer handler is wired. The window also switches between the two modes and can back up the
' database to a folder next to its data file.
Imports System.Windows.Controls
Imports DevExpress.Xpf.LayoutControl
Imports System.Windows

Imports System.Data.SqlClient
Public Class taghir_groh_dasteh_kala

    ''' <summary>
    ''' Mode 1 lists tafzil rows with tepe=6 (excluding id 999), mode 2 those with tepe=8; any other
    ''' value leaves the panel empty.
    ''' </summary>
    Dim _noe As Integer = 0

    Private Sub taghir_groh_dasteh_kala_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        new_data()
    End Sub
    Private Sub new_data()
        ' Clearing first makes every call a full rebuild, so fresh grids replace the old ones, and
        ' their selection flags and row marks start over.
        s_bar.Children.Clear()
        If _noe = 1 Then

            Dim data_table_groh As New DataTable
            Dim txt_sql As String = "SELECT  id,name  FROM tafzil  where tepe=6 and id<>'999'"

            Dim da As New SqlDataAdapter(txt_sql, Module_conection.ConnectionString)
            da.SelectCommand.CommandTimeout = 10000
            da.Fill(data_table_groh)
            Dim rows_kol As List(Of DataRow) = data_table_groh.[Select]().ToList()
            For Each itemrow As DataRow In rows_kol
                Dim halghe_gride As New taghir_groh_dasteh_grid
                ' The grid's own Click handler is wired when the grid is built, before this one,
                ' so it has already flagged the clicked grid by the time the transfer handler
                ' runs.
                AddHandler halghe_gride.button_enteghal.Click, AddressOf enteghal_dadeh_groh
                halghe_gride.text_titr = itemrow.ItemArray(1).ToString()
                ' Each grid is limited to one parent id, with single quotes doubled so the id
                ' stays inside the literal; every row starts unmarked with entekhab 0.
                halghe_gride.sql_text = "SELECT name,full_kod,0 as entekhab  FROM kala  where groh_kala_id ='" + Replace(itemrow.ItemArray(0).ToString(), "'", "''") + "'"
                halghe_gride.kod_groh_dasteh = itemrow.ItemArray(0).ToString()
                s_bar.Children.Add(halghe_gride)
            Next

        End If
        If _noe = 2 Then

            Dim data_table_dasteh As New DataTable
            Dim txt_sql As String = "SELECT  id,name  FROM tafzil  where tepe=8"

            Dim da As New SqlDataAdapter(txt_sql, Module_conection.ConnectionString)
            da.SelectCommand.CommandTimeout = 10000
            da.Fill(data_table_dasteh)
            Dim rows_kol As List(Of DataRow) = data_table_dasteh.[Select]().ToList()
            For Each itemrow As DataRow In rows_kol
                Dim halghe_gride As New taghir_groh_dasteh_grid
                AddHandler halghe_gride.button_enteghal.Click, AddressOf enteghal_dadeh_dasteh
                halghe_gride.text_titr = itemrow.ItemArray(1).ToString()
                ' Same as the mode 1 branch, but filtered on dasteh_kala_id and wired to
                ' enteghal_dadeh_dasteh.
                halghe_gride.sql_text = "SELECT name,full_kod,0 as entekhab  FROM kala  where dasteh_kala_id ='" + Replace(itemrow.ItemArray(0).ToString(), "'", "''") + "'"
                halghe_gride.kod_groh_dasteh = itemrow.ItemArray(0).ToString()
                s_bar.Children.Add(halghe_gride)
            Next

        End If
    End Sub
    Public Sub New(ByVal noe As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _noe = noe
        ' Because ShowDialog is inside the constructor, New returns only after the window closes;
        ' _noe must be set before it so the Loaded handler builds the right listing.
        ShowDialog()

    End Sub

    Private Sub enteghal_dadeh_groh(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)


        Dim kodeh_entekhabi As String = ""
        Dim kodeh_jadid As String = ""
        ' First pass: the target is the first child grid whose button was clicked; if none is
        ' flagged, the target code stays empty.
        For Each item1 In s_bar.Children

            Try
                ' A child that is not a grid of this type throws on the cast and is skipped by the
                ' empty Catch.
                If CType(item1, taghir_groh_dasteh_grid).button_enteghal.Name > "" Then
                    If CType(item1, taghir_groh_dasteh_grid).me_entekhab = "ok" Then
                        kodeh_jadid = CType(item1, taghir_groh_dasteh_grid).kod_groh_dasteh
                        Exit For
                    End If

                End If
            Catch ex As Exception

            End Try

        Next
        ' Second pass: in every grid except the target, the marked rows are moved; rows already in
        ' the target grid are left alone.
        For Each item1 In s_bar.Children

            Try
                If CType(item1, taghir_groh_dasteh_grid).button_enteghal.Name > "" Then
                    If kodeh_jadid = CType(item1, taghir_groh_dasteh_grid).kod_groh_dasteh Then

                    Else

                        Try
                            Dim gride As DevExpress.Xpf.Grid.GridControl = CType(item1, taghir_groh_dasteh_grid).grid


                            ' Row handles 0 to VisibleRowCount-1 cover the rows now shown, so only
                            ' visible marked rows are moved.
                            For jj As Integer = 0 To gride.VisibleRowCount - 1

                                If gride.GetCellValue(jj, "entekhab").ToString = "1" Then
                                    Dim kodeh_full As String = gride.GetCellValue(jj, "full_kod").ToString()
                                    ' Takes characters 4 to 6 of full_kod, so "ABCDEFGHI" gives
                                    ' "DEF". It is passed as the third argument, after the full
                                    ' code and the target code.
                                    kodeh_entekhabi = Mid(gride.GetCellValue(jj, "full_kod").ToString, 4, 3)
                                    Try
                                        takdata_execute_table.tak_Data("exec dbo.taghir_groh_dasteh '" + Replace(kodeh_full, "'", "''") + "','" + Replace(kodeh_jadid, "'", "''") + "','" + Replace(kodeh_entekhabi, "'", "''") + "'")
                                    Catch ex As Exception
                                        ' A failing row is reported, and the loop goes on to the
                                        ' next row.
                                        module_payamha.msgbox1(ex.Message, "", 1)
                                    End Try


                                End If

                            Next

                        Catch ex As Exception
                            module_payamha.msgbox1(ex.Message, "", 1)
                        End Try
                    End If


                End If
            Catch ex As Exception

            End Try

        Next


        ' The rebuild queries the database again, so moved rows appear under their new parent.
        new_data()
    End Sub
    Private Sub enteghal_dadeh_dasteh(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)


        Dim kodeh_entekhabi_dasteh As String = ""
        Dim kodeh_jadid_dasteh As String = ""
        For Each item1 In s_bar.Children

            Try
                If CType(item1, taghir_groh_dasteh_grid).button_enteghal.Name > "" Then
                    If CType(item1, taghir_groh_dasteh_grid).me_entekhab = "ok" Then
                        kodeh_jadid_dasteh = CType(item1, taghir_groh_dasteh_grid).kod_groh_dasteh
                        Exit For
                    End If

                End If
            Catch ex As Exception

            End Try

        Next
        For Each item1 In s_bar.Children

            Try
                If CType(item1, taghir_groh_dasteh_grid).button_enteghal.Name > "" Then
                    If kodeh_jadid_dasteh = CType(item1, taghir_groh_dasteh_grid).kod_groh_dasteh Then

                    Else

                        Try
                            Dim gride As DevExpress.Xpf.Grid.GridControl = CType(item1, taghir_groh_dasteh_grid).grid


                            For jj As Integer = 0 To gride.VisibleRowCount - 1

                                If gride.GetCellValue(jj, "entekhab").ToString = "1" Then
                                    Dim kodeh_full As String = gride.GetCellValue(jj, "full_kod").ToString()
                                    ' Here the first three characters are taken ("ABCDEFGHI" gives
                                    ' "ABC"), and the argument order differs: full code, these
                                    ' characters, then the target code.
                                    kodeh_entekhabi_dasteh = Mid(gride.GetCellValue(jj, "full_kod").ToString, 1, 3)
                                    Try
                                        takdata_execute_table.tak_Data("exec dbo.taghir_groh_dasteh '" + Replace(kodeh_full, "'", "''") + "','" + Replace(kodeh_entekhabi_dasteh, "'", "''") + "','" + Replace(kodeh_jadid_dasteh, "'", "''") + "'")
                                    Catch ex As Exception
                                        module_payamha.msgbox1(ex.Message, "", 1)
                                    End Try
                                End If

                            Next

                        Catch ex As Exception
                            module_payamha.msgbox1(ex.Message, "", 1)
                        End Try
                    End If


                End If
            Catch ex As Exception

            End Try

        Next

        new_data()
    End Sub
    Private Sub image_backup_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_backup.MouseDown
        Dim xmsgbox As Integer = module_payamha.msgbox_hazf("آیا مایلید بک آپ گرفته شود ؟ ", 4, "دریافت بک آپ")
        ' Any result other than 6 cancels the backup.
        If xmsgbox <> 6 Then
            Exit Sub

        End If
        Dim hh As New WaitWind
        Dim datec As New Class_date
        Dim da_t As DateTime = DateTime.Now()

        Dim _tarikh As String = datec.t_f_tarikh_max(da_t)

        ' Spaces become underscores, colons are removed and slashes become underscores, so the
        ' date text can sit in a file name.
        _tarikh = Replace(_tarikh, " ", "_")
        _tarikh = Replace(_tarikh, ":", "")
        _tarikh = Replace(_tarikh, "/", "_")
        Dim curFolder As String
        Try
            ' Looks up the server-side path of the current database's .mdf file.
            curFolder = takdata_execute_table.tak_Data(" SELECT top 1 physical_name AS current_file_location FROM sys.master_files  where CHARINDEX('" + Replace(test_database.name_file, "'", "''") + "'+ '.mdf' ,physical_name)>0 ")
            Dim iin As Integer = InStr(curFolder.ToLower, "datamodel")
            ' Keeps the text before the separator that precedes datamodel: for
            ' D:\app\datamodel\x.mdf, iin is 8 and Mid(…,1,6) gives D:\app. If datamodel is
            ' absent, iin is 0, the negative length throws, and the Catch falls back to the
            ' process's current directory.
            curFolder = Mid(curFolder, 1, iin - 2)
        Catch ex As Exception
            curFolder = CurDir()
        End Try
        Try
            ' The backup file goes into a backup subfolder of that path, named from the date text
            ' and the database name. Closing brackets are doubled inside the bracketed name and
            ' quotes inside the literals. Any failure shows a generic error message instead of the
            ' exception text.
            takdata_execute_table.sqlExecute_time("USE [master]  BACKUP DATABASE [" + Replace(test_database.name_file, "]", "]]") + "] TO  DISK = N'" + Replace(curFolder, "'", "''") + "\backup\file_backup" + _tarikh + "_" + Replace(test_database.name_file, "'", "''") + ".MDF.bak ' WITH NOFORMAT, NOINIT,  NAME = N'" + Replace(curFolder, "'", "''") + "\backup\file_backup" + _tarikh + " Backup', SKIP, NOREWIND, NOUNLOAD,  STATS = 10")
            module_payamha.msgbox1("عملیات تهیه  بک آپ با موفقیت انجام شد", "", 0)

        Catch ex As Exception
            module_payamha.msgbox1("مشکل در بک آپ گیری اطلاعات ", "", 1)
        End Try

    End Sub

    Private Sub image_exit_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub

    Private Sub button_dasteh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_dasteh.Click
        ' Toggles between the two modes, and any value other than 1 becomes 1; the caption is then
        ' updated and the panel rebuilt for the new mode.
        If _noe = 1 Then
            _noe = 2
        Else
            _noe = 1
        End If

        If _noe = 1 Then
            button_dasteh.Content = "جابجائی کالا در دسته ها"
        Else
            button_dasteh.Content = "جابجائی کالا در گروه ها"
        End If
        new_data()
    End Sub
End Class
