' Partial WPF user control whose shown code declares many private state fields and one integer
' property. Its constructor loads the XAML layout, sets the control's Uid and hides a few named
' elements. Which grid fields stay visible depends on a flag in Module_dadeha.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Xpf
Imports DevExpress.Xpf.Grid
Imports Intek.DateTextBox
Imports sharik_sql


Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

    Dim _noe_daraei As Integer

    ''' <summary>
    ''' The setter only stores the value and raises no change notification, so bound UI will not see
    ''' updates.
    ''' </summary>
    Public Property noe_daraei() As Integer
        Get
            Return _noe_daraei
        End Get
        Set(ByVal value As Integer)
            _noe_daraei = value
        End Set
    End Property
    Dim start As Boolean = True
    Private ReadOnly afzodani As Boolean = True
    ''' <summary>
    ''' &amp;H9 is the Windows virtual-key code for the Tab key.
    ''' </summary>
    Const VK_TAB As Byte = &H9

    Private _eslah As Boolean
    Private _Changing As Boolean
    Dim old_value, new_value, col_chang_name As String
    Dim row_chang As Integer
    Dim other_chang As Boolean
    Dim __id As String
    ReadOnly current_item As Object
    Private new_record As Boolean
    ReadOnly _dasteh_kala_name As String
    ReadOnly _groh_kala_name As String
    ReadOnly _weight_name As String
    ReadOnly _kala_id As Integer
    ReadOnly noe_tasvieh As Integer
    Dim old_name As String
    Dim Grid_SelectedI_temChanged As Boolean

    Dim grid_noe_tab As Integer
    Dim old_text_darsad As String


    Dim _id As String
    ReadOnly other_chang2 As Boolean
    Dim tab_index As Integer
    Dim tab_index_noe As Integer
    Dim noe_ojrat As Boolean = False
    Dim box_name As String
    Dim model As Integer
    Dim _lookup_kala_PreviewMouseDown As Boolean
    Dim my_Content As Object
    Private chang_fi As Boolean
    ReadOnly origWidth As Integer = 1280
    ReadOnly origHeight As Integer = 720

    Dim combo_not_chage As Boolean
    Private factor_new As Boolean
    Private jadid_aval As Boolean
    Public tarikh As String
    Private tarikh_shomareh_old As String
    Dim _Content As Object
    Private ff2 As frosh_kala
    ''' <summary>
    ''' KeyConverter converts between Key values and their text names; because the field is typed as
    ''' Object, callers must cast it or use late binding.
    ''' </summary>
    ReadOnly mScanKeyConverter As Object = New KeyConverter
    Private _text As String
    Private mLeftCtrlDown As Boolean
    Dim old_key As Input.Key
    Dim old_chap_auto As Boolean
    Private strJPGFile As String = ""
    Private ersal_imail As Boolean
    Private noe_tel As Integer
    Dim shomareh_ghabz_daryaft As String
    Dim is_sharh_faktor As Boolean = False
    Dim _codjavaher As String = ""

    Dim start_javaher As Boolean
    Dim chang_tekrar As Boolean
    Dim edit_name_javaher As Boolean = False

    Public Sub New()
        Dim wait_wind As New WaitWind
        InitializeComponent()
        Me.Uid = "فروش"
        ' This must run after InitializeComponent, which creates the named elements; Collapsed
        ' also removes the element from layout.
        tedad_barkod_khan.Visibility = System.Windows.Visibility.Collapsed
        ' fild_fi is hidden in every case.
        fild_fi.Visible = False
        ' These two fields are hidden only when the flag is False; otherwise they keep the
        ' visibility set in XAML.
        If Not Module_dadeha.noe_namayesh_groh_dasteh Then
            fild_groh_kala_name.Visible = False
            fild_dasteh_kala_name.Visible = False
        End If
    End Sub
End Class
