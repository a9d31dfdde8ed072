Imports System.Configuration
Imports System.IO
Imports System.Xml.Linq

Namespace Data

    ''' <summary>Reads settings from the program's .config file.</summary>
    Public NotInheritable Class ConfigUtil

        Private Sub New()
        End Sub

        ''' <summary>appSettings value of the key, or defaultValue if it is not set.</summary>
        Public Shared Function GetAppSettingsProperty(ByVal key As String, ByVal defaultValue As String) As String
            Dim value As String = ConfigurationManager.AppSettings(key)
            If value Is Nothing Then Return defaultValue
            Return value
        End Function

        ''' <summary>
        ''' The attribute valueName of the first element elementName in section sectionName whose
        ''' attribute keyName equals keyValue, e.g. ("appSettings", "add", "key", "X", "value", "")
        ''' reads &lt;appSettings&gt;&lt;add key="X" value="..."/&gt;. defaultValue if there is none.
        ''' </summary>
        Public Shared Function GetConfigElement(ByVal sectionName As String, ByVal elementName As String,
                                                ByVal keyName As String, ByVal keyValue As String,
                                                ByVal valueName As String, ByVal defaultValue As String) As String
            Dim configFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            If String.IsNullOrEmpty(configFile) OrElse Not File.Exists(configFile) Then Return defaultValue
            For Each section As XElement In XDocument.Load(configFile).Descendants(sectionName)
                For Each element As XElement In section.Elements(elementName)
                    If CStr(element.Attribute(keyName)) = keyValue AndAlso element.Attribute(valueName) IsNot Nothing Then
                        Return element.Attribute(valueName).Value
                    End If
                Next
            Next
            Return defaultValue
        End Function

    End Class

End Namespace
