' Turns tile keys of the form "Tite_<number>" into the Persian titles shown for menu entries, and
' picks which sales screen to create. select_menu writes its title into the shared Uid_select and
' returns nothing, while name_tite writes into the shared name_select and also returns it. The two
' tables overlap but differ: name_tite knows more keys and gives other titles for some shared
' ones. frosh_select reads the shared settings noe_hesabdari and noe_faaliat, which must already
' be set, to choose one of three sales controls.
Imports System.Windows.Controls

''' <summary>
''' The WPF Controls namespace is imported for the UserControl type that frosh_select declares and
''' returns.
''' </summary>
Module Module_menu_select
   
    ''' <summary>
    ''' Looks the key up in a fixed table and stores the matching title in the module-level
    ''' Uid_select; nothing is returned, so the caller reads Uid_select afterwards. Example:
    ''' select_menu("Tite_102") leaves Uid_select holding the purchase title "خرید".
    ''' </summary>
    Sub select_menu(ByVal value As String)
        ' Matching is on the whole string; keys that only name_tite lists, such as Tite_207 or
        ' Tite_409, fall to Case Else here.
        Select Case value
            Case "Tite_101"
                Uid_select = "فروش"
            Case "Tite_1013"
                Uid_select = "سفارشات"
            Case "Tite_10032"
                Uid_select = "حواله انبار مصرفی"
            Case "Tite_10036"
                Uid_select = "رسید انبار"
            Case "Tite_1011"
                Uid_select = "تولید"
            Case "Tite_1014"
                Uid_select = "پروژه"
            Case "Tite_1012"
                Uid_select = "جابجائی بین انبارها"
            Case "Tite_102"
                Uid_select = "خرید"
            Case "Tite_10003"
                Uid_select = "خرید جواهر"
            Case "Tite_10033"
                Uid_select = "ساخت جواهر"
            Case "Tite_10034"
                Uid_select = "تبادلات طلا با ریال"
            Case "Tite_104"
                Uid_select = "دریافت ها"
            Case "Tite_105"
                Uid_select = "پرداخت ها"
            Case "Tite_106"
                Uid_select = "سایر دریافت ها و پرداختها"
            Case "Tite_107"
                Uid_select = "حقوق و دستمزد"
            Case "Tite_108"
                Uid_select = "اموال و دارائیها"
            Case "Tite_109"
                Uid_select = "خدمات سردخانه ای"
            Case "Tite_201"
                Uid_select = "اسناد حسابداری"
            Case "Tite_202"
                Uid_select = "دفاتر حساب"
            Case "Tite_203"
                Uid_select = "موجودی انبارها"
            Case "Tite_2033"
                Uid_select = "موجودی انبارهای طلا"
            Case "Tite_206"
                Uid_select = "چکهای پرداختنی"
            Case "Tite_205"
                Uid_select = "کارت کالا"
            Case "Tite_204"
                Uid_select = "اسناد دریافتی نزد صندوق / نزد بانک / وصول شده"
            Case "Tite_210"
                Uid_select = "قطعی کردن طلای شرطی"
            Case "Tite_211"
                Uid_select = "بورس"
            Case "Tite_315"
                Uid_select = "موجودی اول دوره"
            Case "Tite_301"
                Uid_select = "قرارداد های شرکاء"
            Case "Tite_3001"
                Uid_select = "قرارداد های خرید و فروش"
            Case "Tite_302"
                Uid_select = "اطلاعات اولیه اشخاص و شرکتها"
            Case "Tite_303"
                Uid_select = "تعریف کالا"
            Case "Tite_306"
                Uid_select = "قیمت گذاری فروش"
            Case "Tite_304"
                Uid_select = "سرفصل های حساب ها"
            Case "Tite_305"
                Uid_select = "تعریف حسابها و هزینه های تفصیلی"

            Case "Tite_401"
                Uid_select = "گزارش های جامع مدیریتی"
            Case "Tite_4011"
                Uid_select = "گزارش های جامع فروش"
            Case "Tite_408"
                Uid_select = "سفارش خرید"
            Case "Tite_507"
                Uid_select = "مدل های چاپ فاکتور فروش"
            Case "Tite_403"
                Uid_select = "تراز ماهیانه حساب ها"
            Case "Tite_4033"
                Uid_select = "دفتر روزنامه"
            Case "Tite_404"
                Uid_select = "گالری"
            Case "Tite_406"
                Uid_select = "نمودار نقدینگی"
            Case "Tite_407"
                Uid_select = "خلاصه عملیات روزانه"

            Case "Tite_501"
                Uid_select = "خدمات و پشتیبانی سیستم"
            Case "Tite_506"
                Uid_select = "سیستم"
            Case "Tite_426"
                Uid_select = "ترازنامه"
            Case "Tite_4261"
                Uid_select = "گزارش درختی"
            Case "Tite_4262"
                Uid_select = "روند قیمت ها"
            Case "Tite_423"
                Uid_select = "سود و زیان"
            Case "Tite_502"
                Uid_select = "کاربران"
            Case "Tite_503"
                Uid_select = "تغییر کاربر"
            Case "Tite_504"
                Uid_select = "درباره ما"
            Case "Tite_505"
                Uid_select = "یادداشت روزانه"
            ' Any key not listed clears Uid_select to an empty string, so a title from an earlier
            ' call does not linger.
            Case Else
                Uid_select = ""
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same lookup idea as select_menu but on a wider key set, writing the title into the
    ''' module-level name_select and also returning it, so callers may use either.
    ''' </summary>
    Function name_tite(ByVal value As String) As String
        Select Case value
            Case "Tite_101"
                name_select = "فروش"
            Case "Tite_1013"
                name_select = "سفارشات"
            Case "Tite_10032"
                name_select = "حواله انبار مصرفی"
            Case "Tite_10036"
                name_select = "رسید انبار"
            Case "Tite_1011"
                name_select = "تولید"
            Case "Tite_1014"
                name_select = "پروژه"
            Case "Tite_1012"
                name_select = "جابجائی بین انبارها"
            Case "Tite_102"
                name_select = "خرید"
            Case "Tite_10003"
                name_select = "خرید جواهر"
            Case "Tite_10033"
                name_select = "ساخت جواهر"
            Case "Tite_10034"
                name_select = "تبادلات طلا با ریال"
            Case "Tite_104"
                name_select = "دریافت ها"
            Case "Tite_105"
                name_select = "پرداخت ها"
            Case "Tite_106"
                name_select = "سایر دریافت ها و پرداختها"
            Case "Tite_107"
                name_select = "حقوق و دستمزد"
            Case "Tite_108"
                name_select = "اموال و دارائیها"
            Case "Tite_109"
                name_select = "خدمات سردخانه ای"
            Case "Tite_201"
                name_select = "اسناد حسابداری"
            Case "Tite_202"
                name_select = "دفاتر حساب"
            Case "Tite_203"
                name_select = "موجودی انبارها"
            Case "Tite_2033"
                name_select = "موجودی انبارهای طلا"
            Case "Tite_206"
                name_select = "چکهای پرداختنی"
            Case "Tite_205"
                name_select = "کارت کالا"
            Case "Tite_204"
                name_select = "اسناد دریافتی نزد صندوق / نزد بانک / وصول شده"
            ' Tite_207, Tite_208 and Tite_209 have titles only in this table; select_menu gives an
            ' empty string for them.
            Case "Tite_207"
                name_select = "مطالبات شناور"
            Case "Tite_208"
                name_select = "راس گیری"
            Case "Tite_209"
                name_select = "تعهدات شناور"
            Case "Tite_210"
                name_select = "قطعی کردن طلای شرطی"
            Case "Tite_211"
                name_select = "بورس"
            Case "Tite_315"
                name_select = "موجودی اول دوره"
            Case "Tite_301"
                name_select = "قرارداد های شرکاء"
            Case "Tite_3001"
                name_select = "قرارداد های خرید و فروش"
            Case "Tite_302"
                name_select = "اطلاعات اولیه اشخاص و شرکتها"
            Case "Tite_303"
                name_select = "تعریف کالا"
            Case "Tite_306"
                name_select = "قیمت گذاری فروش"
            Case "Tite_304"
                name_select = "سرفصل های حساب ها"
            Case "Tite_305"
                name_select = "تعریف حسابها و هزینه های تفصیلی"
            ' Tite_401 gets a different title here (an invoice print type choice) than in
            ' select_menu (the management reports title), so the two lookups are not
            ' interchangeable for this key.
            Case "Tite_401"
                name_select = "انتخاب نوع چاپ فاکتور"
            Case "Tite_4011"
                name_select = "گزارش های جامع فروش"
            Case "Tite_408"
                name_select = "سفارش خرید"
            Case "Tite_507"
                name_select = "مدل های چاپ فاکتور فروش"
            Case "Tite_403"
                name_select = "تراز ماهیانه حساب ها"
            Case "Tite_4033"
                name_select = "دفتر روزنامه"
            Case "Tite_404"
                name_select = "گالری"
            Case "Tite_405"
                name_select = "مدیریت طلا"
            Case "Tite_406"
                name_select = "نمودار نقدینگی"
            Case "Tite_407"
                name_select = "خلاصه عملیات روزانه"

            ' Keys Tite_409 to Tite_414 and Tite_427 exist only in this table; Tite_413 and
            ' Tite_414 return English titles.
            Case "Tite_409"
                name_select = "گزارشات تلور و تخفیفات"
            Case "Tite_410"
                name_select = "مغایرت بانکی"
            Case "Tite_411"
                name_select = "ارسال اس ام اس"
            Case "Tite_412"
                name_select = "گزارش تفصیل"
            Case "Tite_413"
                name_select = "Sql List"
            Case "Tite_414"
                name_select = "Sql Chart"
            Case "Tite_427"
                name_select = "نسبت های مالی"

            Case "Tite_501"
                name_select = "خدمات و پشتیبانی سیستم"
            ' Select Case takes the first matching Case, so Tite_502 returns this password-change
            ' title rather than the users title listed further down, while select_menu maps the
            ' same key to the users title.
            Case "Tite_502"
                name_select = "تغییر رمز کاربر"
            Case "Tite_506"
                name_select = "سیستم"
            Case "Tite_425"
                name_select = "گزارشات مربوط به دارائی"
            Case "Tite_426"
                name_select = "ترازنامه"
            Case "Tite_4261"
                name_select = "گزارش درختی"
            Case "Tite_4262"
                name_select = "روند قیمت ها"
            Case "Tite_423"
                name_select = "سود و زیان"
            Case "Tite_502"
                name_select = "کاربران"
            Case "Tite_503"
                name_select = "تغییر کاربر"
            Case "Tite_504"
                name_select = "درباره ما"
            Case "Tite_505"
                name_select = "یادداشت روزانه"
            ' Unknown keys reset name_select to an empty string, so the function returns that
            ' rather than the previous title.
            Case Else
                name_select = ""
        End Select
        ' The shared variable is returned right after being set, so name_select and the result
        ' match when the function exits.
        Return name_select
    End Function
    ''' <summary>
    ''' Creates a new sales control on each call, choosing by two module-level settings that must be
    ''' set beforehand. Example: noe_hesabdari = 1 with noe_faaliat = 3 gives frosh_form;
    ''' noe_hesabdari = 1 with noe_faaliat = 5 gives frosh_restoran; noe_hesabdari = 2 gives
    ''' frosh_form_tala whatever noe_faaliat holds.
    ''' </summary>
    Function frosh_select() As UserControl

        ' Typed as the base UserControl so any of the three concrete controls can be returned
        ' through one variable.
        Dim u As UserControl
        ' Only the exact value 1 takes this branch; every other value, including 0, leads to
        ' frosh_form_tala.
        If noe_hesabdari = 1 Then
            ' The cut-off is strict: 4 still gives frosh_form, while 5 or above gives
            ' frosh_restoran.
            If noe_faaliat < 5 Then
                u = New frosh_form
            Else
                u = New frosh_restoran
            End If
        Else
            u = New frosh_form_tala
        End If

        ' Each branch assigns u with New, so the caller gets a newly created control, not one
        ' shared with earlier calls.
        Return u

    End Function
End Module
