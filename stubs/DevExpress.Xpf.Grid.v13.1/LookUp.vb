' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Grid.LookUp): the lookup editor and its settings.

Namespace DevExpress.Xpf.Grid.LookUp
    Public Class RadioLookUpEditStyleSettings
        Inherits DevExpress.Xpf.Editors.BaseEditStyleSettings
    End Class

    Public Class LookUpEditSettings
        Inherits DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings
        Public Shared ReadOnly AutoPopulateColumnsProperty As DependencyProperty = DependencyProperty.Register("AutoPopulateColumns", GetType(Boolean), GetType(LookUpEditSettings), New FrameworkPropertyMetadata(True))
        Public Property AutoPopulateColumns As Boolean
            Get
                Return CType(GetValue(AutoPopulateColumnsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AutoPopulateColumnsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsPopupAutoWidthProperty As DependencyProperty = DependencyProperty.Register("IsPopupAutoWidth", GetType(Boolean), GetType(LookUpEditSettings), New FrameworkPropertyMetadata(True))
        Public Property IsPopupAutoWidth As Boolean
            Get
                Return CType(GetValue(IsPopupAutoWidthProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsPopupAutoWidthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowHeaderProperty As DependencyProperty = DependencyProperty.Register("ShowHeader", GetType(Boolean), GetType(LookUpEditSettings), New FrameworkPropertyMetadata(True))
        Public Property ShowHeader As Boolean
            Get
                Return CType(GetValue(ShowHeaderProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowHeaderProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FilterConditionProperty As DependencyProperty = DependencyProperty.Register("FilterCondition", GetType(DevExpress.Data.Filtering.FilterCondition), GetType(LookUpEditSettings), New FrameworkPropertyMetadata(CType(Nothing, DevExpress.Data.Filtering.FilterCondition)))
        Public Property FilterCondition As DevExpress.Data.Filtering.FilterCondition
            Get
                Return CType(GetValue(FilterConditionProperty), DevExpress.Data.Filtering.FilterCondition)
            End Get
            Set(value As DevExpress.Data.Filtering.FilterCondition)
                SetValue(FilterConditionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly TextHorizontalAlignmentProperty As DependencyProperty = DependencyProperty.Register("TextHorizontalAlignment", GetType(HorizontalAlignment), GetType(LookUpEditSettings), New FrameworkPropertyMetadata(HorizontalAlignment.Left))
        Public Property TextHorizontalAlignment As HorizontalAlignment
            Get
                Return CType(GetValue(TextHorizontalAlignmentProperty), HorizontalAlignment)
            End Get
            Set(value As HorizontalAlignment)
                SetValue(TextHorizontalAlignmentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly PopupContentTemplateProperty As DependencyProperty = DependencyProperty.Register("PopupContentTemplate", GetType(ControlTemplate), GetType(LookUpEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property PopupContentTemplate As ControlTemplate
            Get
                Return CType(GetValue(PopupContentTemplateProperty), ControlTemplate)
            End Get
            Set(value As ControlTemplate)
                SetValue(PopupContentTemplateProperty, value)
            End Set
        End Property
        Private ReadOnly _columns As New GridColumnCollection()
        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return _columns
            End Get
        End Property
    End Class

    Public Class LookUpEdit
        Inherits DevExpress.Xpf.Editors.LookUpEditBase
        Public Shared ReadOnly AutoPopulateColumnsProperty As DependencyProperty = DependencyProperty.Register("AutoPopulateColumns", GetType(Boolean), GetType(LookUpEdit), New FrameworkPropertyMetadata(True))
        Public Property AutoPopulateColumns As Boolean
            Get
                Return CType(GetValue(AutoPopulateColumnsProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AutoPopulateColumnsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly PopupContentTemplateProperty As DependencyProperty = DependencyProperty.Register("PopupContentTemplate", GetType(ControlTemplate), GetType(LookUpEdit), New FrameworkPropertyMetadata(Nothing))
        Public Property PopupContentTemplate As ControlTemplate
            Get
                Return CType(GetValue(PopupContentTemplateProperty), ControlTemplate)
            End Get
            Set(value As ControlTemplate)
                SetValue(PopupContentTemplateProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsPopupAutoWidthProperty As DependencyProperty = DependencyProperty.Register("IsPopupAutoWidth", GetType(Boolean), GetType(LookUpEdit), New FrameworkPropertyMetadata(True))
        Public Property IsPopupAutoWidth As Boolean
            Get
                Return CType(GetValue(IsPopupAutoWidthProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsPopupAutoWidthProperty, value)
            End Set
        End Property
        Private ReadOnly _columns As New GridColumnCollection()
        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return _columns
            End Get
        End Property
    End Class

End Namespace

