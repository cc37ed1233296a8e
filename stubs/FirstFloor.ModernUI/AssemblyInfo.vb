' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
' The XAML namespace MicroVK writes as xmlns:mui="http://firstfloorsoftware.com/ModernUI", and where
' the default looks of the controls (Themes/Generic.xaml) are found.
Imports System.Windows.Markup

<Assembly: ThemeInfo(ResourceDictionaryLocation.None, ResourceDictionaryLocation.SourceAssembly)>
<Assembly: XmlnsDefinition("http://firstfloorsoftware.com/ModernUI", "FirstFloor.ModernUI.Windows.Controls")>
