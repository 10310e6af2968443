''' <summary>
''' کاشی فاکتور فروش تسویه نشده: date, number, buyer, the items and the balance left to receive.
''' </summary>
Partial Public Class frosh_tasvieh_nashodeh

    Public Sub New(tarikh As String, shomare As String, name As String, text_kol As String, mandeh As String)
        Me.tarikh = tarikh
        Me.shomareh = shomare
        Me.name_kharidar = name
        Me.text_kol = text_kol
        Me.mandeh = If(IsNumeric(mandeh), format_ril(mandeh), mandeh)
        InitializeComponent()
    End Sub

    Public Property tarikh As String
    Public Property shomareh As String
    Public Property name_kharidar As String
    Public Property text_kol As String
    Public Property mandeh As String
End Class
