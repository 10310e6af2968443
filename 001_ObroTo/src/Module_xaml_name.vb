Imports System.Reflection
Imports System.Runtime.CompilerServices

''' <summary>
''' Views whose fields are declared in their own code (Sharik_MainWindows, MainViewPage) load a XAML
''' without x:Class, so the markup compiler generates no second copy of those fields. After the
''' XAML is loaded, each WithEvents field takes the element of the same x:Name, through its
''' property, so that the Handles clauses of the view attach to it.
''' </summary>
Module Module_xaml_name

    Sub xaml_name_be_field(ByVal view As FrameworkElement)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim t As Type = view.GetType()
        For Each f As FieldInfo In t.GetFields(flags)
            ' A WithEvents field is stored as _name with AccessedThroughProperty("name").
            Dim a = CType(Attribute.GetCustomAttribute(f, GetType(AccessedThroughPropertyAttribute)), AccessedThroughPropertyAttribute)
            If a Is Nothing Then Continue For
            Dim element As Object = view.FindName(a.PropertyName)
            If element Is Nothing OrElse Not f.FieldType.IsInstanceOfType(element) Then Continue For
            Dim p As PropertyInfo = t.GetProperty(a.PropertyName, flags)
            If p IsNot Nothing Then
                p.SetValue(view, element, Nothing)
            Else
                f.SetValue(view, element)
            End If
        Next
    End Sub

End Module
