Imports System.Data.SqlClient
Imports DevExpress.Xpf.Editors

''' <summary>
''' جعبه ورود تعداد. text_asli holds the pieces; when the item's unit has a carton size
''' (vahed_meghdari.tedad_kol above 1) text_karton beside it takes the cartons, and EditValue is
''' cartons × tedad_kol + pieces, rounded to the decimals of mask ("n0", "n3").
''' </summary>
Partial Public Class karton_adad

    Private _mask As String = "n0"
    Private _kod_kala As String = ""
    Private _tedad_kol As Double
    Private _num_focus As Integer
    Private _int_visible As Visibility = Visibility.Visible

    Public Property MaxValue As Double = Double.MaxValue
    Public Property MinValue As Double = Double.MinValue

    Public Sub New()
        InitializeComponent()
        mask = _mask
    End Sub

    ''' <summary>The number format of the box, "n0" for whole numbers, "n3" for three decimals.</summary>
    Public Property mask As String
        Get
            Return _mask
        End Get
        Set(value As String)
            _mask = If(value, "n0")
            text_asli.MaskType = MaskType.Numeric
            text_asli.Mask = _mask
            text_asli.MaskUseAsDisplayFormat = True
        End Set
    End Property

    ''' <summary>The quantity: cartons × tedad_kol + pieces.</summary>
    Public Property EditValue As Double
        Get
            Return karton_adad_hesab.jam_tedad(text_karton.Text, text_asli.Text, _tedad_kol, _mask)
        End Get
        Set(value As Double)
            text_karton.Text = ""
            text_asli.EditValue = value
        End Set
    End Property

    ''' <summary>The typed pieces, or the whole quantity when cartons are typed too.</summary>
    Public Property Text As String
        Get
            If karton_adad_hesab.adad(text_karton.Text, _mask) = 0 Then Return text_asli.Text
            Return Convert.ToString(EditValue)
        End Get
        Set(value As String)
            text_karton.Text = ""
            text_asli.Text = value
        End Set
    End Property

    ''' <summary>The item whose unit gives the carton size.</summary>
    Public Property kod_kala As String
        Get
            Return _kod_kala
        End Get
        Set(value As String)
            _kod_kala = If(value, "")
            Dim t As DataTable = takdata_execute_table.databasetable("SELECT isnull(v.tedad_kol,0) FROM dbo.kala k LEFT OUTER JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari WHERE k.full_kod = @kod", New SqlParameter("@kod", _kod_kala))
            _tedad_kol = 0
            If t.Rows.Count > 0 AndAlso IsNumeric(t.Rows(0)(0)) Then _tedad_kol = CDbl(t.Rows(0)(0))
            namayesh_karton()
        End Set
    End Property

    ''' <summary>Pieces in one carton of the item (0 when the unit has none).</summary>
    Public ReadOnly Property tedad_kol As Double
        Get
            Return _tedad_kol
        End Get
    End Property

    ''' <summary>1 while the pieces box has the focus, 2 while the cartons box has it, else 0.</summary>
    Public ReadOnly Property num_focus As Integer
        Get
            Return _num_focus
        End Get
    End Property

    ''' <summary>Collapsed keeps the cartons box hidden whatever the item.</summary>
    Public Property int_visible As Visibility
        Get
            Return _int_visible
        End Get
        Set(value As Visibility)
            _int_visible = value
            namayesh_karton()
        End Set
    End Property

    Private Sub namayesh_karton()
        If _tedad_kol > 1 AndAlso _int_visible = Visibility.Visible Then
            text_karton.Visibility = Visibility.Visible
        Else
            text_karton.Text = ""
            text_karton.Visibility = Visibility.Collapsed
        End If
    End Sub

    Protected Overrides Sub OnGotKeyboardFocus(e As KeyboardFocusChangedEventArgs)
        MyBase.OnGotKeyboardFocus(e)
        If e.NewFocus Is Me Then text_asli.Focus()
    End Sub

    Private Sub text_asli_GotFocus(sender As Object, e As RoutedEventArgs) Handles text_asli.GotFocus
        _num_focus = 1
    End Sub

    Private Sub text_karton_GotFocus(sender As Object, e As RoutedEventArgs) Handles text_karton.GotFocus
        _num_focus = 2
    End Sub

    Protected Overrides Sub OnIsKeyboardFocusWithinChanged(e As DependencyPropertyChangedEventArgs)
        MyBase.OnIsKeyboardFocusWithinChanged(e)
        If Not CBool(e.NewValue) Then _num_focus = 0
    End Sub

    ''' <summary>Enter in the cartons box goes on to the pieces box.</summary>
    Private Sub text_karton_KeyDown(sender As Object, e As KeyEventArgs) Handles text_karton.KeyDown
        If e.Key = Key.Enter Then
            text_asli.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>A number outside MinValue..MaxValue is not taken.</summary>
    Private Sub text_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles text_asli.EditValueChanging, text_karton.EditValueChanging
        Dim n As Double = karton_adad_hesab.adad(Convert.ToString(e.NewValue), _mask)
        If n > MaxValue OrElse n < MinValue Then e.IsCancel = True
    End Sub
End Class

''' <summary>The arithmetic of karton_adad, apart from the screen.</summary>
Public Module karton_adad_hesab

    ''' <summary>
    ''' The number in matn (Persian or Latin digits, group separators allowed), rounded to the
    ''' decimals of mask: "n0" gives a whole number, "n3" three decimals. Empty or not a number: 0.
    ''' </summary>
    Public Function adad(matn As String, mask As String) As Double
        If matn Is Nothing Then Return 0
        Dim s As String = matn.Trim()
        Dim farsi As String = "۰۱۲۳۴۵۶۷۸۹"
        Dim arabi As String = "٠١٢٣٤٥٦٧٨٩"
        For i As Integer = 0 To 9
            s = s.Replace(farsi(i), CChar(CStr(i))).Replace(arabi(i), CChar(CStr(i)))
        Next
        Dim nf As Globalization.NumberFormatInfo = Globalization.CultureInfo.CurrentCulture.NumberFormat
        s = s.Replace("٫", ".").Replace("٬", "")
        If nf.NumberGroupSeparator <> "" AndAlso nf.NumberGroupSeparator <> "." Then s = s.Replace(nf.NumberGroupSeparator, "")
        If nf.NumberDecimalSeparator <> "" AndAlso nf.NumberDecimalSeparator <> "." Then s = s.Replace(nf.NumberDecimalSeparator, ".")
        s = s.Replace(",", "")
        Dim n As Double
        If Not Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, n) Then Return 0
        Return Math.Round(n, ashar(mask), MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>cartons × tedad_kol + pieces, rounded to the decimals of mask.</summary>
    Public Function jam_tedad(karton As String, joz As String, tedad_kol As Double, mask As String) As Double
        Dim k As Double = If(tedad_kol > 1, adad(karton, "n0"), 0)
        Return Math.Round(k * tedad_kol + adad(joz, mask), ashar(mask), MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>The decimals a mask such as "n3" asks for (0 when it names none).</summary>
    Private Function ashar(mask As String) As Integer
        Dim d As Integer
        If mask IsNot Nothing AndAlso mask.Length > 1 AndAlso Integer.TryParse(mask.Substring(1), d) Then Return Math.Min(d, 15)
        Return 0
    End Function
End Module
