Imports System.Globalization
Imports System.Resources
Imports System.Reflection


Friend Module LocalizationSettings
    Friend _showDetails As Boolean
    Friend _showTerms As Boolean
    Friend _separatorChar As Char
    Friend _baseText As String
    Friend _alternateText As String
    Friend _primaryCulture As New CultureInfo("en-US")
    ''' <summary>
    ''' Each variable receives its own new CultureInfo instance.
    ''' </summary>
    Friend _secondaryCulture, _tertiaryCulture As New CultureInfo("en-US")
    ''' <summary>
    ''' A missing resource set fails only when a resource is first read.
    ''' </summary>
    Friend Resources As New ResourceManager("_convertidor", GetType(MainForm).Assembly)
End Module

Friend Module StaticDefaults
End Module
