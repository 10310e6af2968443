' Stand-in for DevExpress 13.1 (DevExpress.Xpf.Gauges.v13.1): the XAML namespace URI of the types in this assembly.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/gauges", "DevExpress.Xpf.Gauges")>
