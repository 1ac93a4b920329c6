''' <summary>
''' Consent dialog. The answer comes back in UA.tempValue: "6" only when Yes is clicked, and "7" for
''' No or any other way of closing. PromptAllowTracking reads it after ShowDialog returns.
''' </summary>
Public Class frmGA

    'Tooltips that hold the links
    Private lblPrivacyLinkToolTip As New System.Windows.Forms.ToolTip()
    ''' <summary>
    ''' The link targets are stored only in these tooltips. The click handlers read the URL back
    ''' from them, so editing a tooltip text also changes where the click opens.
    ''' </summary>
    Private lblGALinkToolTip As New System.Windows.Forms.ToolTip()

    '<summary>
    'Shows a window that gets informed consent from the user to collect analytic information.
    '</summary>
    Private Sub frmGA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Show informed consent to uses to get their permission to collect Google Analytics Data
        lblInfo.Text = "NORVERIO's Office of CADD and Mapping Services would like to send anonymous usage data to Google Analytics. " & _
                        "No personal data is ever sent. This is strickly usage data. See our Privacy Policy below. " & _
                        "By selecting Yes, you acknowledge that you have reviewed the terms of our Privacy Policy and " & _
                        "consent to the collection of anonymous usage data of the ODOTcadd Standards." & vbCrLf & vbCrLf & _
                        "Please select Yes to contribute to the success of our standards."

        '<summary>
        'Sets link to ODOTcadd Privacy statement with a ToolTip
        '</summary>
        lblPrivacyLinkToolTip.SetToolTip(lblPrivacyLink, "http://www.agency.example/Divisions/Engineering/CaddMapping/CADD_Services/Standards/Documents/Privacy%20Policy.pdf")

        '<summary>
        'Sets link to Google Privacy Terms of Service with a ToolTip
        '</summary>
        lblGALinkToolTip.SetToolTip(lblGALink, "https://www.google.com/analytics/terms/us.html")

    End Sub
    ''' <summary>
    ''' Opens the tooltip's URL with the system's default handler for it.
    ''' </summary>
    Private Sub lblPrivacyLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPrivacyLink.Click
        '<summary>
        'Sets the clickable event to the Privacy Statement link
        '</summary>
        System.Diagnostics.Process.Start(lblPrivacyLinkToolTip.GetToolTip(lblPrivacyLink))
    End Sub
    Private Sub lblGALink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGALink.Click
        '<summary>
        'Sets the clickable event to the Google Analytics Terms of Service link
        '</summary>
        System.Diagnostics.Process.Start(lblGALinkToolTip.GetToolTip(lblGALink))
    End Sub

    ''' <summary>
    ''' FormClosed keeps only "6", so Yes must be stored before the form closes.
    ''' </summary>
    Private Sub cmbYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbYes.Click

        '<summary>
        'Sets the toAnswer to yes for form close event
        '</summary>

        UA.tempValue = "6"

        Me.Dispose()
    End Sub
    Private Sub cmbNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNo.Click

        '<summary>
        'Sets the toAnswer to no for form close event
        '</summary>

        UA.tempValue = "7"

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Any close other than Yes, such as the title-bar X, must leave "7". Otherwise a stale or
    ''' empty value would reach PromptAllowTracking.
    ''' </summary>
    Private Sub frmGA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '<summary>
        'Form close event sets the call out of other other methodes when user clicks X to close form. 
        'without this, the form will close and it will bypass the answer to the Google Analytic prompt.
        '</summary>

        'If user selects yed, let form close
        If UA.tempValue = "6" Then
            ' Keeps the Yes answer. Every other path is overwritten with "7".
            Exit Sub
        Else
            'If user selects no or exits form, set answer to no and close form.
            UA.tempValue = "7"
        End If

    End Sub

End Class
