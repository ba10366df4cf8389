' A small working replacement for MahApps.Metro: maps its XAML namespace to the controls.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://metro.mahapps.com/winfx/xaml/controls", "MahApps.Metro.Controls")>
<Assembly: XmlnsPrefix("http://metro.mahapps.com/winfx/xaml/controls", "Controls")>
