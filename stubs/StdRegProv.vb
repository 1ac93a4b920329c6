' Stand-in for WMI's registry provider (winmgmts:...\root\default:StdRegProv), which these
' machines lack. GetObject gives a StdRegProv for such a moniker and hands every other call on to
' Microsoft.VisualBasic's; StdRegProv reads the registry itself through Microsoft.Win32.
Imports Microsoft.Win32

Public Module WmiMoniker

    Public Function GetObject(ByVal PathName As String) As Object
        If PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) AndAlso _
            PathName.EndsWith(":StdRegProv", StringComparison.OrdinalIgnoreCase) Then
            Return New StdRegProv
        End If
        Return Interaction.GetObject(PathName)
    End Function

End Module

''' <summary>
''' Returns 0 on success. Where the key or value is missing it returns WMI's non-zero result
''' and leaves the out value as it was.
''' </summary>
Public Class StdRegProv

    ' The handle is the hive's number (&H80000002 is HKEY_LOCAL_MACHINE), as RegistryHive numbers them.
    Private Shared Function OpenKey(ByVal hDefKey As Integer, ByVal sSubKeyName As String) As RegistryKey
        Return RegistryKey.OpenBaseKey(CType(hDefKey, RegistryHive), RegistryView.Default).OpenSubKey(sSubKeyName)
    End Function

    Public Function EnumKey(ByVal hDefKey As Integer, ByVal sSubKeyName As String, ByRef sNames As Object) As Integer
        Using key As RegistryKey = OpenKey(hDefKey, sSubKeyName)
            If key Is Nothing Then Return 2
            sNames = key.GetSubKeyNames().Cast(Of Object)().ToArray()
        End Using
        Return 0
    End Function

    Public Function GetStringValue(ByVal hDefKey As Integer, ByVal sSubKeyName As String, ByVal sValueName As String, ByRef sValue As Object) As Integer
        Using key As RegistryKey = OpenKey(hDefKey, sSubKeyName)
            Dim value As Object = If(key Is Nothing, Nothing, key.GetValue(sValueName))
            If value Is Nothing Then Return If(key Is Nothing, 2, 1)
            sValue = CStr(value)
        End Using
        Return 0
    End Function

End Class
