''' <summary>
''' Runs the Configure button against a prepared form and checks the disk afterwards: the redirect
''' files, the shortcuts, c:\Temp and the user folders. A run shows a confirmation first; once it is
''' accepted the run ends with "Process Complete", and after Cancel nothing on disk changes. The
''' legacy V8i box decides whether the ODOTstd and HOMEv8i boxes are required and whether the V8i
''' redirect and user folder are touched.
''' </summary>
Public Class ConfigureTests
    Inherits ClientTest

    <Fact>
    Public Sub ConfigureClient_ResetsTheClientAndWritesTheRedirectForEveryProduct()
        Dim form As frmConfig = Prepare()
        form.chkShortcuts.Checked = True
        ' The run must end this ustation.exe process, which has to have exited within five seconds
        ' afterwards.
        Dim ustation As Process = StartImage("ustation.exe")
        Using dialogs As New Dialogs(form)
            form.btnWriteConfig.PerformClick()
            Assert.Equal("Process Complete", dialogs.Texts.Last())
            ' Only two dialogs appear: the confirmation and the completion message.
            Assert.Equal(2, dialogs.Texts.Count)
        End Using

        Assert.True(ustation.WaitForExit(5000))
        Assert.False(File.Exists(OldRedirect))
        Assert.False(File.Exists(OldV8iRedirect))
        ' A shortcut file is plain Name=Value lines, compared here as a whole and in order.
        Assert.Equal({"TargetPath=C:\Bentley\MS3\program.exe", "WorkingDirectory=C:\Bentley\MS3\", "Description=ODOTcadd MicroStation V8i (SELECTseries 3)", "Arguments=-wsODOTcadd=1"},
                     File.ReadAllLines(Desktop & "\ODOTcadd MicroStation SS3.lnk"))
        ' The V8i shortcut's Arguments value starts with a space.
        Assert.Contains("Arguments= -wsODOTV8istd=1", File.ReadAllLines(Desktop & "\ODOTv8istd Power GEOPAK SS3.lnk"))
        ' Every file in c:\Temp is gone, while the four subfolders exist afterwards.
        Assert.Empty(Directory.GetFiles("c:\Temp"))
        Assert.All({"rsc", "scr", "sketchupimage", "tmp"}, Sub(folder) Assert.True(Directory.Exists("c:\Temp\" & folder)))
        Assert.Equal({"user.upf"}, Directory.GetFiles("C:\ODOTcadd_User\").Select(AddressOf Path.GetFileName))
        Assert.Equal({"v8i.ucf"}, Directory.GetFiles("C:\ODOTV8iSTD_User\").Select(AddressOf Path.GetFileName))

        Dim written As String = File.ReadAllText(Redirect)
        ' NORVERIO paths are written with forward slashes after "= " and a tab, while ODOTSTD
        ' keeps backslashes; the ODOTv8istd section appears because the legacy box is checked.
        For Each line As String In {"NORVERIO_ROOT = " & vbTab & "C:/ODOTcadd/", "NORVERIO_STD = " & vbTab & "C:/ODOTcadd/Standards/",
                                    "NORVERIO_USER = " & vbTab & "C:/ODOTcadd_User/", "NORVERIO_PROJECT = " & vbTab & "C:/ProjectPCF/",
                                    "NORVERIO_TEMP = " & vbTab & "C:/Temp/", "%elif defined(ODOTv8istd)", "ODOTSTD = C:\ODOTstd\", "HOMEV8i = C:/ODOTV8iSTD_User/"}
            Assert.Contains(line, written)
        Next
        ' Both products get identical redirect text; only the workspace part of the path differs.
        Assert.Equal(written, File.ReadAllText(Redirect.Replace("WSMS3", "WSPG3")))
    End Sub

    <Fact>
    Public Sub ConfigureClient_WithoutTheLegacyBox_LeavesTheV8iPartsAlone()
        Dim form As frmConfig = Prepare()
        form.chkV8istd.Checked = False
        ' With the legacy box off, empty V8i boxes raise no message, so those fields are required
        ' only when it is checked.
        form.txtODOTstd.Text = ""
        form.txtHOMEV8i.Text = ""
        Using dialogs As New Dialogs(form)
            form.btnWriteConfig.PerformClick()
            Assert.Equal("Process Complete", dialogs.Texts.Last())
        End Using
        Dim written As String = File.ReadAllText(Redirect)
        Assert.Contains("%if defined(ODOTcadd)", written)
        Assert.DoesNotContain("ODOTv8istd", written)
        Assert.True(File.Exists(OldV8iRedirect))
        Assert.True(File.Exists(Path.Combine("C:\ODOTV8iSTD_User\", "old.ucf")))
    End Sub

    <Fact>
    Public Sub ConfigureClient_StopsAtEachEmptyRequiredField()
        Dim form As frmConfig = Prepare()
        Dim boxes() As TextBox = {form.txtODOTcadd, form.txtNORVERIO_USER, form.txtPCF, form.txtODOTstd, form.txtHOMEV8i}
        Dim values() As String = boxes.Select(Function(box) box.Text).ToArray()
        For Each box As TextBox In boxes
            box.Text = ""
        Next
        Using dialogs As New Dialogs(form)
            ' Each click stops at the first empty box, whose value is then put back, so the next
            ' click reaches the next box; the messages show the order of the checks.
            For i As Integer = 0 To boxes.Length - 1
                form.btnWriteConfig.PerformClick()
                boxes(i).Text = values(i)
            Next
            Assert.Equal({"The location for the ODOTcadd folder has not been specified",
                          "The location for the User Configuration file has not been specified",
                          "The location for the Project Configuration files (typically I:\ProjectPCF) has not been specified",
                          "The location for the ODOTstd Folder has not been specified",
                          "The location for the HOMEv8i Folder has not been specified"}, dialogs.Texts)
        End Using
        ' The old redirect is still there after all five stopped runs.
        Assert.True(File.Exists(OldRedirect))
    End Sub

    <Fact>
    Public Sub ConfigureClient_Cancel_ChangesNothingOnDisk()
        Dim form As frmConfig = Prepare()
        Dim ustation As Process = StartImage("ustation.exe")
        Using dialogs As New Dialogs(form, DialogResult.Cancel)
            form.btnWriteConfig.PerformClick()
            Assert.StartsWith("Running this function will configure your computer", Assert.Single(dialogs.Texts))
        End Using
        ' After Cancel the ustation.exe process is still running, the old files are in place and
        ' no new redirect exists.
        Assert.False(ustation.HasExited)
        Assert.True(File.Exists(OldRedirect))
        Assert.True(File.Exists(Path.Combine("c:\Temp", "old.tmp")))
        Assert.False(File.Exists(Redirect))
    End Sub

End Class
