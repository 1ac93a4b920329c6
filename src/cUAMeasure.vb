''' <summary>
''' The program's analytics client. It sends usage hits to the collection endpoint
''' (My.Settings.UAEndpoint) in Measurement Protocol version 1: an app view that starts a session,
''' and an end hit that reports the time since that view. An instance that sent no view sends
''' nothing, so a user who has not opted in sends no data.
''' </summary>
Public Class cUAMeasure

    Public browser As New cUABrowser

    ' The parameters every hit of this session carries; Nothing until postAppView.
    Private hitBase As String
    Private page As String
    Private started As DateTime

    Public Sub postAppView(ByVal page As String)
        hitBase = "v=1&tid=" & Uri.EscapeDataString(getUACode()) & "&cid=" & Uri.EscapeDataString(getUserHash()) & _
            "&an=" & Uri.EscapeDataString(getName()) & "&av=" & Uri.EscapeDataString(getVersion())
        Me.page = page
        started = Now
        browser.post(hitBase & "&t=screenview&cd=" & Uri.EscapeDataString(page) & "&sc=start")
    End Sub

    Public Sub postAppKill()
        If hitBase Is Nothing Then Exit Sub
        Dim elapsed As Long = CLng((Now - started).TotalMilliseconds)
        browser.post(hitBase & "&t=timing&utc=" & Uri.EscapeDataString(page) & "&utv=AppKill&utt=" & elapsed & "&sc=end")
    End Sub

    Public Sub tearDown()
        browser = Nothing
    End Sub

End Class
