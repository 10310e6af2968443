' Shows a help PDF chosen by a screen caption. The constructor builds the designer controls. It
' then turns the caption passed in into a PDF base name through a chain of exact string
' comparisons. Finally it points PdfViewer1 at that file under the DataModel folder of
' server_dir(). Any exception while choosing or loading the file is caught and reported through
' msgbox1 instead of reaching the caller.
Imports sharik_sql.modules

Public Class help1

    ''' <summary>
    ''' name is the visible Persian caption of the screen asking for help. It is compared exactly,
    ''' so any difference in spacing, slashes or letters falls through to the default page.
    ''' </summary>
    Sub New(ByVal name As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try


            ' Captions with no match, including Nothing, keep this main-menu page. Each If below
            ' is independent, so a later match would overwrite an earlier one. As written the
            ' captions are distinct, so at most one branch assigns.
            Dim page_name As String = "menu"
            If name = "خرید" Then
                page_name = "kharid"
            End If
            If name = "فروش" Then
                page_name = "frosh"
            End If

            If name = "گزارش های جامع مدیریتی" Then
                page_name = "gozaresh_jameh_modirati"
            End If
            ' This sets the same value as the default, so for this caption the result does not
            ' depend on the initial assignment above.
            If name = "منوی اصلی" Then
                page_name = "menu"
            End If
            If name = "مصرف" Then
                page_name = "tolid"
            End If
            If name = "اسناد حسابداری" Then
                page_name = "asnad_hesabdari"
            End If
            If name = "سند حسابداری" Then
                page_name = "sanad_hesabdari"
            End If
            If name = "دریافت ها" Then
                page_name = "daryaftha"
            End If
            If name = "پرداخت ها" Then
                page_name = "pardakhtha"
            End If
            If name = "تعریف کالا" Then
                page_name = "tarif_kala"
            End If
            If name = "خرید جواهر" Then
                page_name = "kharid_javaher"
            End If
            If name = "ساخت جواهر" Then
                page_name = "sakht_javaher"
            End If
            If name = "اطلاعات اولیه اشخاص و شرکتها" Then
                page_name = "etelaat_ashkhas"
            End If
            If name = "دفاتر حساب" Then
                page_name = "dafater_hesab"
            End If
            If name = "دفتر حساب" Then
                page_name = "daftar_hesab"
            End If
            If name = "اسناد دریافتی نزد صندوق / نزد بانک / وصول شده" Then
                page_name = "asnad_nazd_sandogh"
            End If
            If name = "چکهای پرداختنی" Then
                page_name = "chekhaye_pardakhti"
            End If
            If name = "تراز ماهیانه حساب ها" Then
                page_name = "traz"
            End If
            If name = "بهای تمام شده تولید" Then
                page_name = "form_ght_tolid"
            End If
            If name = "موجودی اول دوره" Then
                page_name = "mojodi_aval_doreh"
            End If
            If name = "گالری" Then
                page_name = "galeri"
            End If
            If name = "سرفصل های حساب ها" Then
                page_name = "sarfasl_hesab"
            End If
            If name = "تعریف حسابها و هزینه های تفصیلی" Then
                page_name = "tarif_hesab_tafzili"
            End If
            If name = "قیمت گذاری فروش" Then
                page_name = "ghimat_gozari_frosh"
            End If
            If name = "کارت کالا" Then
                page_name = "kart_kala"
            End If
            If name = "موجودی انبارها" Then
                page_name = "mojodi_anbar"
            End If
            If name = "قرارداد های شرکاء" Then
                page_name = "gharardad_sharik"
            End If
            If name = "قرارداد های خرید و فروش" Then
                page_name = "gharardad_kharid_frosh"
            End If
            If name = "خدمات و پشتیبانی سیستم" Then
                page_name = "khadamat_poshtibani"
            End If
            If name = "سیستم" Then
                page_name = "system_sharik"
            End If
            If name = "مدل های چاپ فاکتور فروش" Then
                page_name = "model_chap_faktor_frosh"
            End If
            If name = "هایپر/رستوران/فست فود" Then
                page_name = "hyper"
            End If
            ' Worked example: the gallery caption sets page_name to galeri, giving server_dir()
            ' followed by \DataModel\galeri.pdf. Each page_name must match the base name of a PDF
            ' in that folder. If this assignment throws, control goes to the Catch below.
            PdfViewer1.DocumentFilePath = server_dir() & "\DataModel\" & page_name & ".pdf"
        Catch ex As Exception
            ' After the message the constructor returns normally, so the control is still created,
            ' with a viewer that has no document loaded.
            msgbox1("فایل راهنما در فولدر  DataModel  پیدا نشد ", "", 1)
        End Try
    End Sub

End Class
