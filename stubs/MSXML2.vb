' Stand-in for MSXML 6 (MSXML2.DOMDocument60), which these machines lack: only the typed element
' that turns bytes into base64 text and back for the "bin.base64" data type.
Namespace MSXML2

    Public Class DOMDocument60

        Public Function createElement(ByVal tagName As String) As Object
            Return New IXMLDOMElement
        End Function

    End Class

    Public Class IXMLDOMElement

        Public Property DataType As String

        Public Property Text As String = ""

        ''' <summary>
        ''' For "bin.base64" the bytes that Text encodes; text that is not valid base64 raises an
        ''' error, as MSXML does.
        ''' </summary>
        Public Property nodeTypedValue As Object
            Get
                If DataType = "bin.base64" Then Return Convert.FromBase64String(Text)
                Return Text
            End Get
            Set(ByVal value As Object)
                If DataType = "bin.base64" Then
                    Text = Convert.ToBase64String(CType(value, Byte()))
                Else
                    Text = CStr(value)
                End If
            End Set
        End Property

    End Class

End Namespace
