' Validates a party's economic code and its national code or national ID, returning the text
' "True" when the checks pass and a Persian message otherwise. cotrol_daraei picks checks by type:
' type 1 uses TFNCheck and ValidateNIN, while types 2 and 3 use TINCheck and the checksum in
' cotrol_shenase_meli. Each failure overwrites the message, so only the last failing check is
' reported, and any exception yields a generic message.
Imports Microsoft.Win32
Imports Intek.PcPosLibrary
Imports System.Windows.Controls

Module Module_daraei

    Public Function cotrol_daraei(ByVal noe As Integer, ByVal kod_shenase_meli As String, ByVal kod_eghtesadi As String) As String
        Dim noe_txt As String = "True"
        Dim shenase_meli_malc As String
        Dim Vat As TFMCheck.Control
        ' This message survives because both codes are then blanked below and no check runs.
        If num(kod_shenase_meli) = 0 And num(kod_eghtesadi) = 0 Then
            noe_txt = "هیچ کدی وارد نشده است"
        End If
        If num(noe) = 0 Then
            noe = 1
        End If
        If num(kod_shenase_meli) = 0 Then
            kod_shenase_meli = ""
        End If
        If num(kod_eghtesadi) = 0 Then
            kod_eghtesadi = ""
        End If
        shenase_meli_malc = ""
        Dim Nationality_Code = kod_shenase_meli
        ' An 11-character id goes to the legal-entity checks and skips the national-code checks;
        ' an id of any other length stays in Nationality_Code.
        If Len(kod_shenase_meli) = 11 Then
            shenase_meli_malc = kod_shenase_meli
            Nationality_Code = ""
        End If


        Try
            If noe = 1 Then
                If kod_eghtesadi > "" Then
                    Vat = New TFMCheck.Control
                    If Vat.TFNCheck(kod_eghtesadi) = False Then
                        noe_txt = "کد اقتصادی معتبر نیست"
                    End If
                End If
                If Nationality_Code > "" Then
                    Dim k As Boolean
                    If Nationality_Code = "1111111111" Or Nationality_Code = "2222222222" Or Nationality_Code = "3333333333" Or Nationality_Code = "4444444444" Or Nationality_Code = "5555555555" Or Nationality_Code = "6666666666" Or Nationality_Code = "7777777777" Or Nationality_Code = "8888888888" Or Nationality_Code = "9999999999" Or Nationality_Code = "0000000000" Then
                        k = True
                    End If
                    Dim NIC As SabteAhvalLibrary.SabteAhval = New SabteAhvalLibrary.SabteAhval
                    ' Or evaluates both sides, so ValidateNIN always runs; either a failed
                    ' validation or the repeated-digit flag gives the error.
                    If SabteAhvalLibrary.SabteAhval.ValidateNIN(Nationality_Code) = False Or k = "True" Then
                        noe_txt = "کد ملی معتبر نیست"
                    End If
                End If
                ' For type 1 an 11-character id is always rejected, without trying the checksum.
                If shenase_meli_malc > "" Then
                    noe_txt = "شناسه ملی معتبر نیست"
                End If
            End If

            If noe = 2 Or noe = 3 Then
                If kod_eghtesadi > "" Then
                    Dim Vat2 = New TFMCheck.Control
                    If Vat2.TINCheck(kod_eghtesadi) = False Then
                        noe_txt = "کد اقتصادی معتبر نیست"
                    End If
                End If
                If Nationality_Code > "" Then
                    ' Types 2 and 3 reject any id whose length is not 11.
                    noe_txt = "کد ملی معتبر نیست"
                End If
                If shenase_meli_malc > "" Then
                    If cotrol_shenase_meli(shenase_meli_malc) = False Then
                        noe_txt = "شناسه ملی معتبر نیست"
                    End If
                End If
            End If

        Catch ex As Exception
            noe_txt = "مشکل در اطلاعات"
        End Try
        Return noe_txt
    End Function
    Public Function cotrol_shenase_meli(ByVal shenase_meli As String) As Boolean
        Try
            If Len(shenase_meli) <> 11 Then
                Return False
            End If

            ' Each character converts implicitly to Integer; a non-digit throws, and the Catch
            ' returns False.
            Dim d(10) As Integer : For i As Integer = 0 To 10 : d(i) = Mid(shenase_meli, i + 1, 1) : Next

            ' z, the tenth digit plus 2, is added to each of the first ten digits before they are
            ' weighted 29, 27, 23, 19, 17, repeated.
            Dim z As Integer = d(9) + 2
            Dim s As Integer = ((d(0) + z) * 29 + (d(1) + z) * 27 + (d(2) + z) * 23 + (d(3) + z) * 19 + _
                               (d(4) + z) * 17 + (d(5) + z) * 29 + (d(6) + z) * 27 + (d(7) + z) * 23 + _
                               (d(8) + z) * 19 + (d(9) + z) * 17)

            Dim r As Integer = Int(s / 11)
            ' s - r * 11 is s mod 11. Example: a 1 followed by nine zeros gives z = 2, s = 489, r
            ' = 44 and remainder 5, so the id passes only with last digit 5. A remainder of 10
            ' never matches a digit.
            If s - r * 11 = d(10) Then
                Return True
            End If

            Return False
        Catch
            Return False
        End Try
    End Function
End Module
