' Stand-in for DevExpress 13.1 (DevExpress.Xpf.LayoutControl.v13.1): the XAML namespace URIs of the types in this assembly.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/layoutcontrol", "DevExpress.Xpf.LayoutControl")>
<Assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/layout", "DevExpress.Xpf.LayoutControl")>
