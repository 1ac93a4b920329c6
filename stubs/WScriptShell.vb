' Stand-in for Windows Script Host's shell (CreateObject("WScript.Shell")), which these machines
' lack. A shortcut is a text file at its path, one "Name=Value" property a line; CreateShortcut
' reads the properties already saved there, so a copied link keeps those that are not set again.
Imports System.Runtime.InteropServices

<ProgId("WScript.Shell")> _
Public Class WshShell

    Public Function CreateShortcut(ByVal PathLink As String) As Object
        Return New WshShortcut(PathLink)
    End Function

End Class

Public Class WshShortcut

    Private ReadOnly FullName As String
    Private ReadOnly Properties As New Dictionary(Of String, String)

    Public Sub New(ByVal PathLink As String)
        FullName = PathLink
        If File.Exists(PathLink) Then
            For Each line As String In File.ReadAllLines(PathLink)
                Dim parts() As String = line.Split(New Char() {"="c}, 2)
                If parts.Length = 2 Then Properties(parts(0)) = parts(1)
            Next
        End If
    End Sub

    Public WriteOnly Property TargetPath As String
        Set(ByVal value As String)
            Properties("TargetPath") = value
        End Set
    End Property

    Public WriteOnly Property WorkingDirectory As String
        Set(ByVal value As String)
            Properties("WorkingDirectory") = value
        End Set
    End Property

    Public WriteOnly Property Description As String
        Set(ByVal value As String)
            Properties("Description") = value
        End Set
    End Property

    Public WriteOnly Property Arguments As String
        Set(ByVal value As String)
            Properties("Arguments") = value
        End Set
    End Property

    Public Sub Save()
        File.WriteAllLines(FullName, Properties.Select(Function(p) p.Key & "=" & p.Value))
    End Sub

End Class
