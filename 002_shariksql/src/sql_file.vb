''' <summary>
''' Maps a short name to the text of an embedded project resource so callers can fetch a stored
''' script by name. Its one method keeps no state: each call picks at most one resource through a
''' Select Case and returns that string.
''' </summary>
Public Class sql_file
    Function resors_file_to_string(ByVal name_sql As String) As String
        ' Starting empty means any name not listed below comes back as an empty string rather than
        ' Nothing.
        Dim sql_file As String = ""

        ' Each case matches the whole name, so a name must equal one listed here to return
        ' anything.
        Select Case name_sql
            Case "barkod"
                sql_file = My.Resources.barkod
            Case "barkod_entekhabi"
                sql_file = My.Resources.barkod_entekhabi
            Case "bazsazi_amval"
                sql_file = My.Resources.bazsazi_amval
            Case "bazsazi_bank"
                sql_file = My.Resources.bazsazi_bank
            Case "bazsazi_bank11"
                sql_file = My.Resources.bazsazi_bank11
            Case "bazsazi_bank12"
                sql_file = My.Resources.bazsazi_bank12
            Case "bazsazi_bank13"
                sql_file = My.Resources.bazsazi_bank13
            Case "bazsazi_bank2"
                sql_file = My.Resources.bazsazi_bank2
            Case "bazsazi_bank3"
                ' This case returns a piece of the resource instead of the whole of it.
                Dim iran_bank As String = My.Resources.bazsazi_bank3
                ' Mid counts from 1, so this takes only the 191st character; if the resource is
                ' shorter, Mid returns an empty string here.
                Dim first_part As String = Mid(iran_bank, 191, 1)
                ' This takes up to four characters from position 692, fewer if the resource ends
                ' sooner.
                Dim second_part As String = Mid(iran_bank, 692, 4)
                ' The result is at most five characters: one from the first slice followed by four
                ' from the second.
                sql_file = first_part + second_part
            Case "bazsazi_bank4"
                sql_file = My.Resources.bazsazi_bank4
            Case "bazsazi_hoghogh"
                sql_file = My.Resources.bazsazi_hoghogh
            Case "bimeh"
                sql_file = My.Resources.bimeh
            Case "daraei_daftar"
                sql_file = My.Resources.daraei_daftar
            Case "daraei_daftar_a"
                sql_file = My.Resources.daraei_daftar_a
            Case "daraei_gozaresh_fasli"
                sql_file = My.Resources.daraei_gozaresh_fasli
            Case "daraei_hoghogh"
                sql_file = My.Resources.daraei_hoghogh
            Case "daraei_hoghogh_new"
                sql_file = My.Resources.daraei_hoghogh_new
            Case "daraei_mdb"
                sql_file = My.Resources.daraei_mdb
            Case "daraei_mdb_1396"
                sql_file = My.Resources.daraei_mdb_1396
            Case "dastrasi_mdb_file"
                sql_file = My.Resources.dastrasi_mdb_file
            Case "enteghal_mandeh_be_doreh_bad"
                sql_file = My.Resources.enteghal_mandeh_be_doreh_bad
            Case "fehrest_kala"
                sql_file = My.Resources.fehrest_kala
            Case "insert_kala_from_excel"
                sql_file = My.Resources.insert_kala_from_excel
            Case "insert_ashkhas_from_excel"
                sql_file = My.Resources.insert_ashkhas_from_excel
            Case "moghayerat_bank"
                sql_file = My.Resources.moghayerat_bank
            Case "sanad_sood_zian"
                sql_file = My.Resources.sanad_sood_zian
            Case "sharik"
                sql_file = My.Resources.sharik
            Case "SQLQuery2"
                sql_file = My.Resources.SQLQuery2
            Case "traznameh"
                sql_file = My.Resources.traznameh
            Case "insert_coding_from_excel"
                sql_file = My.Resources.insert_coding_from_excel
            Case "bank_to_bank"
                sql_file = My.Resources.bank_to_bank
            Case "bazsazi_bank_201"
                sql_file = My.Resources.bazsazi_bank_201
            Case "sanad_frosh_froshgahi"
                sql_file = My.Resources.sanad_frosh_froshgahi
            Case "delete_all_bank"
                sql_file = My.Resources.delete_all_bank
            Case "bazsazi_bank_jadid_1"
                sql_file = My.Resources.bazsazi_bank_jadid_1

            ' Unknown names fall through with no action, leaving sql_file empty.
            Case Else
        End Select

        ' Callers get an empty string for unknown names, so they need to check for it before
        ' running the text.
        Return sql_file
    End Function
End Class
