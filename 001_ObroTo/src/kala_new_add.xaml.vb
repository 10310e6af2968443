''' <summary>
''' Window that adds new rows to the kala table, based on an existing one. The caller sets namekala
''' and kodkala before the window loads, and the window closes if kodkala is empty. The user types
''' entries in the grid's name_new column. Each edit previews the full name in the name column: the
''' label text, "(", the text_pasvand suffix, the entry, then ")". button_1 inserts one kala row for
''' each non-empty entry, using group ids from kodkala and the source row's vahed_meghdari, then
''' fills any empty full_kod and closes.
''' </summary>
Class kala_new_add
    Dim _namekala As String = ""
    Property namekala As String
        Get
            Return _namekala
        End Get
        Set(value As String)
            _namekala = value
            ' InStr is 1-based and returns 0 when there is no "(", so i is then -1. For "AB(x)" it
            ' is 2 and the label shows "AB". A "(" in the first position gives 0 and also takes
            ' the Else branch.
            Dim i = InStr(_namekala, "(") - 1
            If i > 0 Then
                lab_name.Content = Strings.Left(_namekala, i)
            Else
                lab_name.Content = _namekala + " "
            End If

        End Set
    End Property
    Dim _kodkala As String = ""
    Property kodkala As String
        Get
            Return _kodkala
        End Get
        Set(value As String)
            _kodkala = value
        End Set
    End Property
    Dim _noe As Integer = 0
    Property noe As Integer
        Get
            Return _noe
        End Get
        Set(value As Integer)
            _noe = value
        End Set
    End Property
    Public Sub New()

        InitializeComponent()
        Me.Uid = "تعریف کالا"
    End Sub

    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        If _kodkala = "" Then
            Close()
        End If
        ' One blank row gives the user a place to type. name_new is the edited column and name
        ' holds the preview.
        grid.ItemsSource = databasetable("select '' as name_new,'' as name")
        grid.Focus()
    End Sub

    Private Sub grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles grid.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
        If e.Key = Key.Delete Then
            ' A deleted row is no longer visible, so button_1_Click does not insert it.
            view.DeleteRow(view.FocusedRowHandle)
        End If
    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        Try
            ' Clearing a cell leaves e.Value as Nothing. ToString then throws, the empty Catch
            ' swallows it, and the preview stays unchanged.
            Dim value As String = e.Value.ToString
            Dim row = e.RowHandle
            If e.Column.FieldName = "name_new" Then
                grid.SetCellValue(row, "name", (lab_name.Content.ToString + "(" + text_pasvand.Text) + value + ")")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub view_CellValueChanging(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanging

    End Sub

    Private Sub button_1_Click(sender As Object, e As RoutedEventArgs) Handles button_1.Click
        Dim namekala = _namekala
        Dim kodkala = _kodkala
        Dim pasvand = text_pasvand.Text
        For i = 0 To grid.VisibleRowCount - 1
            Try
                ' This is the same prefix rule as the namekala setter. Without a "(", the trailing
                ' space separates the name from "(".
                Dim j = InStr(namekala, "(") - 1
                Dim kala As String
                If j > 0 Then
                    kala = Strings.Left(namekala, j)
                Else
                    kala = namekala + " "
                End If
                ' If the cell holds no value, ToString throws and the outer empty Catch skips this
                ' row.
                Dim rpesh As String = grid.GetCellValue(i, "name_new").ToString
                ' This is a string comparison: any non-empty entry sorts above "", so blank rows
                ' are skipped.
                If rpesh > "" Then
                    Dim rvmg = tak_Data("select vahed_meghdari from kala where full_kod='" + Replace(kodkala, "'", "''") + "'")
                    ' The first three characters of kodkala give groh_kala_id and the next three
                    ' give dasteh_kala_id. kala_id is one more than the highest kala_id below
                    ' 999999000 for that pair, or 1 if none exists. For example, kodkala "001002…"
                    ' with a current maximum of 14 gets kala_id 15.
                    Dim sql As String = "insert into kala ( groh_kala_id,dasteh_kala_id,kala_id,vahed_meghdari,name) " + _
                        " VALUES ('" + Replace(Strings.Left(kodkala, 3), "'", "''") + "','" + Replace(Right(Strings.Left(kodkala, 6), 3), "'", "''") + "',(select isnull((select max(convert(int,kala_id))+1 from kala where kala_id<999999000 " + _
                        " and  groh_kala_id ='" + Replace(Strings.Left(kodkala, 3), "'", "''") + "' and  dasteh_kala_id ='" + Replace(Right(Strings.Left(kodkala, 6), 3), "'", "''") + "' ),1))" + _
                        " ,'" + Replace(rvmg, "'", "''") + "',N'" + Replace(kala, "'", "''") + "'+'('+N'" + Replace(pasvand, "'", "''") + "'+N'" + Replace(rpesh, "'", "''") + "'+')')"
                    Try
                        ' tak_Data, unlike sqlExecute, lets a failed insert reach the Catch.
                        tak_Data(sql)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        ' Exit Sub keeps the window open. Rows already inserted remain, later rows
                        ' are not tried, and full_kod is not filled for this row.
                        Exit Sub
                    End Try
                End If
            Catch ex As Exception
            End Try
            ' This runs after every row, including skipped ones, and builds the 16-character
            ' full_kod for any row missing one. For example, groh 1, dasteh 2 and kala_id 15 give
            ' "0010020000000015".
            sqlExecute("update kala  set full_kod= (CONVERT([nvarchar](16),(format(CONVERT([int],[groh_kala_id]),'000')+format(CONVERT([int],[dasteh_kala_id]),'000'))+format(CONVERT([int],[kala_id]),'0000000000'))) where  isnull(full_kod,'')=''")
        Next
        Close()
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub
End Class
