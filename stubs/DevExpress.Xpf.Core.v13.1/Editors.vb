' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Editors): the editors. Each holds its EditValue and raises EditValueChanging/EditValueChanged when it changes; the text editors show a plain TextBox, the list, password, search and calculator editors WPF's own controls.

Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Windows.Controls.Primitives
Namespace DevExpress.Xpf.Editors
    Public Enum MaskType
        None
        DateTime
        DateTimeAdvancingCaret
        Numeric
        RegEx
        Regular
        Simple
    End Enum

    Public Enum AutoCompleteType
        [Default]
        None
        Strong
        Optimistic
    End Enum

    Public Enum GlyphKind
        None
        User
        Custom
        Apply
        Cancel
        Down
        DropDown
        Edit
        Left
        OK
        Plus
        Minus
        Redo
        Refresh
        Right
        Search
        Undo
        Up
        Regular
    End Enum

    Public Enum EditMode
        Standalone
        InplaceInactive
        InplaceActive
    End Enum

    Public Class EditValueChangingEventArgs
        Inherits RoutedEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
        Public Property OldValue As Object
        Public Property NewValue As Object
        Public Property IsCancel As Boolean
    End Class

    Public Class EditValueChangedEventArgs
        Inherits RoutedEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public ReadOnly Property NewValue As Object
    End Class

    Public Class ProcessNewValueEventArgs
        Inherits RoutedEventArgs
        Public Sub New(displayText As String)
            Me.DisplayText = displayText
        End Sub
        Public Property DisplayText As String
        Public Property PostponedValidation As Boolean
    End Class

    Public Delegate Sub EditValueChangingEventHandler(sender As Object, e As EditValueChangingEventArgs)
    Public Delegate Sub EditValueChangedEventHandler(sender As Object, e As EditValueChangedEventArgs)
    Public Delegate Sub ProcessNewValueEventHandler(sender As Object, e As ProcessNewValueEventArgs)
    ''' Shows a list's item as the text its editor gives for it (its DisplayMember).
    Friend Class ItemTextConverter
        Implements IValueConverter
        Private ReadOnly _text As Func(Of Object, Object)
        Private Sub New(text As Func(Of Object, Object))
            _text = text
        End Sub
        Friend Shared Function TemplateOf(text As Func(Of Object, Object)) As DataTemplate
            Dim block As New FrameworkElementFactory(GetType(TextBlock))
            block.SetBinding(TextBlock.TextProperty, New Binding() With {.Converter = New ItemTextConverter(text)})
            Return New DataTemplate() With {.VisualTree = block}
        End Function
        Public Function ToText(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Return Convert.ToString(_text(value), culture)
        End Function
        Public Function FromText(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return Binding.DoNothing
        End Function
    End Class

    Public Class BaseEditStyleSettings
        Inherits DependencyObject
    End Class

    Public Class TextEditStyleSettings
        Inherits BaseEditStyleSettings
    End Class

    Public Class TextEditIncrementalSearchStyleSettings
        Inherits TextEditStyleSettings
    End Class

    Public MustInherit Class BaseEdit
        Inherits Control
        Public Shared ReadOnly EditValueProperty As DependencyProperty = DependencyProperty.Register("EditValue", GetType(Object), GetType(BaseEdit), New FrameworkPropertyMetadata(Nothing, AddressOf EditValueChangedCallback))
        Public Property EditValue As Object
            Get
                Return CType(GetValue(EditValueProperty), Object)
            End Get
            Set(value As Object)
                SetValue(EditValueProperty, value)
            End Set
        End Property
        Private Shared Sub EditValueChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, BaseEdit).OnEditValueChanged(e)
        End Sub
        Public Shared ReadOnly IsReadOnlyProperty As DependencyProperty = DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(BaseEdit), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IsReadOnly As Boolean
            Get
                Return CType(GetValue(IsReadOnlyProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ShowBorderProperty As DependencyProperty = DependencyProperty.Register("ShowBorder", GetType(Boolean), GetType(BaseEdit), New FrameworkPropertyMetadata(True))
        Public Property ShowBorder As Boolean
            Get
                Return CType(GetValue(ShowBorderProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowBorderProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DisplayFormatStringProperty As DependencyProperty = DependencyProperty.Register("DisplayFormatString", GetType(String), GetType(BaseEdit), New FrameworkPropertyMetadata(Nothing, AddressOf DisplayFormatStringChangedCallback))
        Public Property DisplayFormatString As String
            Get
                Return CType(GetValue(DisplayFormatStringProperty), String)
            End Get
            Set(value As String)
                SetValue(DisplayFormatStringProperty, value)
            End Set
        End Property
        Private Shared Sub DisplayFormatStringChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, BaseEdit).OnDisplayFormatStringChanged(e)
        End Sub
        Public Shared ReadOnly NullTextProperty As DependencyProperty = DependencyProperty.Register("NullText", GetType(String), GetType(BaseEdit), New FrameworkPropertyMetadata(Nothing))
        Public Property NullText As String
            Get
                Return CType(GetValue(NullTextProperty), String)
            End Get
            Set(value As String)
                SetValue(NullTextProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EditModeProperty As DependencyProperty = DependencyProperty.Register("EditMode", GetType(EditMode), GetType(BaseEdit), New FrameworkPropertyMetadata(CType(Nothing, EditMode)))
        Public Property EditMode As EditMode
            Get
                Return CType(GetValue(EditModeProperty), EditMode)
            End Get
            Set(value As EditMode)
                SetValue(EditModeProperty, value)
            End Set
        End Property
        Public Event EditValueChanging As EditValueChangingEventHandler
        Public Event EditValueChanged As EditValueChangedEventHandler
        Private _reverting As Boolean

        Protected Overridable Sub OnEditValueChanged(e As DependencyPropertyChangedEventArgs)
            If _reverting Then Return
            Dim changing As New EditValueChangingEventArgs(e.OldValue, e.NewValue)
            RaiseEvent EditValueChanging(Me, changing)
            If changing.IsCancel Then
                _reverting = True
                Try
                    EditValue = e.OldValue
                Finally
                    _reverting = False
                End Try
                Return
            End If
            OnEditValueApplied(e.OldValue, e.NewValue)
            RaiseEvent EditValueChanged(Me, New EditValueChangedEventArgs(e.OldValue, e.NewValue))
        End Sub

        ''' The editor brings its own state (text, value, selection) in line with a new EditValue.
        Protected Overridable Sub OnEditValueApplied(oldValue As Object, newValue As Object)
        End Sub

        Protected Overridable Sub OnDisplayFormatStringChanged(e As DependencyPropertyChangedEventArgs)
        End Sub

        Public Overridable Function GetDisplayText(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            If Not String.IsNullOrEmpty(DisplayFormatString) AndAlso TypeOf value Is IFormattable Then
                Dim f As String = DisplayFormatString
                If f.Contains("{") Then Return String.Format(CultureInfo.CurrentCulture, f, value)
                Return CType(value, IFormattable).ToString(f, CultureInfo.CurrentCulture)
            End If
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        Public Property DisplayText As String
            Get
                Return GetDisplayText(EditValue)
            End Get
            Set(value As String)
                EditValue = value
            End Set
        End Property

    End Class

    Public Class TextEditBase
        Inherits BaseEdit
        Public Shared ReadOnly TextProperty As DependencyProperty = DependencyProperty.Register("Text", GetType(String), GetType(TextEditBase), New FrameworkPropertyMetadata("", AddressOf TextChangedCallback))
        Public Property Text As String
            Get
                Return CType(GetValue(TextProperty), String)
            End Get
            Set(value As String)
                SetValue(TextProperty, value)
            End Set
        End Property
        Private Shared Sub TextChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, TextEditBase).OnTextChanged(e)
        End Sub
        Public Shared ReadOnly MaxLengthProperty As DependencyProperty = DependencyProperty.Register("MaxLength", GetType(Integer), GetType(TextEditBase), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property MaxLength As Integer
            Get
                Return CType(GetValue(MaxLengthProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(MaxLengthProperty, value)
            End Set
        End Property
        Public Shared ReadOnly TextWrappingProperty As DependencyProperty = DependencyProperty.Register("TextWrapping", GetType(TextWrapping), GetType(TextEditBase), New FrameworkPropertyMetadata(TextWrapping.NoWrap))
        Public Property TextWrapping As TextWrapping
            Get
                Return CType(GetValue(TextWrappingProperty), TextWrapping)
            End Get
            Set(value As TextWrapping)
                SetValue(TextWrappingProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AcceptsTabProperty As DependencyProperty = DependencyProperty.Register("AcceptsTab", GetType(Boolean), GetType(TextEditBase), New FrameworkPropertyMetadata(False))
        Public Property AcceptsTab As Boolean
            Get
                Return CType(GetValue(AcceptsTabProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AcceptsTabProperty, value)
            End Set
        End Property
        Public Shared ReadOnly AcceptsReturnProperty As DependencyProperty = DependencyProperty.Register("AcceptsReturn", GetType(Boolean), GetType(TextEditBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AcceptsReturn As Boolean
            Get
                Return CType(GetValue(AcceptsReturnProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AcceptsReturnProperty, value)
            End Set
        End Property
        Public Shared ReadOnly HorizontalScrollBarVisibilityProperty As DependencyProperty = DependencyProperty.Register("HorizontalScrollBarVisibility", GetType(ScrollBarVisibility), GetType(TextEditBase), New FrameworkPropertyMetadata(ScrollBarVisibility.Hidden))
        Public Property HorizontalScrollBarVisibility As ScrollBarVisibility
            Get
                Return CType(GetValue(HorizontalScrollBarVisibilityProperty), ScrollBarVisibility)
            End Get
            Set(value As ScrollBarVisibility)
                SetValue(HorizontalScrollBarVisibilityProperty, value)
            End Set
        End Property
        Public Shared ReadOnly VerticalScrollBarVisibilityProperty As DependencyProperty = DependencyProperty.Register("VerticalScrollBarVisibility", GetType(ScrollBarVisibility), GetType(TextEditBase), New FrameworkPropertyMetadata(ScrollBarVisibility.Hidden))
        Public Property VerticalScrollBarVisibility As ScrollBarVisibility
            Get
                Return CType(GetValue(VerticalScrollBarVisibilityProperty), ScrollBarVisibility)
            End Get
            Set(value As ScrollBarVisibility)
                SetValue(VerticalScrollBarVisibilityProperty, value)
            End Set
        End Property
        Public Shared ReadOnly TextAlignmentProperty As DependencyProperty = DependencyProperty.Register("TextAlignment", GetType(TextAlignment), GetType(TextEditBase), New FrameworkPropertyMetadata(TextAlignment.Left))
        Public Property TextAlignment As TextAlignment
            Get
                Return CType(GetValue(TextAlignmentProperty), TextAlignment)
            End Get
            Set(value As TextAlignment)
                SetValue(TextAlignmentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SelectionStartProperty As DependencyProperty = DependencyProperty.Register("SelectionStart", GetType(Integer), GetType(TextEditBase), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property SelectionStart As Integer
            Get
                Return CType(GetValue(SelectionStartProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(SelectionStartProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SelectionLengthProperty As DependencyProperty = DependencyProperty.Register("SelectionLength", GetType(Integer), GetType(TextEditBase), New FrameworkPropertyMetadata(CType(Nothing, Integer)))
        Public Property SelectionLength As Integer
            Get
                Return CType(GetValue(SelectionLengthProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(SelectionLengthProperty, value)
            End Set
        End Property
        Private _syncing As Boolean
        Protected Friend TextBoxPart As TextBox

        Private Shared ReadOnly TextTemplate As New ControlTemplate(GetType(TextEditBase)) With {.VisualTree = BorderAround(TextBoxFactory())}

        ''' The editor's border (its BorderBrush, BorderThickness and Background) around a part.
        Friend Shared Function BorderAround(part As FrameworkElementFactory) As FrameworkElementFactory
            Dim border As New FrameworkElementFactory(GetType(System.Windows.Controls.Border))
            border.SetValue(System.Windows.Controls.Border.BorderBrushProperty, New TemplateBindingExtension(Control.BorderBrushProperty))
            border.SetValue(System.Windows.Controls.Border.BorderThicknessProperty, New TemplateBindingExtension(Control.BorderThicknessProperty))
            border.SetValue(System.Windows.Controls.Border.BackgroundProperty, New TemplateBindingExtension(Control.BackgroundProperty))
            border.AppendChild(part)
            Return border
        End Function

        ''' The text box (PART_Editor) that shows and edits the editor's Text.
        Friend Shared Function TextBoxFactory() As FrameworkElementFactory
            Dim box As New FrameworkElementFactory(GetType(TextBox), "PART_Editor")
            box.SetValue(TextBox.BorderThicknessProperty, New Thickness(0))
            box.SetValue(TextBox.BackgroundProperty, Brushes.Transparent)
            box.SetValue(TextBox.PaddingProperty, New TemplateBindingExtension(Control.PaddingProperty))
            box.SetValue(TextBox.HorizontalContentAlignmentProperty, New TemplateBindingExtension(Control.HorizontalContentAlignmentProperty))
            box.SetValue(TextBox.VerticalContentAlignmentProperty, New TemplateBindingExtension(Control.VerticalContentAlignmentProperty))
            box.SetValue(TextBox.TextWrappingProperty, New TemplateBindingExtension(TextWrappingProperty))
            box.SetValue(TextBox.AcceptsReturnProperty, New TemplateBindingExtension(AcceptsReturnProperty))
            box.SetValue(TextBox.MaxLengthProperty, New TemplateBindingExtension(MaxLengthProperty))
            box.SetValue(TextBox.IsReadOnlyProperty, New TemplateBindingExtension(IsReadOnlyProperty))
            box.SetValue(TextBox.TextAlignmentProperty, New TemplateBindingExtension(TextAlignmentProperty))
            box.SetBinding(TextBox.TextProperty, New Binding("Text") With {.RelativeSource = RelativeSource.TemplatedParent, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
            Return box
        End Function

        Public Sub New()
            Template = TextTemplate
            Focusable = True
            BorderThickness = New Thickness(1)
            BorderBrush = Brushes.Gray
            Background = Brushes.White
        End Sub

        Public Overrides Sub OnApplyTemplate()
            MyBase.OnApplyTemplate()
            TextBoxPart = TryCast(GetTemplateChild("PART_Editor"), TextBox)
        End Sub

        Protected Overrides Sub OnGotKeyboardFocus(e As KeyboardFocusChangedEventArgs)
            MyBase.OnGotKeyboardFocus(e)
            If EditCore IsNot Nothing AndAlso e.NewFocus Is Me Then EditCore.Focus()
        End Sub

        ''' The inner element that takes the keys (the text box), as the editor's core element.
        Public Overridable ReadOnly Property EditCore As IInputElement
            Get
                Return TextBoxPart
            End Get
        End Property

        Protected Overridable Sub OnTextChanged(e As DependencyPropertyChangedEventArgs)
            If _syncing Then Return
            _syncing = True
            Try
                EditValue = ParseText(CStr(e.NewValue))
            Finally
                _syncing = False
            End Try
        End Sub

        ''' The EditValue that the typed text stands for.
        Protected Overridable Function ParseText(text As String) As Object
            Return text
        End Function

        Protected Overrides Sub OnEditValueApplied(oldValue As Object, newValue As Object)
            If _syncing Then Return
            _syncing = True
            Try
                Text = GetDisplayText(newValue)
            Finally
                _syncing = False
            End Try
        End Sub

        Protected Overrides Sub OnDisplayFormatStringChanged(e As DependencyPropertyChangedEventArgs)
            ShowEditValue()
        End Sub

        ''' The text shows the EditValue as the editor now displays it.
        Protected Sub ShowEditValue()
            If Not _syncing AndAlso EditValue IsNot Nothing Then
                _syncing = True
                Try
                    Text = GetDisplayText(EditValue)
                Finally
                    _syncing = False
                End Try
            End If
        End Sub

        Public Sub SelectAll()
            If TextBoxPart IsNot Nothing Then TextBoxPart.SelectAll()
            SelectionStart = 0
            SelectionLength = If(Text, "").Length
        End Sub

        Public Sub [Select](start As Integer, length As Integer)
            If TextBoxPart IsNot Nothing Then TextBoxPart.Select(start, length)
            SelectionStart = start
            SelectionLength = length
        End Sub

        Public Property SelectedText As String
            Get
                If TextBoxPart IsNot Nothing Then Return TextBoxPart.SelectedText
                Dim t As String = If(Text, "")
                If SelectionStart >= t.Length Then Return ""
                Return t.Substring(SelectionStart, Math.Min(SelectionLength, t.Length - SelectionStart))
            End Get
            Set(value As String)
                If TextBoxPart IsNot Nothing Then TextBoxPart.SelectedText = value
            End Set
        End Property

        Public Property CaretIndex As Integer
            Get
                If TextBoxPart IsNot Nothing Then Return TextBoxPart.CaretIndex
                Return SelectionStart
            End Get
            Set(value As Integer)
                If TextBoxPart IsNot Nothing Then TextBoxPart.CaretIndex = value
                SelectionStart = value
            End Set
        End Property
    End Class

    Public Class TextEdit
        Inherits TextEditBase
        Public Shared ReadOnly MaskProperty As DependencyProperty = DependencyProperty.Register("Mask", GetType(String), GetType(TextEdit), New FrameworkPropertyMetadata(Nothing, AddressOf MaskChangedCallback))
        Public Property Mask As String
            Get
                Return CType(GetValue(MaskProperty), String)
            End Get
            Set(value As String)
                SetValue(MaskProperty, value)
            End Set
        End Property
        Private Shared Sub MaskChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, TextEdit).OnMaskChanged(e)
        End Sub
        Public Shared ReadOnly MaskTypeProperty As DependencyProperty = DependencyProperty.Register("MaskType", GetType(MaskType), GetType(TextEdit), New FrameworkPropertyMetadata(CType(Nothing, MaskType), AddressOf MaskTypeChangedCallback))
        Public Property MaskType As MaskType
            Get
                Return CType(GetValue(MaskTypeProperty), MaskType)
            End Get
            Set(value As MaskType)
                SetValue(MaskTypeProperty, value)
            End Set
        End Property
        Private Shared Sub MaskTypeChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, TextEdit).OnMaskTypeChanged(e)
        End Sub
        Public Shared ReadOnly MaskUseAsDisplayFormatProperty As DependencyProperty = DependencyProperty.Register("MaskUseAsDisplayFormat", GetType(Boolean), GetType(TextEdit), New FrameworkPropertyMetadata(CType(Nothing, Boolean), AddressOf MaskUseAsDisplayFormatChangedCallback))
        Public Property MaskUseAsDisplayFormat As Boolean
            Get
                Return CType(GetValue(MaskUseAsDisplayFormatProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(MaskUseAsDisplayFormatProperty, value)
            End Set
        End Property
        Private Shared Sub MaskUseAsDisplayFormatChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, TextEdit).OnMaskUseAsDisplayFormatChanged(e)
        End Sub
        Public Shared ReadOnly MaskShowPlaceHoldersProperty As DependencyProperty = DependencyProperty.Register("MaskShowPlaceHolders", GetType(Boolean), GetType(TextEdit), New FrameworkPropertyMetadata(True))
        Public Property MaskShowPlaceHolders As Boolean
            Get
                Return CType(GetValue(MaskShowPlaceHoldersProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(MaskShowPlaceHoldersProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaskIgnoreBlankProperty As DependencyProperty = DependencyProperty.Register("MaskIgnoreBlank", GetType(Boolean), GetType(TextEdit), New FrameworkPropertyMetadata(True))
        Public Property MaskIgnoreBlank As Boolean
            Get
                Return CType(GetValue(MaskIgnoreBlankProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(MaskIgnoreBlankProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaskAutoCompleteProperty As DependencyProperty = DependencyProperty.Register("MaskAutoComplete", GetType(AutoCompleteType), GetType(TextEdit), New FrameworkPropertyMetadata(CType(Nothing, AutoCompleteType)))
        Public Property MaskAutoComplete As AutoCompleteType
            Get
                Return CType(GetValue(MaskAutoCompleteProperty), AutoCompleteType)
            End Get
            Set(value As AutoCompleteType)
                SetValue(MaskAutoCompleteProperty, value)
            End Set
        End Property
        Public Shared ReadOnly LabelPositionProperty As DependencyProperty = DependencyProperty.Register("LabelPosition", GetType(Dock), GetType(TextEdit), New FrameworkPropertyMetadata(CType(Nothing, Dock)))
        Public Property LabelPosition As Dock
            Get
                Return CType(GetValue(LabelPositionProperty), Dock)
            End Get
            Set(value As Dock)
                SetValue(LabelPositionProperty, value)
            End Set
        End Property
        Public Shared ReadOnly StyleSettingsProperty As DependencyProperty = DependencyProperty.Register("StyleSettings", GetType(BaseEditStyleSettings), GetType(TextEdit), New FrameworkPropertyMetadata(CType(Nothing, BaseEditStyleSettings)))
        Public Property StyleSettings As BaseEditStyleSettings
            Get
                Return CType(GetValue(StyleSettingsProperty), BaseEditStyleSettings)
            End Get
            Set(value As BaseEditStyleSettings)
                SetValue(StyleSettingsProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ValidateOnTextInputProperty As DependencyProperty = DependencyProperty.Register("ValidateOnTextInput", GetType(Boolean), GetType(TextEdit), New FrameworkPropertyMetadata(True))
        Public Property ValidateOnTextInput As Boolean
            Get
                Return CType(GetValue(ValidateOnTextInputProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ValidateOnTextInputProperty, value)
            End Set
        End Property
        Protected Overridable Sub OnMaskChanged(e As DependencyPropertyChangedEventArgs)
            OnDisplayFormatStringChanged(e)
        End Sub
        Protected Overridable Sub OnMaskTypeChanged(e As DependencyPropertyChangedEventArgs)
            OnDisplayFormatStringChanged(e)
        End Sub
        Protected Overridable Sub OnMaskUseAsDisplayFormatChanged(e As DependencyPropertyChangedEventArgs)
            OnDisplayFormatStringChanged(e)
        End Sub

        Public Overrides Function GetDisplayText(value As Object) As String
            If MaskUseAsDisplayFormat AndAlso MaskType = MaskType.Numeric AndAlso Not String.IsNullOrEmpty(Mask) AndAlso String.IsNullOrEmpty(DisplayFormatString) Then
                Dim d As Decimal
                If value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso Decimal.TryParse(Convert.ToString(value, CultureInfo.CurrentCulture), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then
                    Try
                        Return d.ToString(Mask, CultureInfo.CurrentCulture)
                    Catch ex As FormatException
                        Return d.ToString(CultureInfo.CurrentCulture)
                    End Try
                End If
            End If
            Return MyBase.GetDisplayText(value)
        End Function

        Protected Overrides Function ParseText(text As String) As Object
            If MaskType = MaskType.Numeric Then Return NumberOf(text)
            Return text
        End Function

        ''' The Decimal a numeric editor's text stands for: 0 when it is empty, the EditValue as it was when it is no number.
        Protected Function NumberOf(text As String) As Object
            Dim d As Decimal
            If String.IsNullOrWhiteSpace(text) OrElse text.Trim() = "-" Then Return 0D
            If Decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return d
            Return EditValue
        End Function

        ''' Whether the text the user is typing fits the mask (a numeric mask takes a number only).
        Protected Overridable Function IsTextAllowed(text As String) As Boolean
            Dim d As Decimal
            Return MaskType <> MaskType.Numeric OrElse text.Trim() = "" OrElse text.Trim() = "-" OrElse Decimal.TryParse(text, NumberStyles.Number, CultureInfo.CurrentCulture, d)
        End Function

        ''' A typed character that would make the text break the mask is not taken.
        Protected Overrides Sub OnPreviewTextInput(e As TextCompositionEventArgs)
            MyBase.OnPreviewTextInput(e)
            Dim box As TextBox = TextBoxPart
            If e.Handled OrElse box Is Nothing OrElse e.OriginalSource IsNot box Then Return
            If Not IsTextAllowed(box.Text.Remove(box.SelectionStart, box.SelectionLength).Insert(box.SelectionStart, e.Text)) Then e.Handled = True
        End Sub
    End Class

    Public Class ButtonInfo
        Inherits ContentControl
        Public Shared ReadOnly GlyphKindProperty As DependencyProperty = DependencyProperty.Register("GlyphKind", GetType(GlyphKind), GetType(ButtonInfo), New FrameworkPropertyMetadata(CType(Nothing, GlyphKind)))
        Public Property GlyphKind As GlyphKind
            Get
                Return CType(GetValue(GlyphKindProperty), GlyphKind)
            End Get
            Set(value As GlyphKind)
                SetValue(GlyphKindProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsDefaultButtonProperty As DependencyProperty = DependencyProperty.Register("IsDefaultButton", GetType(Boolean), GetType(ButtonInfo), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IsDefaultButton As Boolean
            Get
                Return CType(GetValue(IsDefaultButtonProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsDefaultButtonProperty, value)
            End Set
        End Property
        Public Shared ReadOnly CommandProperty As DependencyProperty = DependencyProperty.Register("Command", GetType(ICommand), GetType(ButtonInfo), New FrameworkPropertyMetadata(CType(Nothing, ICommand)))
        Public Property Command As ICommand
            Get
                Return CType(GetValue(CommandProperty), ICommand)
            End Get
            Set(value As ICommand)
                SetValue(CommandProperty, value)
            End Set
        End Property
        Public Shared ReadOnly CommandParameterProperty As DependencyProperty = DependencyProperty.Register("CommandParameter", GetType(Object), GetType(ButtonInfo), New FrameworkPropertyMetadata(Nothing))
        Public Property CommandParameter As Object
            Get
                Return CType(GetValue(CommandParameterProperty), Object)
            End Get
            Set(value As Object)
                SetValue(CommandParameterProperty, value)
            End Set
        End Property
        Public Event Click As RoutedEventHandler
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RoutedEventArgs())
            If Command IsNot Nothing AndAlso Command.CanExecute(CommandParameter) Then Command.Execute(CommandParameter)
        End Sub
    End Class

    <ContentProperty("Buttons")>
    Public Class ButtonEdit
        Inherits TextEdit
        Public Shared ReadOnly AllowDefaultButtonProperty As DependencyProperty = DependencyProperty.Register("AllowDefaultButton", GetType(Boolean), GetType(ButtonEdit), New FrameworkPropertyMetadata(True))
        Public Property AllowDefaultButton As Boolean
            Get
                Return CType(GetValue(AllowDefaultButtonProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AllowDefaultButtonProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsTextEditableProperty As DependencyProperty = DependencyProperty.Register("IsTextEditable", GetType(Boolean), GetType(ButtonEdit), New FrameworkPropertyMetadata(True))
        Public Property IsTextEditable As Boolean
            Get
                Return CType(GetValue(IsTextEditableProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsTextEditableProperty, value)
            End Set
        End Property
        Private ReadOnly _buttons As New ObservableCollection(Of ButtonInfo)
        Public ReadOnly Property Buttons As ObservableCollection(Of ButtonInfo)
            Get
                Return _buttons
            End Get
        End Property
    End Class

    Public Class PopupBaseEdit
        Inherits ButtonEdit
        Public Shared ReadOnly IsPopupOpenProperty As DependencyProperty = DependencyProperty.Register("IsPopupOpen", GetType(Boolean), GetType(PopupBaseEdit), New FrameworkPropertyMetadata(CType(Nothing, Boolean), AddressOf IsPopupOpenChangedCallback))
        Public Property IsPopupOpen As Boolean
            Get
                Return CType(GetValue(IsPopupOpenProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsPopupOpenProperty, value)
            End Set
        End Property
        Private Shared Sub IsPopupOpenChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, PopupBaseEdit).OnIsPopupOpenChanged(e)
        End Sub
        Public Shared ReadOnly ImmediatePopupProperty As DependencyProperty = DependencyProperty.Register("ImmediatePopup", GetType(Boolean), GetType(PopupBaseEdit), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property ImmediatePopup As Boolean
            Get
                Return CType(GetValue(ImmediatePopupProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ImmediatePopupProperty, value)
            End Set
        End Property
        Public Event PopupOpened As RoutedEventHandler
        Public Event PopupClosed As RoutedEventHandler
        Public Event PopupOpening As RoutedEventHandler
        Protected Overridable Sub OnIsPopupOpenChanged(e As DependencyPropertyChangedEventArgs)
            If CBool(e.NewValue) Then
                RaiseEvent PopupOpening(Me, New RoutedEventArgs())
                RaiseEvent PopupOpened(Me, New RoutedEventArgs())
            Else
                RaiseEvent PopupClosed(Me, New RoutedEventArgs())
            End If
        End Sub
        Public Sub ClosePopup()
            IsPopupOpen = False
        End Sub
    End Class

    ''' Keeps the decimal Value of a numeric editor (PopupCalcEdit, SpinEdit) and its EditValue in step.
    Friend Module DecimalValueSync
        ''' Runs copy unless a copy between the two is already under way (busy is the editor's own flag).
        Friend Sub CopyOnce(ByRef busy As Boolean, copy As Action)
            If busy Then Return
            busy = True
            Try
                copy()
            Finally
                busy = False
            End Try
        End Sub

        ''' The decimal an EditValue stands for; 0 when it is empty or no number.
        Friend Function ToDecimal(value As Object) As Decimal
            Dim d As Decimal
            If value IsNot Nothing AndAlso Decimal.TryParse(Convert.ToString(value, CultureInfo.CurrentCulture), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return d
            Return 0D
        End Function
    End Module

    Public Class PopupCalcEdit
        Inherits PopupBaseEdit
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Decimal), GetType(PopupCalcEdit), New FrameworkPropertyMetadata(CType(Nothing, Decimal), AddressOf ValueChangedCallback))
        Public Property Value As Decimal
            Get
                Return CType(GetValue(ValueProperty), Decimal)
            End Get
            Set(value As Decimal)
                SetValue(ValueProperty, value)
            End Set
        End Property
        Private Shared Sub ValueChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, PopupCalcEdit).OnValueChanged(e)
        End Sub
        Private _inValue As Boolean
        Public Sub New()
            MaskType = MaskType.Numeric
        End Sub
        Protected Overridable Sub OnValueChanged(e As DependencyPropertyChangedEventArgs)
            DecimalValueSync.CopyOnce(_inValue, Sub() EditValue = e.NewValue)
        End Sub
        Protected Overrides Sub OnEditValueApplied(oldValue As Object, newValue As Object)
            MyBase.OnEditValueApplied(oldValue, newValue)
            DecimalValueSync.CopyOnce(_inValue, Sub() Value = DecimalValueSync.ToDecimal(newValue))
        End Sub
    End Class

    Public Class SpinEdit
        Inherits TextEdit
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Decimal), GetType(SpinEdit), New FrameworkPropertyMetadata(CType(Nothing, Decimal), AddressOf ValueChangedCallback))
        Public Property Value As Decimal
            Get
                Return CType(GetValue(ValueProperty), Decimal)
            End Get
            Set(value As Decimal)
                SetValue(ValueProperty, value)
            End Set
        End Property
        Private Shared Sub ValueChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, SpinEdit).OnValueChanged(e)
        End Sub
        Public Shared ReadOnly MinValueProperty As DependencyProperty = DependencyProperty.Register("MinValue", GetType(Nullable(Of Decimal)), GetType(SpinEdit), New FrameworkPropertyMetadata(Nothing))
        Public Property MinValue As Nullable(Of Decimal)
            Get
                Return CType(GetValue(MinValueProperty), Nullable(Of Decimal))
            End Get
            Set(value As Nullable(Of Decimal))
                SetValue(MinValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly MaxValueProperty As DependencyProperty = DependencyProperty.Register("MaxValue", GetType(Nullable(Of Decimal)), GetType(SpinEdit), New FrameworkPropertyMetadata(Nothing))
        Public Property MaxValue As Nullable(Of Decimal)
            Get
                Return CType(GetValue(MaxValueProperty), Nullable(Of Decimal))
            End Get
            Set(value As Nullable(Of Decimal))
                SetValue(MaxValueProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IncrementProperty As DependencyProperty = DependencyProperty.Register("Increment", GetType(Decimal), GetType(SpinEdit), New FrameworkPropertyMetadata(1D))
        Public Property Increment As Decimal
            Get
                Return CType(GetValue(IncrementProperty), Decimal)
            End Get
            Set(value As Decimal)
                SetValue(IncrementProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsFloatValueProperty As DependencyProperty = DependencyProperty.Register("IsFloatValue", GetType(Boolean), GetType(SpinEdit), New FrameworkPropertyMetadata(True))
        Public Property IsFloatValue As Boolean
            Get
                Return CType(GetValue(IsFloatValueProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsFloatValueProperty, value)
            End Set
        End Property
        Private _inValue As Boolean
        Public Sub New()
            MaskType = MaskType.Numeric
        End Sub
        Protected Overridable Sub OnValueChanged(e As DependencyPropertyChangedEventArgs)
            DecimalValueSync.CopyOnce(_inValue, Sub() EditValue = e.NewValue)
        End Sub
        Protected Overrides Sub OnEditValueApplied(oldValue As Object, newValue As Object)
            MyBase.OnEditValueApplied(oldValue, newValue)
            DecimalValueSync.CopyOnce(_inValue, Sub() Value = DecimalValueSync.ToDecimal(newValue))
        End Sub
        ''' Raises or lowers the value by Increment, kept within MinValue..MaxValue.
        Public Sub SpinUp()
            SetSpun(Value + Increment)
        End Sub
        Public Sub SpinDown()
            SetSpun(Value - Increment)
        End Sub
        Private Sub SetSpun(v As Decimal)
            If Not IsFloatValue Then v = Decimal.Truncate(v)
            EditValue = InRange(v)
        End Sub
        Private Function InRange(v As Decimal) As Decimal
            If MinValue.HasValue AndAlso v < MinValue.Value Then v = MinValue.Value
            If MaxValue.HasValue AndAlso v > MaxValue.Value Then v = MaxValue.Value
            Return v
        End Function
        ''' Typed text gives a Decimal within MinValue..MaxValue, whatever the mask.
        Protected Overrides Function ParseText(text As String) As Object
            Dim v As Object = NumberOf(text)
            Return If(TypeOf v Is Decimal, InRange(CDec(v)), v)
        End Function
        ''' A number set as Text beyond the range (which could not be typed) shows the value kept within it.
        Protected Overrides Sub OnTextChanged(e As DependencyPropertyChangedEventArgs)
            MyBase.OnTextChanged(e)
            Dim t As String = If(CStr(e.NewValue), "")
            Dim v As Object = NumberOf(t)
            If TypeOf v Is Decimal AndAlso InRange(CDec(v)) <> CDec(v) AndAlso Not IsTextAllowed(t) Then Text = GetDisplayText(EditValue)
        End Sub
        ''' The typed text must fit a RegEx mask and give no number above MaxValue (nor a negative one below MinValue).
        Protected Overrides Function IsTextAllowed(text As String) As Boolean
            If MaskType = MaskType.RegEx AndAlso Not String.IsNullOrEmpty(Mask) Then
                If Not Regex.IsMatch(text, "^(?:" & Mask & ")$") Then Return False
            ElseIf Not MyBase.IsTextAllowed(text) Then
                Return False
            End If
            Dim d As Decimal
            If Not Decimal.TryParse(text, NumberStyles.Number, CultureInfo.CurrentCulture, d) Then Return True
            Return Not (MaxValue.HasValue AndAlso d > MaxValue.Value) AndAlso Not (MinValue.HasValue AndAlso d < MinValue.Value AndAlso d <= 0)
        End Function
        Protected Overrides Sub OnPreviewKeyDown(e As KeyEventArgs)
            MyBase.OnPreviewKeyDown(e)
            If e.Handled OrElse IsReadOnly Then Return
            If e.Key = Key.Up Then
                SpinUp() : e.Handled = True
            ElseIf e.Key = Key.Down Then
                SpinDown() : e.Handled = True
            End If
        End Sub
    End Class

    Public Class ComboBoxEditItem
        Inherits ContentControl
    End Class

    Public Class LookUpEditBase
        Inherits PopupBaseEdit
        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register("ItemsSource", GetType(Object), GetType(LookUpEditBase), New FrameworkPropertyMetadata(Nothing, AddressOf ItemsSourceChangedCallback))
        Public Property ItemsSource As Object
            Get
                Return GetValue(ItemsSourceProperty)
            End Get
            Set(value As Object)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property
        Private Shared Sub ItemsSourceChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, LookUpEditBase).OnItemsSourceChanged(e)
            CType(d, LookUpEditBase).ShowList()
        End Sub
        Public Shared ReadOnly DisplayMemberProperty As DependencyProperty = DependencyProperty.Register("DisplayMember", GetType(String), GetType(LookUpEditBase), New FrameworkPropertyMetadata(Nothing, AddressOf DisplayMemberChangedCallback))
        Public Property DisplayMember As String
            Get
                Return CType(GetValue(DisplayMemberProperty), String)
            End Get
            Set(value As String)
                SetValue(DisplayMemberProperty, value)
            End Set
        End Property
        Private Shared Sub DisplayMemberChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, LookUpEditBase).OnDisplayMemberChanged(e)
        End Sub
        Public Shared ReadOnly ValueMemberProperty As DependencyProperty = DependencyProperty.Register("ValueMember", GetType(String), GetType(LookUpEditBase), New FrameworkPropertyMetadata(Nothing, AddressOf ValueMemberChangedCallback))
        Public Property ValueMember As String
            Get
                Return CType(GetValue(ValueMemberProperty), String)
            End Get
            Set(value As String)
                SetValue(ValueMemberProperty, value)
            End Set
        End Property
        Private Shared Sub ValueMemberChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, LookUpEditBase).OnValueMemberChanged(e)
        End Sub
        Public Shared ReadOnly SelectedIndexProperty As DependencyProperty = DependencyProperty.Register("SelectedIndex", GetType(Integer), GetType(LookUpEditBase), New FrameworkPropertyMetadata(-1, AddressOf SelectedIndexChangedCallback))
        Public Property SelectedIndex As Integer
            Get
                Return CType(GetValue(SelectedIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(SelectedIndexProperty, value)
            End Set
        End Property
        Private Shared Sub SelectedIndexChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, LookUpEditBase).OnSelectedIndexChanged(e)
            CType(d, LookUpEditBase).ShowList()
        End Sub
        Public Shared ReadOnly SelectedItemProperty As DependencyProperty = DependencyProperty.Register("SelectedItem", GetType(Object), GetType(LookUpEditBase), New FrameworkPropertyMetadata(Nothing, AddressOf SelectedItemChangedCallback))
        Public Property SelectedItem As Object
            Get
                Return CType(GetValue(SelectedItemProperty), Object)
            End Get
            Set(value As Object)
                SetValue(SelectedItemProperty, value)
            End Set
        End Property
        Private Shared Sub SelectedItemChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, LookUpEditBase).OnSelectedItemChanged(e)
        End Sub
        Public Shared ReadOnly AutoCompleteProperty As DependencyProperty = DependencyProperty.Register("AutoComplete", GetType(Boolean), GetType(LookUpEditBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property AutoComplete As Boolean
            Get
                Return CType(GetValue(AutoCompleteProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(AutoCompleteProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IncrementalSearchProperty As DependencyProperty = DependencyProperty.Register("IncrementalSearch", GetType(Boolean), GetType(LookUpEditBase), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IncrementalSearch As Boolean
            Get
                Return CType(GetValue(IncrementalSearchProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IncrementalSearchProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FilterConditionProperty As DependencyProperty = DependencyProperty.Register("FilterCondition", GetType(Object), GetType(LookUpEditBase), New FrameworkPropertyMetadata(Nothing))
        Public Property FilterCondition As Object
            Get
                Return CType(GetValue(FilterConditionProperty), Object)
            End Get
            Set(value As Object)
                SetValue(FilterConditionProperty, value)
            End Set
        End Property
        Public Event ProcessNewValue As ProcessNewValueEventHandler
        Public Event SelectedIndexChanged As RoutedEventHandler
        Private ReadOnly _items As New ObservableCollection(Of Object)
        Private _selecting As Boolean
        Private _parsing As Boolean
        Private _combo As ComboBox
        Private _showing As Boolean

        Public ReadOnly Property Items As ObservableCollection(Of Object)
            Get
                Return _items
            End Get
        End Property

        ''' A WPF ComboBox (PART_Combo) offers the list; the text box lies over its text area while IsTextEditable.
        Private Shared ReadOnly ListTemplate As ControlTemplate = MakeListTemplate()
        Private Shared Function MakeListTemplate() As ControlTemplate
            Dim panel As New FrameworkElementFactory(GetType(Grid))
            Dim combo As New FrameworkElementFactory(GetType(ComboBox), "PART_Combo")
            combo.SetBinding(ComboBox.IsDropDownOpenProperty, New Binding("IsPopupOpen") With {.RelativeSource = RelativeSource.TemplatedParent, .Mode = BindingMode.TwoWay})
            panel.AppendChild(combo)
            Dim box As FrameworkElementFactory = TextBoxFactory()
            box.SetValue(TextBox.BackgroundProperty, New TemplateBindingExtension(BackgroundProperty))
            box.SetValue(FrameworkElement.MarginProperty, New Thickness(2, 2, SystemParameters.VerticalScrollBarWidth + 2, 2))
            box.SetBinding(UIElement.VisibilityProperty, New Binding("IsTextEditable") With {.RelativeSource = RelativeSource.TemplatedParent, .Converter = New BooleanToVisibilityConverter()})
            panel.AppendChild(box)
            Return New ControlTemplate(GetType(LookUpEditBase)) With {.VisualTree = panel}
        End Function

        Public Sub New()
            Template = ListTemplate
        End Sub

        Public Overrides Sub OnApplyTemplate()
            MyBase.OnApplyTemplate()
            If _combo IsNot Nothing Then RemoveHandler _combo.SelectionChanged, AddressOf OnComboPicked
            _combo = TryCast(GetTemplateChild("PART_Combo"), ComboBox)
            If _combo Is Nothing Then Return
            _combo.ItemTemplate = ItemTextConverter.TemplateOf(AddressOf GetDisplayOf)
            AddHandler _combo.SelectionChanged, AddressOf OnComboPicked
            ShowList()
        End Sub

        ''' The text box while the text is editable, else the list.
        Public Overrides ReadOnly Property EditCore As IInputElement
            Get
                Return If(IsTextEditable, MyBase.EditCore, _combo)
            End Get
        End Property

        ''' The list shows the editor's rows and selection.
        Private Sub ShowList()
            If _combo Is Nothing Then Return
            _showing = True
            Try
                _combo.ItemsSource = GetItemList()
                _combo.SelectedIndex = SelectedIndex
            Finally
                _showing = False
            End Try
        End Sub

        ''' A row picked in the list becomes the editor's selection (a read-only editor keeps its own).
        Private Sub OnComboPicked(sender As Object, e As SelectionChangedEventArgs)
            e.Handled = True
            If _showing OrElse _combo.SelectedIndex < 0 Then Return
            If IsReadOnly Then ShowList() Else SelectedIndex = _combo.SelectedIndex
        End Sub

        Protected Overrides Sub OnPreviewKeyDown(e As KeyEventArgs)
            MyBase.OnPreviewKeyDown(e)
            If Not e.Handled AndAlso (e.Key = Key.F4 OrElse (e.Key = Key.System AndAlso e.SystemKey = Key.Down)) Then
                IsPopupOpen = Not IsPopupOpen
                e.Handled = True
            End If
        End Sub

        ''' The selected entry of the list itself (for a DataView source, its DataRowView).
        Public ReadOnly Property SelectedItemValue As Object
            Get
                Return SelectedItem
            End Get
        End Property

        ''' The rows the editor offers: ItemsSource when set, else Items.
        Public Function GetItemList() As IList
            Return ItemListOf(ItemsSource, _items)
        End Function

        ''' The rows an editor's source stands for (a DataTable's default view, a list, a list source or
        ''' any sequence); the editor's own items when there is no source.
        Public Shared Function ItemListOf(src As Object, items As IList) As IList
            If src Is Nothing Then Return items
            If TypeOf src Is DataTable Then Return CType(src, DataTable).DefaultView
            If TypeOf src Is IList Then Return CType(src, IList)
            If TypeOf src Is IListSource Then Return CType(src, IListSource).GetList()
            Return CType(src, IEnumerable).Cast(Of Object)().ToList()
        End Function

        Public Shared Function GetMember(item As Object, member As String) As Object
            If item Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(member) Then
                If TypeOf item Is ContentControl Then Return CType(item, ContentControl).Content
                Return item
            End If
            If TypeOf item Is DataRowView Then
                Dim rv As DataRowView = CType(item, DataRowView)
                If rv.DataView.Table.Columns.Contains(member) Then Return rv(member)
                Return Nothing
            End If
            If TypeOf item Is DataRow Then Return CType(item, DataRow)(member)
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(member, True)
            If pd Is Nothing Then Return Nothing
            Return pd.GetValue(item)
        End Function

        Public Function GetValueOf(item As Object) As Object
            Return GetMember(item, ValueMember)
        End Function

        Public Function GetDisplayOf(item As Object) As Object
            Return GetMember(item, DisplayMember)
        End Function

        Public Overrides Function GetDisplayText(value As Object) As String
            Dim list As IList = GetItemList()
            For Each item As Object In list
                If Object.Equals(GetValueOf(item), value) OrElse (value IsNot Nothing AndAlso Convert.ToString(GetValueOf(item)) = Convert.ToString(value)) Then
                    Return Convert.ToString(GetDisplayOf(item))
                End If
            Next
            Return MyBase.GetDisplayText(value)
        End Function

        Protected Overrides Function ParseText(text As String) As Object
            Dim list As IList = GetItemList()
            For Each item As Object In list
                If Convert.ToString(GetDisplayOf(item)) = text Then Return GetValueOf(item)
            Next
            If Not String.IsNullOrEmpty(text) Then
                Dim e As New ProcessNewValueEventArgs(text)
                RaiseEvent ProcessNewValue(Me, e)
            End If
            Return If(IsTextEditable, CObj(text), EditValue)
        End Function

        ''' New rows take up the EditValue's row and show its text; rows refilled while the text is
        ''' being parsed (the user typing) raise no SelectedIndexChanged.
        Protected Overridable Sub OnItemsSourceChanged(e As DependencyPropertyChangedEventArgs)
            SyncSelectionFromValue(Not _parsing)
            ShowRowText()
        End Sub
        Protected Overridable Sub OnDisplayMemberChanged(e As DependencyPropertyChangedEventArgs)
            ShowRowText()
        End Sub
        Protected Overridable Sub OnValueMemberChanged(e As DependencyPropertyChangedEventArgs)
            SyncSelectionFromValue()
            ShowRowText()
        End Sub

        ''' The box shows the display text of the EditValue's row, once the rows hold it.
        Private Sub ShowRowText()
            If SelectedIndex >= 0 Then ShowEditValue()
        End Sub

        Protected Overrides Sub OnTextChanged(e As DependencyPropertyChangedEventArgs)
            _parsing = True
            Try
                MyBase.OnTextChanged(e)
            Finally
                _parsing = False
            End Try
        End Sub

        Protected Overridable Sub OnSelectedIndexChanged(e As DependencyPropertyChangedEventArgs)
            If _selecting Then Return
            Dim list As IList = GetItemList()
            Dim i As Integer = CInt(e.NewValue)
            _selecting = True
            Try
                SelectedItem = If(i >= 0 AndAlso i < list.Count, list(i), Nothing)
                EditValue = If(SelectedItem Is Nothing, Nothing, GetValueOf(SelectedItem))
            Finally
                _selecting = False
            End Try
            RaiseEvent SelectedIndexChanged(Me, New RoutedEventArgs(Nothing, Me))
        End Sub

        Protected Overridable Sub OnSelectedItemChanged(e As DependencyPropertyChangedEventArgs)
            If _selecting Then Return
            Dim list As IList = GetItemList()
            _selecting = True
            Try
                SelectedIndex = If(e.NewValue Is Nothing, -1, list.IndexOf(e.NewValue))
                EditValue = If(e.NewValue Is Nothing, Nothing, GetValueOf(e.NewValue))
            Finally
                _selecting = False
            End Try
            RaiseEvent SelectedIndexChanged(Me, New RoutedEventArgs(Nothing, Me))
        End Sub

        Protected Overrides Sub OnEditValueApplied(oldValue As Object, newValue As Object)
            MyBase.OnEditValueApplied(oldValue, newValue)
            If Not _selecting Then SyncSelectionFromValue()
        End Sub

        Private Sub SyncSelectionFromValue(Optional raise As Boolean = True)
            If _selecting Then Return
            Dim list As IList = GetItemList()
            Dim found As Integer = -1
            Dim v As Object = EditValue
            If v IsNot Nothing Then
                For i As Integer = 0 To list.Count - 1
                    Dim iv As Object = GetValueOf(list(i))
                    If Object.Equals(iv, v) OrElse Convert.ToString(iv) = Convert.ToString(v) Then found = i : Exit For
                Next
            End If
            Dim oldIndex As Integer = SelectedIndex
            _selecting = True
            Try
                SelectedIndex = found
                SelectedItem = If(found >= 0, list(found), Nothing)
            Finally
                _selecting = False
            End Try
            If raise AndAlso oldIndex <> found Then RaiseEvent SelectedIndexChanged(Me, New RoutedEventArgs(Nothing, Me))
        End Sub
    End Class

    Public Class ComboBoxEdit
        Inherits LookUpEditBase
    End Class

    Public Class FontEdit
        Inherits ComboBoxEdit
        Public Sub New()
            For Each f As FontFamily In Fonts.SystemFontFamilies.OrderBy(Function(x) x.Source)
                Items.Add(f)
            Next
        End Sub
        ''' Typed text gives the font of that name; text that names no font leaves the value as it is.
        Protected Overrides Function ParseText(text As String) As Object
            Dim v As Object = MyBase.ParseText(text)
            Return If(TypeOf v Is FontFamily, v, EditValue)
        End Function
    End Class

    Public Class ListBoxEdit
        Inherits BaseEdit
        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register("ItemsSource", GetType(IEnumerable), GetType(ListBoxEdit), New FrameworkPropertyMetadata(Nothing, AddressOf ItemsSourceChangedCallback))
        Public Property ItemsSource As IEnumerable
            Get
                Return CType(GetValue(ItemsSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property
        Public Shared ReadOnly DisplayMemberProperty As DependencyProperty = DependencyProperty.Register("DisplayMember", GetType(String), GetType(ListBoxEdit), New FrameworkPropertyMetadata(Nothing))
        Public Property DisplayMember As String
            Get
                Return CType(GetValue(DisplayMemberProperty), String)
            End Get
            Set(value As String)
                SetValue(DisplayMemberProperty, value)
            End Set
        End Property
        Public Shared ReadOnly ValueMemberProperty As DependencyProperty = DependencyProperty.Register("ValueMember", GetType(String), GetType(ListBoxEdit), New FrameworkPropertyMetadata(Nothing))
        Public Property ValueMember As String
            Get
                Return CType(GetValue(ValueMemberProperty), String)
            End Get
            Set(value As String)
                SetValue(ValueMemberProperty, value)
            End Set
        End Property
        Public Shared ReadOnly SelectedIndexProperty As DependencyProperty = DependencyProperty.Register("SelectedIndex", GetType(Integer), GetType(ListBoxEdit), New FrameworkPropertyMetadata(-1, AddressOf SelectedIndexChangedCallback))
        Public Property SelectedIndex As Integer
            Get
                Return CType(GetValue(SelectedIndexProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(SelectedIndexProperty, value)
            End Set
        End Property
        Private Shared Sub SelectedIndexChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, ListBoxEdit).OnSelectedIndexChanged(e)
            CType(d, ListBoxEdit).ShowList()
        End Sub
        Public Shared ReadOnly SelectedItemProperty As DependencyProperty = DependencyProperty.Register("SelectedItem", GetType(Object), GetType(ListBoxEdit), New FrameworkPropertyMetadata(Nothing, AddressOf SelectedItemChangedCallback))
        Public Property SelectedItem As Object
            Get
                Return CType(GetValue(SelectedItemProperty), Object)
            End Get
            Set(value As Object)
                SetValue(SelectedItemProperty, value)
            End Set
        End Property
        Private Shared Sub SelectedItemChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, ListBoxEdit).OnSelectedItemChanged(e)
        End Sub
        Public Shared ReadOnly SelectionModeProperty As DependencyProperty = DependencyProperty.Register("SelectionMode", GetType(SelectionMode), GetType(ListBoxEdit), New FrameworkPropertyMetadata(SelectionMode.Single))
        Public Property SelectionMode As SelectionMode
            Get
                Return CType(GetValue(SelectionModeProperty), SelectionMode)
            End Get
            Set(value As SelectionMode)
                SetValue(SelectionModeProperty, value)
            End Set
        End Property
        Public Event SelectedIndexChanged As RoutedEventHandler
        Private ReadOnly _items As New ObservableCollection(Of Object)
        Private _selecting As Boolean
        Private _list As ListBox
        Private _showing As Boolean
        Public ReadOnly Property Items As ObservableCollection(Of Object)
            Get
                Return _items
            End Get
        End Property
        Private Function GetItemList() As IList
            Return LookUpEditBase.ItemListOf(ItemsSource, _items)
        End Function

        ''' A WPF ListBox (PART_List) shows the rows and takes the pick.
        Private Shared ReadOnly ListTemplate As ControlTemplate = MakeTemplate()
        Private Shared Function MakeTemplate() As ControlTemplate
            Dim list As New FrameworkElementFactory(GetType(ListBox), "PART_List")
            list.SetValue(ListBox.SelectionModeProperty, New TemplateBindingExtension(SelectionModeProperty))
            Return New ControlTemplate(GetType(ListBoxEdit)) With {.VisualTree = list}
        End Function
        Public Sub New()
            Template = ListTemplate
        End Sub
        Public Overrides Sub OnApplyTemplate()
            MyBase.OnApplyTemplate()
            If _list IsNot Nothing Then RemoveHandler _list.SelectionChanged, AddressOf OnListPicked
            _list = TryCast(GetTemplateChild("PART_List"), ListBox)
            If _list Is Nothing Then Return
            _list.ItemTemplate = ItemTextConverter.TemplateOf(Function(item) LookUpEditBase.GetMember(item, DisplayMember))
            AddHandler _list.SelectionChanged, AddressOf OnListPicked
            ShowList()
        End Sub
        Private Sub ShowList()
            If _list Is Nothing Then Return
            _showing = True
            Try
                _list.ItemsSource = GetItemList()
                _list.SelectedIndex = SelectedIndex
            Finally
                _showing = False
            End Try
        End Sub
        Private Sub OnListPicked(sender As Object, e As SelectionChangedEventArgs)
            e.Handled = True
            If Not _showing Then SelectedIndex = _list.SelectedIndex
        End Sub
        ''' Focus given to the editor goes on to its list, which takes the arrow keys.
        Protected Overrides Sub OnGotKeyboardFocus(e As KeyboardFocusChangedEventArgs)
            MyBase.OnGotKeyboardFocus(e)
            If e.NewFocus IsNot Me Then Return
            ApplyTemplate()
            If _list IsNot Nothing Then _list.Focus()
        End Sub
        ''' New rows come with no selection: the old row, index and value are dropped.
        Private Shared Sub ItemsSourceChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim edit As ListBoxEdit = CType(d, ListBoxEdit)
            edit._selecting = True
            Try
                edit.SelectedIndex = -1
                edit.SelectedItem = Nothing
                edit.EditValue = Nothing
            Finally
                edit._selecting = False
            End Try
            edit.ShowList()
        End Sub
        Protected Overridable Sub OnSelectedIndexChanged(e As DependencyPropertyChangedEventArgs)
            If _selecting Then Return
            Dim list As IList = GetItemList()
            Dim i As Integer = CInt(e.NewValue)
            _selecting = True
            Try
                SelectedItem = If(i >= 0 AndAlso i < list.Count, list(i), Nothing)
                EditValue = LookUpEditBase.GetMember(SelectedItem, ValueMember)
            Finally
                _selecting = False
            End Try
            RaiseEvent SelectedIndexChanged(Me, New RoutedEventArgs(Nothing, Me))
        End Sub
        Protected Overridable Sub OnSelectedItemChanged(e As DependencyPropertyChangedEventArgs)
            If _selecting Then Return
            SelectedIndex = If(e.NewValue Is Nothing, -1, GetItemList().IndexOf(e.NewValue))
        End Sub
    End Class

    ''' Draws a WPF PasswordBox (PART_Password), kept in step with Text, so the password is not shown.
    Public Class PasswordBoxEdit
        Inherits TextEditBase
        Private _box As PasswordBox
        Private Shared ReadOnly PasswordTemplate As ControlTemplate = MakeTemplate()
        Private Shared Function MakeTemplate() As ControlTemplate
            Dim box As New FrameworkElementFactory(GetType(PasswordBox), "PART_Password")
            box.SetValue(PasswordBox.BorderThicknessProperty, New Thickness(0))
            box.SetValue(PasswordBox.BackgroundProperty, Brushes.Transparent)
            box.SetValue(PasswordBox.PaddingProperty, New TemplateBindingExtension(PaddingProperty))
            box.SetValue(PasswordBox.MaxLengthProperty, New TemplateBindingExtension(MaxLengthProperty))
            Return New ControlTemplate(GetType(PasswordBoxEdit)) With {.VisualTree = BorderAround(box)}
        End Function
        Public Sub New()
            Template = PasswordTemplate
        End Sub
        Public Overrides Sub OnApplyTemplate()
            MyBase.OnApplyTemplate()
            _box = TryCast(GetTemplateChild("PART_Password"), PasswordBox)
            If _box Is Nothing Then Return
            AddHandler _box.PasswordChanged, Sub() Text = _box.Password
            ShowPassword()
        End Sub
        Public Overrides ReadOnly Property EditCore As IInputElement
            Get
                Return _box
            End Get
        End Property
        Protected Overrides Sub OnTextChanged(e As DependencyPropertyChangedEventArgs)
            MyBase.OnTextChanged(e)
            ShowPassword()
        End Sub
        Private Sub ShowPassword()
            If _box IsNot Nothing AndAlso _box.Password <> If(Text, "") Then _box.Password = If(Text, "")
        End Sub
        Public Property Password As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
    End Class

    Public Class CheckEdit
        Inherits BaseEdit
        Public Shared ReadOnly IsCheckedProperty As DependencyProperty = DependencyProperty.Register("IsChecked", GetType(Nullable(Of Boolean)), GetType(CheckEdit), New FrameworkPropertyMetadata(False, AddressOf IsCheckedChangedCallback))
        Public Property IsChecked As Nullable(Of Boolean)
            Get
                Return CType(GetValue(IsCheckedProperty), Nullable(Of Boolean))
            End Get
            Set(value As Nullable(Of Boolean))
                SetValue(IsCheckedProperty, value)
            End Set
        End Property
        Private Shared Sub IsCheckedChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, CheckEdit).OnIsCheckedChanged(e)
        End Sub
        Public Shared ReadOnly ContentProperty As DependencyProperty = DependencyProperty.Register("Content", GetType(Object), GetType(CheckEdit), New FrameworkPropertyMetadata(Nothing))
        Public Property Content As Object
            Get
                Return CType(GetValue(ContentProperty), Object)
            End Get
            Set(value As Object)
                SetValue(ContentProperty, value)
            End Set
        End Property
        Public Shared ReadOnly IsThreeStateProperty As DependencyProperty = DependencyProperty.Register("IsThreeState", GetType(Boolean), GetType(CheckEdit), New FrameworkPropertyMetadata(CType(Nothing, Boolean)))
        Public Property IsThreeState As Boolean
            Get
                Return CType(GetValue(IsThreeStateProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsThreeStateProperty, value)
            End Set
        End Property
        Public Event Checked As RoutedEventHandler
        Public Event Unchecked As RoutedEventHandler
        Public Event Indeterminate As RoutedEventHandler
        Private _sync As Boolean
        Protected Overridable Sub OnIsCheckedChanged(e As DependencyPropertyChangedEventArgs)
            If Not _sync Then
                _sync = True
                Try
                    EditValue = e.NewValue
                Finally
                    _sync = False
                End Try
            End If
            Dim v As Nullable(Of Boolean) = CType(e.NewValue, Nullable(Of Boolean))
            If Not v.HasValue Then
                RaiseEvent Indeterminate(Me, New RoutedEventArgs())
            ElseIf v.Value Then
                RaiseEvent Checked(Me, New RoutedEventArgs())
            Else
                RaiseEvent Unchecked(Me, New RoutedEventArgs())
            End If
        End Sub
        Protected Overrides Sub OnEditValueApplied(oldValue As Object, newValue As Object)
            If _sync Then Return
            _sync = True
            Try
                If newValue Is Nothing OrElse TypeOf newValue Is DBNull Then IsChecked = If(IsThreeState, CType(Nothing, Nullable(Of Boolean)), False) Else IsChecked = CBool(newValue)
            Finally
                _sync = False
            End Try
        End Sub
        Protected Overrides Sub OnMouseLeftButtonUp(e As MouseButtonEventArgs)
            MyBase.OnMouseLeftButtonUp(e)
            If Not IsReadOnly AndAlso IsEnabled Then IsChecked = Not (IsChecked = True)
        End Sub
    End Class

    Public Class ImageEdit
        Inherits BaseEdit
        Public Shared ReadOnly SourceProperty As DependencyProperty = DependencyProperty.Register("Source", GetType(ImageSource), GetType(ImageEdit), New FrameworkPropertyMetadata(Nothing, AddressOf SourceChangedCallback))
        Public Property Source As ImageSource
            Get
                Return CType(GetValue(SourceProperty), ImageSource)
            End Get
            Set(value As ImageSource)
                SetValue(SourceProperty, value)
            End Set
        End Property
        Private Shared Sub SourceChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, ImageEdit).OnSourceChanged(e)
        End Sub
        Public Shared ReadOnly ShowMenuProperty As DependencyProperty = DependencyProperty.Register("ShowMenu", GetType(Boolean), GetType(ImageEdit), New FrameworkPropertyMetadata(True))
        Public Property ShowMenu As Boolean
            Get
                Return CType(GetValue(ShowMenuProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ShowMenuProperty, value)
            End Set
        End Property
        Public Shared ReadOnly StretchProperty As DependencyProperty = DependencyProperty.Register("Stretch", GetType(Stretch), GetType(ImageEdit), New FrameworkPropertyMetadata(Stretch.Uniform))
        Public Property Stretch As Stretch
            Get
                Return CType(GetValue(StretchProperty), Stretch)
            End Get
            Set(value As Stretch)
                SetValue(StretchProperty, value)
            End Set
        End Property
        Private Shared ReadOnly ImageTemplate As ControlTemplate = MakeTemplate()
        Private Shared Function MakeTemplate() As ControlTemplate
            Dim img As New FrameworkElementFactory(GetType(Image))
            img.SetValue(Image.SourceProperty, New TemplateBindingExtension(SourceProperty))
            img.SetValue(Image.StretchProperty, New TemplateBindingExtension(StretchProperty))
            Return New ControlTemplate(GetType(ImageEdit)) With {.VisualTree = img}
        End Function
        Public Sub New()
            Template = ImageTemplate
        End Sub
        Protected Overridable Sub OnSourceChanged(e As DependencyPropertyChangedEventArgs)
            If Not Object.Equals(EditValue, e.NewValue) Then EditValue = e.NewValue
        End Sub
        Protected Overrides Sub OnEditValueApplied(oldValue As Object, newValue As Object)
            If TypeOf newValue Is ImageSource Then
                Source = CType(newValue, ImageSource)
            ElseIf TypeOf newValue Is Byte() Then
                Dim bmp As New System.Windows.Media.Imaging.BitmapImage()
                bmp.BeginInit()
                bmp.StreamSource = New IO.MemoryStream(CType(newValue, Byte()))
                bmp.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
                bmp.EndInit()
                Source = bmp
            ElseIf newValue Is Nothing OrElse TypeOf newValue Is DBNull Then
                Source = Nothing
            End If
        End Sub
    End Class

    ' A plain calculator: a display over a pad of WPF buttons, worked by clicks or by typed keys (digits, . + - * /,
    ' = or Enter, Backspace, Escape or Delete to clear); Value is the number shown.
    Public Class Calculator
        Inherits Control
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Decimal), GetType(Calculator), New FrameworkPropertyMetadata(CType(Nothing, Decimal)))
        Public Property Value As Decimal
            Get
                Return CType(GetValue(ValueProperty), Decimal)
            End Get
            Set(value As Decimal)
                SetValue(ValueProperty, value)
            End Set
        End Property
        Private Shared ReadOnly PadKeys As String() = {"C", "<", "/", "*", "7", "8", "9", "-", "4", "5", "6", "+", "1", "2", "3", "=", "0", "."}
        Private Shared ReadOnly PadTemplate As ControlTemplate = MakeTemplate()
        Private Shared Function MakeTemplate() As ControlTemplate
            Dim panel As New FrameworkElementFactory(GetType(DockPanel))
            panel.SetValue(FrameworkElement.FlowDirectionProperty, FlowDirection.LeftToRight)
            Dim screen As New FrameworkElementFactory(GetType(TextBlock), "PART_Display")
            screen.SetValue(DockPanel.DockProperty, Dock.Top)
            screen.SetValue(TextBlock.TextAlignmentProperty, TextAlignment.Right)
            screen.SetValue(TextBlock.FontSizeProperty, 20.0)
            screen.SetValue(TextBlock.PaddingProperty, New Thickness(4))
            panel.AppendChild(screen)
            Dim pad As New FrameworkElementFactory(GetType(UniformGrid))
            pad.SetValue(UniformGrid.ColumnsProperty, 4)
            For Each k As String In PadKeys
                Dim b As New FrameworkElementFactory(GetType(Button))
                b.SetValue(ContentControl.ContentProperty, k)
                b.SetValue(UIElement.FocusableProperty, False)
                b.SetValue(FrameworkElement.MarginProperty, New Thickness(2))
                pad.AppendChild(b)
            Next
            panel.AppendChild(pad)
            Return New ControlTemplate(GetType(Calculator)) With {.VisualTree = panel}
        End Function
        Private _screen As TextBlock
        Private _entry As String = "0"
        Private _total As Decimal
        Private _op As String = ""
        Private _fresh As Boolean = True
        Public Sub New()
            Template = PadTemplate
            Focusable = True
            [AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(Sub(s, e) Press(CStr(CType(e.OriginalSource, Button).Content))))
        End Sub
        Public Overrides Sub OnApplyTemplate()
            MyBase.OnApplyTemplate()
            _screen = TryCast(GetTemplateChild("PART_Display"), TextBlock)
            If _screen IsNot Nothing Then _screen.Text = _entry
        End Sub
        Protected Overrides Sub OnTextInput(e As TextCompositionEventArgs)
            MyBase.OnTextInput(e)
            If e.Text.Length = 1 AndAlso "0123456789.+-*/=".Contains(e.Text) Then
                Press(e.Text)
                e.Handled = True
            End If
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Select Case e.Key
                Case Key.Enter : Press("=")
                Case Key.Back : Press("<")
                Case Key.Escape, Key.Delete : Press("C")
                Case Else : Return
            End Select
            e.Handled = True
        End Sub
        ''' One key: a digit or the point adds to the number being typed; an operator or = works out the pending one.
        Private Sub Press(k As String)
            Try
                Select Case k
                    Case "C"
                        _entry = "0" : _total = 0 : _op = "" : _fresh = True
                    Case "<"
                        If Not _fresh Then _entry = If(_entry.Length > 1, _entry.Substring(0, _entry.Length - 1), "0")
                    Case "+", "-", "*", "/", "="
                        If Not _fresh OrElse _op = "" Then _total = Work(_total, _op, Decimal.Parse(_entry, CultureInfo.InvariantCulture))
                        _op = If(k = "=", "", k)
                        _entry = _total.ToString(CultureInfo.InvariantCulture)
                        _fresh = True
                    Case Else
                        If _fresh Then _entry = "0" : _fresh = False
                        If k = "." Then
                            If Not _entry.Contains(".") Then _entry &= "."
                        Else
                            _entry = If(_entry = "0", k, _entry & k)
                        End If
                End Select
                Value = Decimal.Parse(_entry, CultureInfo.InvariantCulture)
            Catch ex As OverflowException
                Press("C")
            End Try
            If _screen IsNot Nothing Then _screen.Text = _entry
        End Sub
        Private Shared Function Work(a As Decimal, op As String, b As Decimal) As Decimal
            Select Case op
                Case "+" : Return a + b
                Case "-" : Return a - b
                Case "*" : Return a * b
                Case "/" : Return If(b = 0, a, a / b)
            End Select
            Return b
        End Function
    End Class

    ''' Draws a WPF TextBox whose text is SearchText.
    Public Class SearchControl
        Inherits Control
        Private Shared ReadOnly SearchTemplate As ControlTemplate = MakeTemplate()
        Private Shared Function MakeTemplate() As ControlTemplate
            Dim box As New FrameworkElementFactory(GetType(TextBox), "PART_Editor")
            box.SetBinding(TextBox.TextProperty, New Binding("SearchText") With {.RelativeSource = RelativeSource.TemplatedParent, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
            Return New ControlTemplate(GetType(SearchControl)) With {.VisualTree = box}
        End Function
        Public Sub New()
            Template = SearchTemplate
        End Sub
        Public Shared ReadOnly SearchTextProperty As DependencyProperty = DependencyProperty.Register("SearchText", GetType(String), GetType(SearchControl), New FrameworkPropertyMetadata(Nothing))
        Public Property SearchText As String
            Get
                Return CType(GetValue(SearchTextProperty), String)
            End Get
            Set(value As String)
                SetValue(SearchTextProperty, value)
            End Set
        End Property
        Public Shared ReadOnly NullTextProperty As DependencyProperty = DependencyProperty.Register("NullText", GetType(String), GetType(SearchControl), New FrameworkPropertyMetadata(Nothing))
        Public Property NullText As String
            Get
                Return CType(GetValue(NullTextProperty), String)
            End Get
            Set(value As String)
                SetValue(NullTextProperty, value)
            End Set
        End Property
        Public Shared ReadOnly FilterCriteriaProperty As DependencyProperty = DependencyProperty.Register("FilterCriteria", GetType(Object), GetType(SearchControl), New FrameworkPropertyMetadata(Nothing))
        Public Property FilterCriteria As Object
            Get
                Return CType(GetValue(FilterCriteriaProperty), Object)
            End Get
            Set(value As Object)
                SetValue(FilterCriteriaProperty, value)
            End Set
        End Property
    End Class

End Namespace

