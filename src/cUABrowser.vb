''' <summary>
''' Posts one analytics hit to the collection endpoint. isOk says whether the last hit was
''' accepted; a hit that cannot be delivered only leaves isOk False.
''' </summary>
Public Class cUABrowser

    Public isOk As Boolean

    Public Sub post(ByVal data As String)
        Try
            Using client As New System.Net.WebClient
                client.UploadString(My.Settings.UAEndpoint, data)
            End Using
            isOk = True
        Catch ex As Exception
            isOk = False
        End Try
    End Sub

End Class
