Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors.Popups
Imports DevExpress.Xpf.PropertyGrid
Imports TFMCheck
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.IO
Imports Microsoft.Reporting.WinForms
Imports Intek.PcPosLibrary
Imports Intek.ServiceLibrary
Imports DevExpress.Xpf.Bars
Imports System.Windows.Media.Animation
Imports System.Windows.Forms

Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl


#Region " Methods "

#End Region

#Region "Screen Access"

#Region "Variables"

#End Region

#End Region

#Region " User Access "


#End Region

#Region "Combo Box KAla ha"


#End Region


#Region "grid"

#Region "grid tasvieh shodeh"


#End Region
#Region "grid tasvieh nashodeh"

#End Region

#End Region

#Region "bargasht be grid ha"

#End Region

#Region "Private Methods"

#End Region

#Region "Drag And Drop"


#End Region

#Region "Badi"


#End Region

 

#Region "panel kala"


#End Region

#Region "panel nahvehe forooshdar"

  
#End Region

#Region "data grid bala"

#End Region



#Region "groh riz"

#End Region

#Region "Dary3aft"


#End Region

#Region "Dar Entezar"

#End Region


#Region "Tarikh"


#End Region

#Region "asdfa"


#End Region


#Region "factor jadid"


#End Region

#Region "taEsif Hesab"

#End Region

#Region "Sabt Factor, inser"

#End Region

#Region "Excel"

#End Region

#Region "print"

#End Region

#Region "Kart Anbar"

#End Region

#Region "Eslah Record"

#End Region

#Region "ersal sms"

#End Region

#Region "den"


#End Region

#Region "Form Keyboard"


#End Region

   

End Class
