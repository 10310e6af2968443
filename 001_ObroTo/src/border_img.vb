''' <summary>
''' قاب گروه های فرم فروش (frosh_form.xaml): a GroupFrame, as the code-behind declares
''' group_aks_kharidar.
''' </summary>
Public Class border_img
    Inherits DevExpress.Xpf.Core.GroupFrame
End Class
