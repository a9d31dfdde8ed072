Imports Microsoft.Win32

Namespace Library

    ''' <summary>
    ''' The program's settings in the registry: HKCU\Software\JalnorexSoftware\ePap\[section]
    ''' (Mono keeps the registry in files). A section may start with "\"; Nothing means the base
    ''' key itself. Section names are matched without regard to case, as on Windows.
    ''' </summary>
    Public Class RegUtil

        Public Const BaseKeyPath As String = "Software\JalnorexSoftware\ePap"

        Private Shared Function OpenSection(ByVal section As String, ByVal writable As Boolean) As RegistryKey
            Dim key As RegistryKey = If(writable, Registry.CurrentUser.CreateSubKey(BaseKeyPath), Registry.CurrentUser.OpenSubKey(BaseKeyPath))
            If key Is Nothing Then Return Nothing
            For Each part As String In If(section, "").Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim name As String = key.GetSubKeyNames().FirstOrDefault(Function(n) String.Equals(n, part, StringComparison.OrdinalIgnoreCase))
                Dim child As RegistryKey
                If name IsNot Nothing Then
                    child = key.OpenSubKey(name, writable)
                ElseIf writable Then
                    child = key.CreateSubKey(part)
                Else
                    child = Nothing
                End If
                key.Close()
                If child Is Nothing Then Return Nothing
                key = child
            Next
            Return key
        End Function

        Private Shared Function GetValue(ByVal name As String, ByVal section As String) As Object
            Using key As RegistryKey = OpenSection(section, False)
                If key Is Nothing Then Return Nothing
                Return key.GetValue(name)
            End Using
        End Function

        ''' <summary>The value as text; "" when it is not there.</summary>
        Public Shared Function GetSettingString(ByVal name As String, ByVal section As String) As String
            Return NullReplace.NStr(GetValue(name, section))
        End Function

        ''' <summary>The value as a number; 0 when it is not there.</summary>
        Public Shared Function GetSettingInteger(ByVal name As String, ByVal section As String) As Integer
            Return NullReplace.NInt(GetValue(name, section))
        End Function

        ''' <summary>The value as a flag ("1"/"True"); False when it is not there.</summary>
        Public Shared Function GetSettingBool(ByVal name As String, ByVal section As String) As Boolean
            Return NullReplace.NBool(GetValue(name, section))
        End Function

        ''' <summary>A binary value; a text value gives its UTF-8 bytes; Nothing when not there.</summary>
        Public Shared Function GetSettingBytes(ByVal name As String, ByVal section As String) As Byte()
            Dim value As Object = GetValue(name, section)
            If TypeOf value Is Byte() Then Return DirectCast(value, Byte())
            If value Is Nothing Then Return Nothing
            Return Text.Encoding.UTF8.GetBytes(value.ToString())
        End Function

        Public Shared Sub SaveSettingString(ByVal name As String, ByVal value As String, ByVal section As String)
            Using key As RegistryKey = OpenSection(section, True)
                key.SetValue(name, If(value, ""))
            End Using
        End Sub

        ''' <summary>
        ''' A value under a full key path ("HKEY_CURRENT_USER\Software\..."), as text; "" when not there.
        ''' </summary>
        Public Shared Function GetGeneralSettingString(ByVal keyPath As String, ByVal name As String) As String
            Return NullReplace.NStr(Registry.GetValue(keyPath, name, Nothing))
        End Function

    End Class

End Namespace
