' Holds the program's shared settings and working values as public module fields, so any form or
' module can read and change them without passing them along. Initialized fields take their
' defaults once, before the module is first used; the others start as 0, False or Nothing. Nothing
' guards or resets them, so every reader sees the last value written by any caller. The module
' also declares keybd_event from user32.dll.
Imports Microsoft.Win32
Imports System.Windows.Controls
Module Module_dadeha
    ''' <summary>
    ''' These initializers run only once; restoring a default later means assigning it again
    ''' explicitly.
    ''' </summary>
    Public virayesh As Integer = 707
    Public noe_hesabdari As Integer = 0
    Public noe_namayesh As Integer = 0
Public id_user As Integer = 1002
Public noe_user As Integer = 0
Public name_user As String = "کاربر نمونه"
Public user_noe_chap_frosh As Integer = 2
Public user_client As Boolean
Public slid_form As Integer = 3
Public update_bedehkar_bestankar As Boolean = True
Public _Escape As Boolean = False
Public active_program As Boolean = True
Public noe_format_form As Boolean = False
Public shomareh_sanad_namayesh As Integer = 0
Public noe_menu As Integer = 0
''' <summary>
''' Stored as Integer, so it can grow only to 2,147,483,647 before overflowing.
''' </summary>
Public _zindex_form As Integer = 9000000
''' <summary>
''' The fields from here to option_noe_frosh have no initializer: Strings start as Nothing, which
''' VB's = and &gt; string comparisons treat like an empty string, numbers start at 0 and Booleans
''' at False.
''' </summary>
Public tarikh_roz As String
Public sal_mali As Integer
Public name_sherkat As String
Public shoroe_sal_mali As String
Public payan_sal_mali As String
Public darsad_sood_omomi As Double
Public tic_scaner As Boolean
Public hesabha_panj_sathi As Boolean
Public avalin_chap As Boolean
Public menu_namayesh As Boolean
Public sal_shoroe As String
Public shoroe_sal As String
Public sal_payan As String
Public payan_sal As String
Public frosh_bishtar_az_mojodi As String
Public noe_format_vazn_tala As Integer
Public option_noe_frosh As Integer

Public bazsazi_bank3 As String = "<password>"
Public noe_group_frosh As Boolean = False
Public noe_namayesh_groh_dasteh As Boolean = False
Public namayesh_fi As Boolean = False
Public barcodekhan As Boolean = False


Public control_shomareh_factor As Boolean = True
Public control_anbar As Integer = 0
''' <summary>
''' Five Boolean fields on one line; each name gets its own True initializer.
''' </summary>
Public update_kharid_ok As Boolean = True, update_frosh_ok As Boolean = True, update_daryaft_ok As Boolean = True, update_pardakht_ok As Boolean = True, update_asnad_ok As Boolean = True
Public noe_faaliat As Integer = 0
Public main_Width As Double = 0
Public public_name_kala As String = ""
Public kod_kala_jadid As String = "" '  for new barcode for save 2 barcode


Public sql_where_daftar As String = ""
Public name_hesab_daftar As String = ""
Public name_hesab_moein As String = ""
Public kode_hesab_daftar As String = ""
Public mouse_rightclick_select As Integer = 0 '0=faktor 1=anbar 2=ashkhas  3=kartex anbar 4=kartex ashkhas  5=tafkili
Public noe_factor_bazdidi As Integer = 0
Public shomareh_factor_frosh As String = ""
Public tarikh_factor_frosh As String = ""

Public shomareh_factor_kharid As String = ""
Public tarikh_factor_kharid As String = ""

Public shomareh_factor_daryaft As String = ""
Public tarikh_factor_daryaft As String = ""

Public shomareh_factor_pardakht As String = ""
Public tarikh_factor_pardakht As String = ""

Public shomareh_sanad_hesabdari As String = ""
Public tarikh_sanad_hesabdari As String = ""

Public shomareh_factor_kharid_javaher As String = ""
Public tarikh_factor_kharid_javaher As String = ""

Public shomareh_factor_sakht_javaher As String = ""
Public tarikh_factor_sakht_javaher As String = ""

Public chap_not_name As Boolean = True
Public chap_auto As Boolean = False

Public sedaie_klid As Boolean = False

''' <summary>
''' Declares the Win32 keybd_event function, which injects a key event built from the given
''' virtual-key code, scan code and flags as though it were typed.
''' </summary>
Public Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

Public msgbox_sabt As Boolean = False
Public pish_farz_frosh_akharin_sal As Boolean = False
''' <summary>
''' The arzesh_roz_tala fields are Integer while the mazaneh_tala fields below are Double, so a
''' fractional value assigned to the Integer ones is rounded.
''' </summary>
Public arzesh_roz_tala_kharid As Integer = 1000000
Public arzesh_roz_tala As Integer = 1000000
Public mazaneh_tala_frosh As Double = 4000000
Public mazaneh_tala As Double = 4000000
Public arz_kharid As Integer = 100000
Public arz_frosh As Integer = 100400

''' <summary>
''' The three defaults halve at each step: 9000000, then 4500000, then 2250000.
''' </summary>
Public arzesh_roz_seke_tamam As Double = 9000000
Public arzesh_roz_seke_nim As Double = 4500000
Public arzesh_roz_seke_rob As Double = 2250000
Public name_select As String = ""
Public Uid_select As String = ""
Public ghofl_tarikh As String = ""
Public _edit As Boolean = False
Public kod_anbar_kart_anbar As String = ""
Public kod_kala_kod_kart_anbar As String = ""
Public tarikh_kart_anbar As String = ""
Public sherkat_sh_froshgah As Integer = 0
Public sherkat_sh_namayandeh As Integer = 0
Public payam_send As Boolean = False
Public update_view_vouch As Boolean = False

Public new_form As String = "view1"
Public lookup_name As String = "ashkhas"
Public size_safhe As Integer = 100
Public _font_famili As String = "B Zar"
''' <summary>
''' Kept as a String, so code that needs a numeric size must convert it.
''' </summary>
Public _font_size As String = "18"
Public payam_welrarel As String = ""
Public payam_welrarel_noe As Integer = 0
''' <summary>
''' Milliseconds between two digit keys below which frosh_form takes the keys for a barcode scanner.
''' </summary>
Public modat_sanieh As Integer = 50
Public sorat_hesab_tasvihe As Boolean = False

Public ersal_payamak As Boolean
Public vahed_andazeh_giri_dovom As Boolean
Public new_ril_in_barcode_dovom As Boolean
Public shomareh_poz_tasvieh As String
Public tarikh_poz_tasvieh As String
Public noe_round As Integer
Public name_printer_for_faktor As String
Public name_printer_for_fish As String
Public name_printer_for_ashpaz As String
Public printer_kargah_active As Boolean
Public ersal_to_telegram As Boolean


Public sardkhaneh_gharardad As Integer = 0
''' <summary>
''' Its default is the text "0", while the field above holds the number 0; compare each with a value
''' of its own type.
''' </summary>
Public sardkhaneh_gharardad_salon As String = "0"

End Module
