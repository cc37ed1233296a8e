' Stand-in for MahApps.Metro (not served by NuGet here): only the members MicroVK uses.
' The XAML namespace http://metro.mahapps.com/winfx/xaml/controls, and where the Flyout's default
' look (Themes/Generic.xaml) is found.
Imports System.Windows.Markup

<Assembly: ThemeInfo(ResourceDictionaryLocation.None, ResourceDictionaryLocation.SourceAssembly)>
<Assembly: XmlnsDefinition("http://metro.mahapps.com/winfx/xaml/controls", "MahApps.Metro.Controls")>
