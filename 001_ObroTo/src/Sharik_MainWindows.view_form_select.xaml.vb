' Opens the screen chosen from a menu label inside the main window. view_form_select takes the
' label and a Type code and works in a fixed order: it records the label in name_form_ejra, drops
' four labels without opening anything, and maps some labels to the permission name they share. It
' then asks dasrasi_user for access and branches on the exact label. Each branch builds the
' matching window, wires its exit, search and navigation controls to handlers of
' Sharik_MainWindows, and passes it to ejra_form with Type. Values declared outside this method
' steer each branch: invoice numbers and name_hesab_daftar are cleared when Type is 1, while
' noe_hesabdari, noe_faaliat and name_sherkat choose between variants of a screen.
Imports DevExpress.Xpf.Controls
Imports WPFToolkit
Imports sharik_sql
Imports System.Data.SqlClient
Imports DMT_CLASSES


Partial Public Class Sharik_MainWindows
    Inherits System.Windows.Window

    ''' <summary>
    ''' Type is passed unchanged to ejra_form. Inside this method its only other use is that the
    ''' value 1 clears the invoice number, invoice date or name_hesab_daftar values named in each
    ''' case before the window is built. Any other Type leaves those values as they are.
    ''' </summary>
    Private Sub view_form_select(ByVal name_form As String, ByVal Type As Integer)
        ' Any exception in the steps below ends in the Catch. This includes one thrown while a
        ' window is constructed, inside ejra_form, or inside the posting routine.
        Try

            ' This exit comes before name_form_ejra is assigned, so an empty label leaves that
            ' value untouched.
            If name_form = "" Then Exit Sub

            ' name_form_ejra is set before the exclusion and permission checks. An excluded or
            ' denied label is still stored here, unlike old_form.
            name_form_ejra = name_form
            ' These four labels return here with no permission check and no window. Or evaluates
            ' every comparison, which costs only four string compares.
            If name_form = "گزارش های جامع مدیریتی" Or name_form = "درباره ما" Or name_form = "تغییر کاربر" Or name_form = "کاربران" Then
                Exit Sub
            End If
            ' name_dasrasi is the name handed to the permission check. It starts as the label
            ' itself and is remapped below so that several screens share one permission entry. For
            ' example, the warehouse receipt label is checked against the sales permission, so a
            ' user who has sales access can open it.
            Dim name_dasrasi = name_form
            If name_form = "صورت حساب" Then name_dasrasi = "صورتحساب اشخاص"
            If name_form = "پروژه" Then name_dasrasi = "تولید"


            ' These four report labels are all checked under one shared permission name, which is
            ' the same string as the label of a later case that only constructs print_sood_zian.
            If name_form = "گزارش درختی" Or name_form = "روند قیمت ها" Or name_form = "کنترل فروش" Or name_form = "بورس" Then
                name_dasrasi = "سود و زیان"
            End If
            ' These five warehouse and order labels are checked under the same permission name
            ' that the sales case uses for itself.
            If name_form = "رسید انبار" Or name_form = "حواله انبار مصرفی" Or name_form = "سفارشات" Or name_form = "جابجائی بین انبارها" Or name_form = "مرجوعی فروش" Then
                name_dasrasi = "فروش"
            End If
            If name_form = "خدمات سردخانه ای" Then
                name_dasrasi = "موجودی انبارها"
            End If

            ' The check uses name_dasrasi, not name_form. Granting or revoking the shared entry
            ' therefore affects every label mapped to it above.
            Dim dasrasi_ok = dasrasi_user.dasrasi_user_form_loaded(name_dasrasi)
            If dasrasi_ok = False Then
                payam_msgbox("کاربر گرامی دسترسی به این قسمت  برای شما تعریف نشده است")
                Exit Sub
            End If
            ' Case Is = compares the whole string for exact equality, so spacing inside a label
            ' matters, for example the slashes in the long cheque label. A label that matches no
            ' case opens nothing and raises no error, and it still reaches the old_form
            ' assignment.
            Select Case name_form
                Case Is = ""
                    Exit Sub

                ' Unlike the other cases, this one uses the existing main_form object instead of
                ' constructing a new window. Its dectop and exit controls are wired to this
                ' window's handlers before ejra_form receives it.
                Case Is = ("منوی اصلی")
                    AddHandler main_form.dectop.MouseDown, AddressOf dectop_MouseDown
                    AddHandler main_form.exit.MouseDown, AddressOf exit_MouseDown
                    ejra_form(main_form, Type)

                Case Is = ("خرید")
                    ' With Type 1 both the purchase invoice number and name_hesab_daftar start
                    ' empty for the new purchase window.
                    If Type = 1 Then shomareh_factor_kharid = ""
                    If Type = 1 Then name_hesab_daftar = ""



                    Dim wait_wind As New WaitWind
                    ' noe_hesabdari 0 picks form_kharid_tala and any nonzero value picks
                    ' form_kharid. The two Ifs are mutually exclusive, so exactly one window is
                    ' built, and both receive the same three handlers.
                    If noe_hesabdari = 0 Then
                        Dim f_kharid As New form_kharid_tala
                        AddHandler f_kharid.image_exit.MouseDown, AddressOf image_exit_MouseDown
                        AddHandler f_kharid.image_search.MouseDown, AddressOf Image_search_MouseDown
                        AddHandler f_kharid.image_frosh1.MouseDown, AddressOf image_frosh1_MouseDown
                        ejra_form(f_kharid, Type)

                    End If
                    If noe_hesabdari <> 0 Then
                        Dim f_kharid As New form_kharid
                        AddHandler f_kharid.image_exit.MouseDown, AddressOf image_exit_MouseDown
                        AddHandler f_kharid.image_search.MouseDown, AddressOf Image_search_MouseDown
                        AddHandler f_kharid.image_frosh1.MouseDown, AddressOf image_frosh1_MouseDown
                        ejra_form(f_kharid, Type)
                    End If


                Case Is = ("فروش")
                    If Type = 1 Then shomareh_factor_frosh = ""
                    If Type = 1 Then name_hesab_daftar = ""
                    ' Sales branches on noe_hesabdari = 1, while purchase branches on zero versus
                    ' nonzero. For example, noe_hesabdari 2 opens form_kharid for purchase but
                    ' frosh_form_tala here.
                    If noe_hesabdari = 1 Then
                        ' noe_faaliat below 5 (including 0 or a negative value) or exactly 9 gives
                        ' frosh_form. Values 5 to 8 and anything from 10 upward give
                        ' frosh_restoran.
                        If noe_faaliat < 5 Or noe_faaliat = 9 Then
                            Dim frosh As New frosh_form
                            AddHandler frosh.image_exit.MouseDown, AddressOf image_exit_MouseDown
                            AddHandler frosh.image_search.MouseDown, AddressOf Image_search_MouseDown
                            AddHandler frosh.image_kharid.MouseDown, AddressOf image_kharid_MouseDown
                            AddHandler frosh.image_marjoe.MouseDown, AddressOf image_marjoe_MouseDown
                            ejra_form(frosh, Type)
                        Else
                            ' frosh_restoran gets no search or purchase image handlers. Instead it
                            ' raises events: exit_karbar_Event has two handlers, which run in the
                            ' order they were added, first namayesh_menu_asli and then
                            ' _user_taghir. payamevent is routed to payam_daryafti.
                            Dim f_frosh As New frosh_restoran
                            AddHandler f_frosh.image_exit.MouseDown, AddressOf image_exit_MouseDown
                            AddHandler f_frosh.exit_karbar_Event, AddressOf namayesh_menu_asli
                            AddHandler f_frosh.exit_karbar_Event, AddressOf _user_taghir
                            AddHandler f_frosh.payamevent, AddressOf payam_daryafti
                            ejra_form(f_frosh, Type)
                        End If
                    Else
                        ' frosh_form_tala receives the same exit, search and purchase handlers as
                        ' frosh_form, but no handler for a marjoe image.
                        Dim frosh_tala As New frosh_form_tala
                        AddHandler frosh_tala.image_exit.MouseDown, AddressOf image_exit_MouseDown
                        AddHandler frosh_tala.image_search.MouseDown, AddressOf image_search_MouseDown
                        AddHandler frosh_tala.image_kharid.MouseDown, AddressOf image_kharid_MouseDown
                        ejra_form(frosh_tala, Type)
                    End If
                Case Is = ("مرجوعی فروش")
                    ' The purchase invoice number is cleared here whatever Type is. When
                    ' noe_hesabdari is 0 no window opens, yet the Select still completes normally.
                    shomareh_factor_kharid = ""
                    If noe_hesabdari <> 0 Then
                        Dim f_marjof As New marjoei_moshtari
                        AddHandler f_marjof.image_exit.MouseDown, AddressOf image_exit_MouseDown
                        AddHandler f_marjof.image_search.MouseDown, AddressOf image_search_MouseDown
                        ejra_form(f_marjof, Type)
                    End If

                Case Is = ("سفارشات")
                    ' Type 1 clears the sales invoice number and name_hesab_daftar. sefareshat is
                    ' wired only to the exit handler.
                    If Type = 1 Then shomareh_factor_frosh = ""
                    If Type = 1 Then name_hesab_daftar = ""
                    Dim fr As New sefareshat
                    AddHandler fr.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(fr, Type)
                Case Is = ("حواله انبار مصرفی")
                    If Type = 1 Then shomareh_factor_frosh = ""
                    Dim wait_wind As New WaitWind

                    Dim masraf As New masraf_tolid
                    If Type = 1 Then shomareh_factor_frosh = ""
                    ' noe_form is set to 2 on masraf_tolid before the window reaches ejra_form.
                    masraf.noe_form = 2
                    AddHandler masraf.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler masraf.image_search.MouseDown, AddressOf Image_search_MouseDown
                    ejra_form(masraf, Type)

                Case Is = ("رسید انبار")
                    If Type = 1 Then shomareh_factor_kharid = ""
                    Dim wait_wind As New WaitWind
                    ' The four update flags are set to False immediately before the posting
                    ' routine, so that call always runs with them cleared in this case.
                    update_frosh_ok = False
                    update_kharid_ok = False
                    update_daryaft_ok = False
                    update_pardakht_ok = False


                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim asnad As New form_tolid
                    ' Together with the clear at the top of this case, Type 1 empties both the
                    ' purchase and the sales invoice numbers for this screen.
                    If Type = 1 Then shomareh_factor_frosh = ""

                    AddHandler asnad.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler asnad.image_search.MouseDown, AddressOf Image_search_MouseDown
                    ejra_form(asnad, Type)
                ' This label opens menu_tolid_poshak. The project label is checked against this
                ' label's permission name, yet it opens menu_projeh.
                Case Is = ("تولید")
                    If Type = 1 Then shomareh_factor_kharid = ""


                    Dim wait_wind As New WaitWind
                    Dim f_kharid As New menu_tolid_poshak
                    AddHandler f_kharid.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_kharid, Type)

                Case Is = ("پروژه")
                    If Type = 1 Then shomareh_factor_kharid = ""
                    Dim wait_wind As New WaitWind
                    Dim f_kharid As New menu_projeh
                    AddHandler f_kharid.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_kharid, Type)

                Case Is = ("جابجائی بین انبارها")
                    If Type = 1 Then shomareh_factor_frosh = ""
                    Dim wait_wind As New WaitWind
                    Dim f_jabaji As New jabejaei_anbar
                    AddHandler f_jabaji.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_jabaji, Type)

                ' Same ordering as the warehouse receipt case: the four flags are cleared, then
                ' the posting routine runs, and only then is form_asnad constructed.
                Case Is = ("اسناد حسابداری")
                    Dim wait_wind As New WaitWind
                    update_frosh_ok = False
                    update_kharid_ok = False
                    update_daryaft_ok = False
                    update_pardakht_ok = False

                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim f_sanad As New form_asnad
                    AddHandler f_sanad.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler f_sanad.image_search.MouseDown, AddressOf Image_search_MouseDown
                    ejra_form(f_sanad, Type)
                Case Is = ("تبادلات طلا با ریال")
                    Dim wait_wind As New WaitWind

                    ' asnad_tabdili_tala_ba_ril is opened without running the posting routine
                    ' first.
                    Dim f_sanad As New asnad_tabdili_tala_ba_ril
                    AddHandler f_sanad.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler f_sanad.image_search.MouseDown, AddressOf image_search_MouseDown
                    ejra_form(f_sanad, Type)
                Case Is = ("سند حسابداری")

                    Dim wait_wind As New WaitWind

                    Dim f_sanad As New form_sanad
                    AddHandler f_sanad.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_sanad, Type)
                Case Is = ("دریافت ها")
                    ' Type 1 clears both the receipt date and the receipt number. tab_daryaft is
                    ' set to 1 in the object initializer, so it is in place before any handler is
                    ' attached.
                    If Type = 1 Then tarikh_factor_daryaft = ""
                    If Type = 1 Then shomareh_factor_daryaft = ""
                    Dim wait_wind As New WaitWind
                    Dim f_daryaft As New daryaft_form With {.tab_daryaft = 1}
                    AddHandler f_daryaft.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler f_daryaft.image_search.MouseDown, AddressOf image_search_MouseDown
                    ejra_form(f_daryaft, Type)
                Case Is = ("پرداخت ها")
                    ' The payment case mirrors receipts: Type 1 clears the payment date and
                    ' payment number, but no tab property is set on pardakht_form.
                    If Type = 1 Then tarikh_factor_pardakht = ""
                    If Type = 1 Then shomareh_factor_pardakht = ""
                    Dim wait_wind As New WaitWind
                    Dim f_pardakht As New pardakht_form
                    AddHandler f_pardakht.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler f_pardakht.image_search.MouseDown, AddressOf image_search_MouseDown

                    ejra_form(f_pardakht, Type)
                Case Is = ("سایر دریافت ها و پرداختها")
                    Dim wait_wind As New WaitWind


                    ' noe is set to 0 in the initializer. tab5.GotFocus is wired to
                    ' tab_sayer_bank_Loaded, so that handler runs every time the tab gains focus,
                    ' not only once.
                    Dim f_sndrialy As New daryaft_sayer With {.noe = 0}
                    AddHandler f_sndrialy.tab5.GotFocus, AddressOf tab_sayer_bank_Loaded
                    AddHandler f_sndrialy.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_sndrialy, Type)
                Case Is = ("حقوق و دستمزد")
                    Dim wait_wind As New WaitWind
                    Dim f_hoghogh As New hoghogh_form
                    AddHandler f_hoghogh.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_hoghogh, Type)
                Case Is = ("اموال و دارائیها")
                    Dim wait_wind As New WaitWind
                    Dim f_amval As New amval_form
                    AddHandler f_amval.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_amval, Type)
                Case Is = ("خدمات سردخانه ای")
                    Dim wait_wind As New WaitWind

                    Dim f_tala_sardkhane As New sardkhaneh
                    AddHandler f_tala_sardkhane.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_tala_sardkhane, Type)

                Case Is = ("فاکتور طلا")
                    Dim wait_wind As New WaitWind
                    ' No handler is attached to this window, so none of its controls route to
                    ' image_exit_MouseDown or any other handler of this class.
                    Dim f_frmtala As New tala_frosh_kharid_daryaft_pardakht

                    ejra_form(f_frmtala, Type)

                Case Is = ("تعریف کالا")
                    Dim wait_wind As New WaitWind
                    Dim f_kala As New kala_table
                    AddHandler f_kala.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_kala, Type)

                Case Is = ("ساخت جواهر")
                    Dim wait_wind As New WaitWind

                    Dim f_sakht_javaher As New form_sakht_javaher
                    AddHandler f_sakht_javaher.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler f_sakht_javaher.image_search.MouseDown, AddressOf image_search_MouseDown
                    ejra_form(f_sakht_javaher, Type)
                Case Is = ("اطلاعات اولیه اشخاص و شرکتها")
                    Dim wait_wind As New WaitWind
                    ' InStr is 1-based and returns 0 when the word is absent or name_sherkat is
                    ' empty or Nothing. Therefore > 0 means the company name contains the word
                    ' anywhere, and only then is ashkhas_form_edari opened.
                    If InStr(name_sherkat, "موقوف") > 0 Then
                        Dim f_nafaka_ashkhas As New ashkhas_form_edari
                        AddHandler f_nafaka_ashkhas.image_exit.MouseDown, AddressOf image_exit_MouseDown
                        ejra_form(f_nafaka_ashkhas, Type)
                    Else
                        Dim f_ashkhas As New ashkhas_form
                        AddHandler f_ashkhas.image_exit.MouseDown, AddressOf image_exit_MouseDown
                        ejra_form(f_ashkhas, Type)
                    End If
                Case Is = ("دفاتر حساب")
                    ' The flags are cleared and the posting routine finishes before the wait
                    ' window and dafdar_moi_tafzil are created.
                    update_frosh_ok = False
                    update_kharid_ok = False
                    update_daryaft_ok = False
                    update_pardakht_ok = False


                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim wait_wind As New WaitWind
                    Dim f_moein As New dafdar_moi_tafzil
                    AddHandler f_moein.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_moein, Type)
                Case Is = ("دفتر حساب")
                    ' This label runs the posting routine without resetting the four flags, so the
                    ' routine sees whatever values they already hold.
                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
                    Dim wait_wind As New WaitWind
                    Dim f_moein As New dafdar_tafzil
                    AddHandler f_moein.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_moein, Type)
                Case Is = ("اسناد دریافتی نزد صندوق / نزد بانک / وصول شده")

                    Dim wait_wind As New WaitWind
                    Dim f_asnad_daryafti As New form_asnad_daryafti
                    ' The three namayesh controls react on MouseUp while the exit image reacts on
                    ' MouseDown. This screen wires daftar, daryaft and pardakht but not
                    ' namayesh_sanad.
                    AddHandler f_asnad_daryafti.namayesh_daftar.MouseUp, AddressOf namayesh_daftar_MouseUp
                    AddHandler f_asnad_daryafti.namayesh_daryaft.MouseUp, AddressOf namayesh_daryaft_MouseUp
                    AddHandler f_asnad_daryafti.namayesh_pardakht.MouseUp, AddressOf namayesh_pardakht_MouseUp
                    AddHandler f_asnad_daryafti.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_asnad_daryafti, Type)
                Case Is = ("چکهای پرداختنی")

                    Dim wait_wind As New WaitWind
                    Dim f_asnad_pardakhti As New form_asnad_pardakhtani
                    ' form_asnad_pardakhtani wires namayesh_sanad instead of namayesh_daftar,
                    ' together with daryaft, pardakht and exit.
                    AddHandler f_asnad_pardakhti.namayesh_sanad.MouseUp, AddressOf namayesh_sanad_MouseUp
                    AddHandler f_asnad_pardakhti.namayesh_daryaft.MouseUp, AddressOf namayesh_daryaft_MouseUp
                    AddHandler f_asnad_pardakhti.namayesh_pardakht.MouseUp, AddressOf namayesh_pardakht_MouseUp
                    AddHandler f_asnad_pardakhti.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_asnad_pardakhti, Type)
                Case Is = ("تراز ماهیانه حساب ها")
                    ' The flags are reset and the posting routine runs here too. This case creates
                    ' no WaitWind before building traz_kol_moein_tafzili_old.
                    update_frosh_ok = False
                    update_kharid_ok = False
                    update_daryaft_ok = False
                    update_pardakht_ok = False


                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim f_traz_ghesmat_moei_tfszli As New traz_kol_moein_tafzili_old
                    AddHandler f_traz_ghesmat_moei_tfszli.image_exit.MouseDown, AddressOf image_exit_MouseDown


                    ejra_form(f_traz_ghesmat_moei_tfszli, Type)

                Case Is = ("دفتر روزنامه")
                    ' The posting routine runs without a flag reset, as in the single-ledger case.
                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim f_roznameh As New daraei_daftar_roznameh
                    AddHandler f_roznameh.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_roznameh, Type)
                Case Is = ("خلاصه عملیات روزانه")
                    Dim wait_wind As New WaitWind

                    Dim f_maghadir_mojodi As New gozaresh_rozaneh
                    AddHandler f_maghadir_mojodi.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_maghadir_mojodi, Type)
                Case Is = ("بهای تمام شده تولید")
                    Dim wait_wind As New WaitWind
                    ' This label builds the same menu_tolid_poshak class as the production label,
                    ' but it is checked under its own permission name.
                    Dim f_avaliat As New menu_tolid_poshak
                    AddHandler f_avaliat.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_avaliat, Type)

                Case Is = ("موجودی اول دوره")
                    Dim wait_wind As New WaitWind
                    Dim f_avaliat As New avaldoreh
                    AddHandler f_avaliat.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_avaliat, Type)

                Case Is = ("گالری")
                    Dim wait_wind As New WaitWind

                    Dim f_gallery As New kala_book
                    AddHandler f_gallery.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_gallery, Type)

                Case Is = ("سرفصل های حساب ها")
                    Dim wait_wind As New WaitWind

                    Dim f_Kol As New kol_moein_form
                    ' kol_moein_form exposes three inner forms. Each of their exit images is wired
                    ' to the same handler, so leaving from any of them takes one route.
                    AddHandler f_Kol.f_kol_form.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler f_Kol.f_moein_form.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    AddHandler f_Kol.f_sanad_auto_form.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_Kol, Type)
                Case Is = ("تعریف حسابها و هزینه های تفصیلی")
                    Dim wait_wind As New WaitWind

                    Dim f_tafzili As New tafzili_form
                    AddHandler f_tafzili.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_tafzili, Type)
                Case Is = ("قیمت گذاری فروش")
                    Dim wait_wind As New WaitWind
                    Dim ff As New form_kharid_fi
                    AddHandler ff.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(ff, Type)
                Case Is = ("کارت کالا")
                    Dim wait_wind As New WaitWind
                    Dim F_anbar As New form_kart_anbar_riz
                    AddHandler F_anbar.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(F_anbar, Type)

                Case Is = ("موجودی انبارها")

                    Dim wait_wind As New WaitWind
                    Dim f_mojudi_anabar As New form_mojodi_anabarha

                    ' The stock screen wires sanad, daftar and daryaft but not pardakht. The gold
                    ' stock screen below wires all four.
                    AddHandler f_mojudi_anabar.namayesh_sanad.MouseUp, AddressOf namayesh_sanad_MouseUp
                    AddHandler f_mojudi_anabar.namayesh_daftar.MouseUp, AddressOf namayesh_daftar_MouseUp
                    AddHandler f_mojudi_anabar.namayesh_daryaft.MouseUp, AddressOf namayesh_daryaft_MouseUp
                    AddHandler f_mojudi_anabar.image_exit.MouseDown, AddressOf image_exit_MouseDown

                    ejra_form(f_mojudi_anabar, Type)
                Case Is = ("موجودی انبارهای طلا")
                    Dim wait_wind As New WaitWind
                    Dim f_mojudi_anabar_tala As New form_mojodi_anabarha_tala

                    AddHandler f_mojudi_anabar_tala.namayesh_sanad.MouseUp, AddressOf namayesh_sanad_MouseUp
                    AddHandler f_mojudi_anabar_tala.namayesh_daftar.MouseUp, AddressOf namayesh_daftar_MouseUp
                    AddHandler f_mojudi_anabar_tala.namayesh_daryaft.MouseUp, AddressOf namayesh_daryaft_MouseUp
                    AddHandler f_mojudi_anabar_tala.namayesh_pardakht.MouseUp, AddressOf namayesh_pardakht_MouseUp
                    AddHandler f_mojudi_anabar_tala.image_exit.MouseDown, AddressOf image_exit_MouseDown

                    ejra_form(f_mojudi_anabar_tala, Type)
                Case Is = ("قرارداد های شرکاء")
                    ' The posting routine runs before form_sharik is constructed.
                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim wait_wind As New WaitWind
                    Dim f_sharikan As New form_sharik
                    AddHandler f_sharikan.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_sharikan, Type)
                Case Is = ("قرارداد های خرید و فروش")

                    Dim wait_wind As New WaitWind
                    Dim f_gharardad As New form_gharardad_kharid_frosh
                    AddHandler f_gharardad.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_gharardad, Type)

                Case Is = ("خدمات و پشتیبانی سیستم")

                    Dim wait_wind As New WaitWind
                    Dim pish As New form_khadamat
                    AddHandler pish.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(pish, Type)


                Case Is = ("سیستم")
                    Dim wait_wind As New WaitWind
                    Dim oprator As New oprator
                    ' The system screen routes button_salmali.Click to button_salmali2_Click and
                    ' its menuEvent to me_show, in addition to the exit handler.
                    AddHandler oprator.button_salmali.Click, AddressOf button_salmali2_Click
                    AddHandler oprator.image_exit.MouseDown, AddressOf image_exit_MouseDown

                    AddHandler oprator.menuEvent, AddressOf me_show
                    ejra_form(oprator, Type)

                Case Is = ("مدل های چاپ فاکتور فروش")
                    Dim wait_wind As New WaitWind
                    Dim chap_faktor As New main_chap_faktor

                    AddHandler chap_faktor.image_exit.MouseDown, AddressOf image_exit_MouseDown

                    ejra_form(chap_faktor, Type)

                Case Is = ("نمودار نقدینگی")
                    Dim wait_wind As New WaitWind
                    Dim f_chart As New chart_manabeh
                    AddHandler f_chart.image_exit.MouseDown, AddressOf image_exit_MouseDown


                    ejra_form(f_chart, Type)

                Case Is = ("قطعی کردن طلای شرطی")
                    Dim wait_wind As New WaitWind
                    Dim f_ghatei As New ghatei_tala
                    AddHandler f_ghatei.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_ghatei, Type)


                Case Is = ("ترازنامه")
                    ' Each of the four report cases from here on runs the posting routine before
                    ' building its window.
                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim wait_wind As New WaitWind
                    Dim f_traznameh As New traznameh
                    AddHandler f_traznameh.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_traznameh, Type)
                Case Is = ("گزارش درختی")
                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim wait_wind As New WaitWind
                    Dim f_mostanadat As New traz_derakhti
                    AddHandler f_mostanadat.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_mostanadat, Type)
                Case Is = ("بورس")
                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim wait_wind As New WaitWind
                    Dim bors As New bors
                    AddHandler bors.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(bors, Type)
                Case Is = ("روند قیمت ها")
                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim wait_wind As New WaitWind
                    Dim f_nemodar_ravand As New nemodar_ravand_ghimatha
                    AddHandler f_nemodar_ravand.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_nemodar_ravand, Type)
                Case Is = ("گزارش های جامع فروش")
                    Dim wait_wind As New WaitWind

                    Dim customReportViewer As New gozaresh_jameh_frosh
                    AddHandler customReportViewer.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(customReportViewer, Type)

                Case Is = ("سفارش خرید")
                    Dim wait_wind As New WaitWind

                    Dim f_sefaresh As New sefaresh_kharid
                    AddHandler f_sefaresh.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(f_sefaresh, Type)

                Case Is = ("سود و زیان")
                    ' Here and in the next case the object is only constructed: no handler is
                    ' attached and ejra_form is not called, so anything it shows must come from
                    ' its own constructor.
                    sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()

                    Dim print_sood_zian As New print_sood_zian
                Case Is = ("یادداشت روزانه")
                    Dim yaddasht As New yaddasht

                Case Is = ("صورت حساب")
                    ' noe_hesabdari 0 opens sorat_hesab_tala and 1 opens sorat_hesab. Any other
                    ' value, such as 2, opens nothing, yet the Select completes normally.
                    ' Permission was checked under the mapped name set near the top.
                    If noe_hesabdari = 0 Then
                        Dim f_sorathesab_tala As New sorat_hesab_tala
                        AddHandler f_sorathesab_tala.image_exit.MouseDown, AddressOf image_exit_MouseDown
                        ejra_form(f_sorathesab_tala, Type)

                    End If
                    If noe_hesabdari = 1 Then
                        Dim f_sorathesab_tala As New sorat_hesab
                        AddHandler f_sorathesab_tala.image_exit.MouseDown, AddressOf image_exit_MouseDown
                        ejra_form(f_sorathesab_tala, Type)

                    End If
                ' This screen was checked under the shared report permission name, not its own
                ' label.
                Case Is = ("کنترل فروش")
                    Dim wait_wind As New WaitWind
                    Dim kontrol As New kontrol_frosh
                    AddHandler kontrol.image_exit.MouseDown, AddressOf image_exit_MouseDown
                    ejra_form(kontrol, Type)

            End Select
            ' old_form changes only when the Select finishes without an exception. The early exits
            ' for an empty name, the four excluded names and a denied access leave it unchanged.
            ' So does any exception above, which the Catch reports with a message.
            old_form = name_form
        Catch ex As Exception
            ' The message is shown and the method returns normally, so the caller cannot tell that
            ' the screen failed to open.
            payam_msgbox(ex.Message)
        End Try
    End Sub
End Class
