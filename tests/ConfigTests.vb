''' <summary>
''' Drives frmConfig's mode radios, browse buttons, legacy V8i box and Help and About menu items by
''' setting Checked or calling PerformClick, then checks the boxes, the stored ODOTcadd setting and
''' the dialog texts. Folders are made with MakeDirs before the form opens when a test needs the
''' mode handlers to find them. Dialogs is given answers to hand out in order and collects the text
''' of each dialog shown, so a test can assert both the message and what the form did with the
''' answer.
''' </summary>
Public Class ConfigTests
    Inherits ClientTest

    Private Function OpenWithSS3() As frmConfig
        Register("MicroStation V8i (SELECTseries 3)", "MS3")
        Register("Power GEOPAK V8i (SELECTseries 3)", "PG3")
        Return OpenForm()
    End Function

    <Fact>
    Public Sub NetworkAndLocal_ClearTheBoxesAndFillThemFromTheFoldersThatExist()
        ' C:\ODOTstd is not made, so the local pass must leave that box empty rather than keep the
        ' I: value.
        MakeDirs("I:\ODOTcadd\", "W:\ODOTcadd_User", "I:\ProjectPCF", "I:\ODOTstd", "W:\ODOTV8iSTD_User",
                 "C:\ODOTcadd", "C:\ODOTcadd_User", "C:\ProjectPCF", "C:\ODOTV8iSTD_User")
        Dim form As frmConfig = OpenWithSS3()
        ' No radio is touched before this, yet the boxes hold the network folders, so opening the
        ' form has already run the network pass.
        Assert.Equal({"I:\ODOTcadd\", "W:\ODOTcadd_User\", "I:\ProjectPCF\", "I:\ODOTstd\", "W:\ODOTV8iSTD_User\"},
                     {form.txtODOTcadd.Text, form.txtNORVERIO_USER.Text, form.txtPCF.Text, form.txtODOTstd.Text, form.txtHOMEV8i.Text})
        Assert.Equal("I:\ODOTcadd\", WindowsApplication1.My.MySettings.Default.strODOTcadd)

        ' Checking Local unchecks Network, so both handlers run and both clear the boxes; the
        ' values left at the end are the local ones.
        form.radLocal.Checked = True
        Assert.Equal({"C:\ODOTcadd\", "C:\ODOTcadd_User\", "C:\ProjectPCF\", "", "C:\ODOTV8iSTD_User\"},
                     {form.txtODOTcadd.Text, form.txtNORVERIO_USER.Text, form.txtPCF.Text, form.txtODOTstd.Text, form.txtHOMEV8i.Text})
        Assert.Equal("C:\ODOTcadd\", WindowsApplication1.My.MySettings.Default.strODOTcadd)
    End Sub

    <Theory>
    <InlineData("btnGetODOTcadd", "txtODOTcadd", "ODOTcadd")>
    <InlineData("btnPCF", "txtPCF", "ProjectPCF")>
    <InlineData("btnODOTstd", "txtODOTstd", "ODOTstd")>
    Public Sub Browse_AcceptsOnlyAFolderOfThatName(ByVal button As String, ByVal box As String, ByVal folder As String)
        Dim form As frmConfig = OpenWithSS3()
        Dim target As TextBox = CType(form.Controls.Find(box, True)(0), TextBox)
        ' The first answer has the wrong name and is refused; the second is the right name in
        ' lower case and is accepted with a trailing backslash, so the name check ignores case.
        Using dialogs As New Dialogs(form, "C:\Other", "C:\" & folder.ToLower())
            CType(form.Controls.Find(button, True)(0), Button).PerformClick()
            Assert.Equal("You selected the following folder: " & vbNewLine & "C:\Other " & vbNewLine & "Please select the " & folder & " folder.", dialogs.Texts(1))
            Assert.Equal("", target.Text)
            CType(form.Controls.Find(button, True)(0), Button).PerformClick()
            Assert.Equal(3, dialogs.Texts.Count)
            Assert.Equal("C:\" & folder.ToLower() & "\", target.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Browse_CancelWithAnEmptyBoxWarns_AndTheV8iUserFolderCannotBeTheUserFolder()
        Dim form As frmConfig = OpenWithSS3()
        ' The V8i folder given last differs from the user folder only in case and is still
        ' refused, leaving its box empty.
        Using dialogs As New Dialogs(form, DialogResult.Cancel, DialogResult.OK, "C:\Users\me", "C:\USERS\ME")
            form.btnODOTUSER.PerformClick()
            Assert.Equal("The User Preference folder location must be specified before using this application", dialogs.Texts(1))
            form.btnODOTUSER.PerformClick()
            Assert.Equal("C:\Users\me\", form.txtNORVERIO_USER.Text)
            form.btnHOMEv8i.PerformClick()
            Assert.Equal("The User Preference File location for V8iSTD cannot be the same as ODOTcadd", dialogs.Texts.Last())
            Assert.Equal("", form.txtHOMEV8i.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LegacyBox_EnablesAndDisablesTheV8iGroup()
        Dim form As frmConfig = OpenWithSS3()
        form.chkV8istd.Checked = False
        Assert.False(form.GroupBox2.Enabled)
        form.chkV8istd.Checked = True
        Assert.True(form.GroupBox2.Enabled)
    End Sub

    <Fact>
    Public Sub Instructions_NameTheMissingHelpFile_OrAskForTheFolder()
        Dim form As frmConfig = OpenWithSS3()
        Using dialogs As New Dialogs(form, DialogResult.Cancel)
            form.InformationToolStripMenuItem.PerformClick()
            Assert.StartsWith("Browse: Please select the ""ODOTcadd"" folder", dialogs.Texts(0))
        End Using
        MakeDirs("I:\ODOTcadd\")
        ' Network is already checked, so it is unchecked through Local first; checking it again
        ' reruns the network pass, which now finds I:\ODOTcadd\ and stores it.
        form.radLocal.Checked = True
        form.radNetwork.Checked = True
        Using dialogs As New Dialogs(form)
            form.InformationToolStripMenuItem.PerformClick()
            Assert.Equal("Help file not found:" & vbCrLf & "I:\ODOTcadd\Standards\NORVERIO\Utilities\Documentation\DraleLio.pdf", Assert.Single(dialogs.Texts))
        End Using
    End Sub

    <Fact>
    Public Sub About_OpensTheAboutBox()
        Dim form As frmConfig = OpenWithSS3()
        form.AboutToolStripMenuItem.PerformClick()
        Dim about As AboutBox1 = Application.OpenForms.OfType(Of AboutBox1)().Single()
        Assert.True(about.Visible)
        Assert.StartsWith("Version ", about.lblVersion.Text)
    End Sub

End Class
