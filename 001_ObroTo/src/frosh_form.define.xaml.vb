' Declares the state of a WPF user control: one public event, a Tab key code constant, Boolean
' flags and saved values (keys, text, amounts, counts), read-only fields and a plain integer
' property. Nothing here runs on its own; the fields only start at their language defaults until
' other members of the class set them.
Imports DevExpress.Printing.Utils
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports devexpress.Data.Filtering
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid
Imports System.Drawing.Printing
Imports DevExpress.Printing.Core
Imports Intek.PcPosLibrary
Imports System.Management
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.IO
Imports PcPosLibrary
Imports Welrarel_sql

Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl


#Region "DEFINE"

    ''' <summary>
    ''' Handlers must match the exit_karbar_EventEventHandler delegate.
    ''' </summary>
    Public Event exit_karbar_Event As exit_karbar_EventEventHandler
    Private afzodani As Boolean
    Private n_poz As Integer
    Private port_com As String
    Private matn_payan_poz As String
    ''' <summary>
    ''' &amp;H9 is the standard Windows virtual-key code for the Tab key.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    Private _eslah As Boolean
    Private new_record As Boolean
    ''' <summary>
    ''' ReadOnly fields with no initializer can only be assigned in a constructor; otherwise strings
    ''' stay Nothing and integers stay 0.
    ''' </summary>
    Private ReadOnly _dasteh_kala_name As String
    Private ReadOnly _groh_kala_name As String
    Private ReadOnly _weight_name As String
    Private ReadOnly _kala_id As Integer
    Private ReadOnly noe_tasvieh As Integer
    Private old_name As String
    Private Grid_SelectedI_temChanged As Boolean
    Private taghir_sanad As Boolean
    Private insert_rec As Boolean
    Private factor_insert As Boolean
    Private old_text_darsad As String
    Private _id As String
    Private _lookup_kala_PreviewMouseDown As Boolean
    Private combo_not_chage As Boolean
    Private factor_new As Boolean
    Private jadid_aval As Boolean
    ''' <summary>
    ''' Public field rather than property, so any caller can overwrite it and no change notification
    ''' fires.
    ''' </summary>
    Public tarikh As String
    Private tarikh_shomareh_old As String

    Private _Content As Object
    Private combokala__GotFocus As Boolean
    Private darayaft_shod As Boolean


    Private _text As String
    Private mLeftCtrlDown As Boolean
    Private old_key As Key
    Private old_chap_auto As Boolean
    Private zaman_ghabl As Integer
    Private key_old As Key

    Private ReadOnly name_textbox_edit As String
    Private ReadOnly text_textbox_edit As String
    Private input_zod As Boolean
    Private ersal_imail As Boolean
    Private noe_tel As Integer
    Private menu_tasvieh_nashodeh As Boolean
    Private ok_sanad As Boolean
    Private fi_arzesh_close As Boolean
    Private ReadOnly popup_chang As Boolean
    Private my_Content As Object
    ''' <summary>
    ''' Both Double fields start at 0 until assigned.
    ''' </summary>
    Private tedad_entekhab As Double
    Private akharin_mablagh_ersali_to_poz As Double
    Private ReadOnly not_edit_poz As Boolean

#End Region

#Region "PUBLIC"

    ''' <summary>
    ''' No validation: any Integer, including zero or negative, is stored unchanged and read back as
    ''' is.
    ''' </summary>
    Public Property noe_daraei As Integer
        Get
            Return _noe_daraei
        End Get
        Set(ByVal value As Integer)
            _noe_daraei = value
        End Set
    End Property


#End Region

End Class
