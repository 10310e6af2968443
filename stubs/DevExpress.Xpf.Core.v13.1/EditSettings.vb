' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Editors.Settings): the settings a grid column keeps for its cell editor.

Namespace DevExpress.Xpf.Editors.Settings
    Public Enum EditSettingsHorizontalAlignment
        [Default]
        Left
        Right
        Center
        Stretch
    End Enum

    Public Class GetIsActivatingKeyEventArgs
        Inherits RoutedEventArgs
        Public Sub New(key As Key, modifiers As ModifierKeys)
            Me.Key = key
            Me.Modifiers = modifiers
        End Sub
        Public ReadOnly Property Key As Key
        Public ReadOnly Property Modifiers As ModifierKeys
        Public Property IsActivatingKey As Boolean
    End Class

    Public Class ProcessActivatingKeyEventArgs
        Inherits RoutedEventArgs
        Public Sub New(key As Key, modifiers As ModifierKeys, editCore As IInputElement)
            Me.Key = key
            Me.Modifiers = modifiers
            Me.EditCore = editCore
        End Sub
        Public ReadOnly Property Key As Key
        Public ReadOnly Property Modifiers As ModifierKeys
        Public ReadOnly Property EditCore As IInputElement
    End Class

    Public Delegate Sub GetIsActivatingKeyEventHandler(sender As Object, e As GetIsActivatingKeyEventArgs)
    Public Delegate Sub ProcessActivatingKeyEventHandler(sender As Object, e As ProcessActivatingKeyEventArgs)
    <RuntimeNameProperty("Name")>
    Public MustInherit Class BaseEditSettings
        Inherits DependencyObject
        ' The settings' name (x:Name in XAML sets it).
        Public Shared ReadOnly NameProperty As DependencyProperty = DependencyProperty.Register("Name", GetType(String), GetType(BaseEditSettings), New FrameworkPropertyMetadata(""))
        Public Property Name As String
            Get
                Return CType(GetValue(NameProperty), String)
            End Get
            Set(value As String)
                SetValue(NameProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DisplayFormatProperty As DependencyProperty = DependencyProperty.Register("DisplayFormat", GetType(String), GetType(BaseEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property DisplayFormat As String
            Get
                Return CType(GetValue(DisplayFormatProperty), String)
            End Get
            Set(value As String)
                SetValue(DisplayFormatProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HorizontalContentAlignmentProperty As DependencyProperty = DependencyProperty.Register("HorizontalContentAlignment", GetType(EditSettingsHorizontalAlignment), GetType(BaseEditSettings), New FrameworkPropertyMetadata(CType(Nothing, EditSettingsHorizontalAlignment)))
        Public Property HorizontalContentAlignment As EditSettingsHorizontalAlignment
            Get
                Return CType(GetValue(HorizontalContentAlignmentProperty), EditSettingsHorizontalAlignment)
            End Get
            Set(value As EditSettingsHorizontalAlignment)
                SetValue(HorizontalContentAlignmentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HorizontalAlignmentProperty As DependencyProperty = DependencyProperty.Register("HorizontalAlignment", GetType(HorizontalAlignment), GetType(BaseEditSettings), New FrameworkPropertyMetadata(HorizontalAlignment.Stretch))
        Public Property HorizontalAlignment As HorizontalAlignment
            Get
                Return CType(GetValue(HorizontalAlignmentProperty), HorizontalAlignment)
            End Get
            Set(value As HorizontalAlignment)
                SetValue(HorizontalAlignmentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsReadOnlyProperty As DependencyProperty = DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(BaseEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IsReadOnly As Boolean
            Get
                Return CType(GetValue(IsReadOnlyProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property
        Public Shared ReadOnly NullTextProperty As DependencyProperty = DependencyProperty.Register("NullText", GetType(String), GetType(BaseEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property NullText As String
            Get
                Return CType(GetValue(NullTextProperty), String)
            End Get
            Set(value As String)
                SetValue(NullTextProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BackgroundProperty As DependencyProperty = DependencyProperty.Register("Background", GetType(Brush), GetType(BaseEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property Background As Brush
            Get
                Return CType(GetValue(BackgroundProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BackgroundProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaxWidthProperty As DependencyProperty = DependencyProperty.Register("MaxWidth", GetType(Double), GetType(BaseEditSettings), New FrameworkPropertyMetadata(Double.PositiveInfinity))
        Public Property MaxWidth As Double
            Get
                Return CType(GetValue(MaxWidthProperty), Double)
            End Get
            Set(value As Double)
                SetValue(MaxWidthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly StyleSettingsProperty As DependencyProperty = DependencyProperty.Register("StyleSettings", GetType(Object), GetType(BaseEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property StyleSettings As Object
            Get
                Return CType(GetValue(StyleSettingsProperty), Object)
            End Get
            Set(value As Object)
                SetValue(StyleSettingsProperty, value)
            End Set
        End Property
        Public Event GetIsActivatingKey As GetIsActivatingKeyEventHandler
        Public Event ProcessActivatingKey As ProcessActivatingKeyEventHandler
        ''' Asks the handlers whether a key starts editing a cell.
        Public Function IsActivatingKey(key As Key, modifiers As ModifierKeys) As Boolean
            Dim e As New GetIsActivatingKeyEventArgs(key, modifiers)
            RaiseEvent GetIsActivatingKey(Me, e)
            Return e.IsActivatingKey
        End Function
    End Class

    Public Class TextEditSettings
        Inherits BaseEditSettings
        Public Shared ReadOnly MaskProperty As DependencyProperty = DependencyProperty.Register("Mask", GetType(String), GetType(TextEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property Mask As String
            Get
                Return CType(GetValue(MaskProperty), String)
            End Get
            Set(value As String)
                SetValue(MaskProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaskTypeProperty As DependencyProperty = DependencyProperty.Register("MaskType", GetType(DevExpress.Xpf.Editors.MaskType), GetType(TextEditSettings), New FrameworkPropertyMetadata(CType(Nothing, DevExpress.Xpf.Editors.MaskType)))
        Public Property MaskType As DevExpress.Xpf.Editors.MaskType
            Get
                Return CType(GetValue(MaskTypeProperty), DevExpress.Xpf.Editors.MaskType)
            End Get
            Set(value As DevExpress.Xpf.Editors.MaskType)
                SetValue(MaskTypeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaskUseAsDisplayFormatProperty As DependencyProperty = DependencyProperty.Register("MaskUseAsDisplayFormat", GetType(Boolean), GetType(TextEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property MaskUseAsDisplayFormat As Boolean
            Get
                Return CType(GetValue(MaskUseAsDisplayFormatProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(MaskUseAsDisplayFormatProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaskShowPlaceHoldersProperty As DependencyProperty = DependencyProperty.Register("MaskShowPlaceHolders", GetType(Boolean), GetType(TextEditSettings), New FrameworkPropertyMetadata(True))
        Public Property MaskShowPlaceHolders As Boolean
            Get
                Return CType(GetValue(MaskShowPlaceHoldersProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(MaskShowPlaceHoldersProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaskIgnoreBlankProperty As DependencyProperty = DependencyProperty.Register("MaskIgnoreBlank", GetType(Boolean), GetType(TextEditSettings), New FrameworkPropertyMetadata(True))
        Public Property MaskIgnoreBlank As Boolean
            Get
                Return CType(GetValue(MaskIgnoreBlankProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(MaskIgnoreBlankProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaskAutoCompleteProperty As DependencyProperty = DependencyProperty.Register("MaskAutoComplete", GetType(DevExpress.Xpf.Editors.AutoCompleteType), GetType(TextEditSettings), New FrameworkPropertyMetadata(CType(Nothing, DevExpress.Xpf.Editors.AutoCompleteType)))
        Public Property MaskAutoComplete As DevExpress.Xpf.Editors.AutoCompleteType
            Get
                Return CType(GetValue(MaskAutoCompleteProperty), DevExpress.Xpf.Editors.AutoCompleteType)
            End Get
            Set(value As DevExpress.Xpf.Editors.AutoCompleteType)
                SetValue(MaskAutoCompleteProperty, value)
            End Set
        End Property
        Public Shared ReadOnly TextWrappingProperty As DependencyProperty = DependencyProperty.Register("TextWrapping", GetType(TextWrapping), GetType(TextEditSettings), New FrameworkPropertyMetadata(TextWrapping.NoWrap))
        Public Property TextWrapping As TextWrapping
            Get
                Return CType(GetValue(TextWrappingProperty), TextWrapping)
            End Get
            Set(value As TextWrapping)
                SetValue(TextWrappingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaxLengthProperty As DependencyProperty = DependencyProperty.Register("MaxLength", GetType(Integer), GetType(TextEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property MaxLength As Integer
            Get
                Return CType(GetValue(MaxLengthProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(MaxLengthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ValidateOnTextInputProperty As DependencyProperty = DependencyProperty.Register("ValidateOnTextInput", GetType(Boolean), GetType(TextEditSettings), New FrameworkPropertyMetadata(True))
        Public Property ValidateOnTextInput As Boolean
            Get
                Return CType(GetValue(ValidateOnTextInputProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ValidateOnTextInputProperty, value)
            End Set
        End Property
    End Class

    Public Class ButtonEditSettings
        Inherits TextEditSettings
        Public Shared ReadOnly AllowDefaultButtonProperty As DependencyProperty = DependencyProperty.Register("AllowDefaultButton", GetType(Boolean), GetType(ButtonEditSettings), New FrameworkPropertyMetadata(True))
        Public Property AllowDefaultButton As Boolean
            Get
                Return CType(GetValue(AllowDefaultButtonProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowDefaultButtonProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsTextEditableProperty As DependencyProperty = DependencyProperty.Register("IsTextEditable", GetType(Boolean), GetType(ButtonEditSettings), New FrameworkPropertyMetadata(True))
        Public Property IsTextEditable As Boolean
            Get
                Return CType(GetValue(IsTextEditableProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsTextEditableProperty, value)
            End Set
        End Property
    End Class

    Public Class PopupBaseEditSettings
        Inherits ButtonEditSettings
    End Class

    <ContentProperty("Items")>
    Public Class ComboBoxEditSettings
        Inherits PopupBaseEditSettings
        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register("ItemsSource", GetType(Object), GetType(ComboBoxEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property ItemsSource As Object
            Get
                Return GetValue(ItemsSourceProperty)
            End Get
            Set(value As Object)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DisplayMemberProperty As DependencyProperty = DependencyProperty.Register("DisplayMember", GetType(String), GetType(ComboBoxEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property DisplayMember As String
            Get
                Return CType(GetValue(DisplayMemberProperty), String)
            End Get
            Set(value As String)
                SetValue(DisplayMemberProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ValueMemberProperty As DependencyProperty = DependencyProperty.Register("ValueMember", GetType(String), GetType(ComboBoxEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property ValueMember As String
            Get
                Return CType(GetValue(ValueMemberProperty), String)
            End Get
            Set(value As String)
                SetValue(ValueMemberProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AutoCompleteProperty As DependencyProperty = DependencyProperty.Register("AutoComplete", GetType(Boolean), GetType(ComboBoxEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AutoComplete As Boolean
            Get
                Return CType(GetValue(AutoCompleteProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AutoCompleteProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IncrementalSearchProperty As DependencyProperty = DependencyProperty.Register("IncrementalSearch", GetType(Boolean), GetType(ComboBoxEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IncrementalSearch As Boolean
            Get
                Return CType(GetValue(IncrementalSearchProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IncrementalSearchProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ImmediatePopupProperty As DependencyProperty = DependencyProperty.Register("ImmediatePopup", GetType(Boolean), GetType(ComboBoxEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ImmediatePopup As Boolean
            Get
                Return CType(GetValue(ImmediatePopupProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ImmediatePopupProperty, value)
            End Set
        End Property
        Private ReadOnly _items As New ObservableCollection(Of Object)
        Public ReadOnly Property Items As ObservableCollection(Of Object)
            Get
                Return _items
            End Get
        End Property
    End Class

    Public Class SpinEditSettings
        Inherits TextEditSettings
        Public Shared ReadOnly MinValueProperty As DependencyProperty = DependencyProperty.Register("MinValue", GetType(Nullable(Of Decimal)), GetType(SpinEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property MinValue As Nullable(Of Decimal)
            Get
                Return CType(GetValue(MinValueProperty), Nullable(Of Decimal))
            End Get
            Set(value As Nullable(Of Decimal))
                SetValue(MinValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaxValueProperty As DependencyProperty = DependencyProperty.Register("MaxValue", GetType(Nullable(Of Decimal)), GetType(SpinEditSettings), New FrameworkPropertyMetadata(Nothing))
        Public Property MaxValue As Nullable(Of Decimal)
            Get
                Return CType(GetValue(MaxValueProperty), Nullable(Of Decimal))
            End Get
            Set(value As Nullable(Of Decimal))
                SetValue(MaxValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IncrementProperty As DependencyProperty = DependencyProperty.Register("Increment", GetType(Decimal), GetType(SpinEditSettings), New FrameworkPropertyMetadata(1D))
        Public Property Increment As Decimal
            Get
                Return CType(GetValue(IncrementProperty), Decimal)
            End Get
            Set(value As Decimal)
                SetValue(IncrementProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsFloatValueProperty As DependencyProperty = DependencyProperty.Register("IsFloatValue", GetType(Boolean), GetType(SpinEditSettings), New FrameworkPropertyMetadata(True))
        Public Property IsFloatValue As Boolean
            Get
                Return CType(GetValue(IsFloatValueProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsFloatValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly UseAsyncModeProperty As DependencyProperty = DependencyProperty.Register("UseAsyncMode", GetType(Boolean), GetType(SpinEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property UseAsyncMode As Boolean
            Get
                Return CType(GetValue(UseAsyncModeProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(UseAsyncModeProperty, value)
            End Set
        End Property
        Public Shared ReadOnly UseCtrlIncrementProperty As DependencyProperty = DependencyProperty.Register("UseCtrlIncrement", GetType(Boolean), GetType(SpinEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property UseCtrlIncrement As Boolean
            Get
                Return CType(GetValue(UseCtrlIncrementProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(UseCtrlIncrementProperty, value)
            End Set
        End Property
    End Class

    Public Class CalcEditSettings
        Inherits PopupBaseEditSettings
    End Class

    Public Class CheckEditSettings
        Inherits BaseEditSettings
        Public Shared ReadOnly IsThreeStateProperty As DependencyProperty = DependencyProperty.Register("IsThreeState", GetType(Boolean), GetType(CheckEditSettings), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IsThreeState As Boolean
            Get
                Return CType(GetValue(IsThreeStateProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsThreeStateProperty, value)
            End Set
        End Property
    End Class

    Public Class ToggleSwitchEditSettings
        Inherits CheckEditSettings
    End Class

    Public Class ToggleSwitchEditSettingsExtension
        Inherits MarkupExtension
        Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
            Return New ToggleSwitchEditSettings()
        End Function
    End Class

    Public Class ImageEditSettings
        Inherits BaseEditSettings
        Public Shared ReadOnly ShowMenuProperty As DependencyProperty = DependencyProperty.Register("ShowMenu", GetType(Boolean), GetType(ImageEditSettings), New FrameworkPropertyMetadata(True))
        Public Property ShowMenu As Boolean
            Get
                Return CType(GetValue(ShowMenuProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowMenuProperty, value)
            End Set
        End Property
        Public Shared ReadOnly StretchProperty As DependencyProperty = DependencyProperty.Register("Stretch", GetType(Stretch), GetType(ImageEditSettings), New FrameworkPropertyMetadata(Stretch.Uniform))
        Public Property Stretch As Stretch
            Get
                Return CType(GetValue(StretchProperty), Stretch)
            End Get
            Set(value As Stretch)
                SetValue(StretchProperty, value)
            End Set
        End Property
    End Class

End Namespace

