Imports System.Windows

''' <summary>
''' A contract payment split for the tax office: the callers give the net amount (the payment
''' without value added tax and levy), its date and description; the tax and the levy are the
''' net amount times the rates in options (daraei_maliat, daraei_avarez), and their sum is the
''' amount paid. Shown in a Win_Nemoneh window.
''' </summary>
Public Class ghardad_pardakht_form

    Public Property ril_na_khales As Double
    Public Property tarikhpardakht As String = ""
    Public Property sharh_pardakht As String = ""

    Sub New()
        InitializeComponent()
        Me.Uid = "سایر دریافت ها و پرداختها"
    End Sub

    Private Sub ghardad_pardakht_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim nerkh_maliat As Double = num(tak_Data("select isnull(daraei_maliat, 0.06) FROM options"))
        Dim nerkh_avarez As Double = num(tak_Data("select isnull(daraei_avarez, 0.3) FROM options"))
        Dim maliat As Double = round_adad(ril_na_khales * nerkh_maliat)
        Dim avarez As Double = round_adad(ril_na_khales * nerkh_avarez)
        lab_tarikh.Content = tarikhpardakht
        lab_sharh.Text = sharh_pardakht
        lab_ril_na_khales.Content = Format(ril_na_khales, "#,##0")
        lab_titr_maliat.Content = "مالیات بر ارزش افزوده (" & nerkh_maliat * 100 & "%)"
        lab_maliat.Content = Format(maliat, "#,##0")
        lab_titr_avarez.Content = "عوارض (" & nerkh_avarez * 100 & "%)"
        lab_avarez.Content = Format(avarez, "#,##0")
        lab_jam.Content = Format(ril_na_khales + maliat + avarez, "#,##0")
    End Sub
End Class
