Imports System.Security.Cryptography
Imports System.Text

Public Class AnalyticsTests
    Inherits ClientTest

    <Fact>
    Public Sub OptedIn_StartAndConfigureClientDeliverTheirHits()
        ' The collector's record file gets one line per hit; the domain variable is set only here,
        ' and the opted-out test, which does not set it, expects no record at all.
        Dim record As String = StartCollector()
        Environment.SetEnvironmentVariable("USERDNSDOMAIN", "CORP.AGENCY.EXAMPLE")
        Dim form As frmConfig = Prepare()
        Using dialogs As New Dialogs(form)
            form.btnWriteConfig.PerformClick()
        End Using
        Dim hits() As String = File.ReadAllLines(record)
        Assert.Equal(4, hits.Length)
        ' Every hit shares the fixed prefix; cid only has to be non-empty and free of '&', and the
        ' app version must be digits and dots.
        Assert.All(hits, Sub(hit) Assert.Matches("^v=1&tid=UA-XXXXXXXX-X&cid=[^&]+&an=ODOTcadd.ClientConfig&av=ClientConfig.v[0-9.]+&t=", hit))
        ' Each of the two sessions sends a start screenview followed by an end timing hit whose
        ' utt is a whole number, Open before ConfigureClient.
        Assert.EndsWith("&t=screenview&cd=ClientConfig.Open&sc=start", hits(0))
        Assert.Matches("&t=timing&utc=ClientConfig.Open&utv=AppKill&utt=\d+&sc=end$", hits(1))
        Assert.EndsWith("&t=screenview&cd=ClientConfig.ConfigureClient&sc=start", hits(2))
        Assert.Matches("&t=timing&utc=ClientConfig.ConfigureClient&utv=AppKill&utt=\d+&sc=end$", hits(3))
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(Analytics)
            Assert.Equal("True", key.GetValue("boolOptIn"))
            Assert.NotNull(key.GetValue("TimeStamp"))
        End Using
    End Sub

    <Fact>
    Public Sub OptedOut_SendsNothing()
        Dim record As String = StartCollector()
        Dim form As frmConfig = Prepare()
        Using dialogs As New Dialogs(form)
            form.btnWriteConfig.PerformClick()
            Assert.Equal("Process Complete", dialogs.Texts.Last())
        End Using
        ' No record file means no hit was written, and no analytics key was created for the user.
        Assert.False(File.Exists(record))
        Assert.Null(Registry.CurrentUser.OpenSubKey(Analytics))
    End Sub

    <Fact>
    Public Sub ConsentDialog_Returns6OnlyForYes()
        ' Answers are used in call order: Yes, No, then a dialog closed with Cancel, which counts
        ' as No; 6 and 7 are the MsgBox Yes and No results.
        Using dialogs As New Dialogs(Nothing, New Action(Of Form)(Sub(f) CType(f, frmGA).cmbYes.PerformClick()),
                                     New Action(Of Form)(Sub(f) CType(f, frmGA).cmbNo.PerformClick()), DialogResult.Cancel)
            Assert.Equal({"6", "7", "7"}, {UA.PromptAllowTracking(), UA.PromptAllowTracking(), UA.PromptAllowTracking()})
        End Using
    End Sub

    <Fact>
    Public Sub EncryptSha1_GivesAStableUrlSafeHash_AndAKeyThatIsNotBase64TakesTheErrorPath()
        ' "-_-_" is the URL-safe form of "+/+/", the bytes FB FF BF.
        Dim expected As String = Convert.ToBase64String(New HMACSHA1(New Byte() {&HFB, &HFF, &HBF}).ComputeHash(Encoding.ASCII.GetBytes("PC1user")))
        expected = expected.Replace("+", "-").Replace("/", "_")
        ' SHA-1 gives 20 bytes, which base64 turns into ceil(20/3)*4 = 28 characters, the last one
        ' a padding '='.
        Assert.Equal(28, expected.Length)
        Assert.Equal(expected, UA.encryptSha1("-_-_", "PC1user"))

        Dim fallback As String = UA.encryptSha1("not base64!", "PC1user")
        ' A key that is not base64 gives a result of 10 to 21 characters that differs between two
        ' calls with the same input.
        Assert.InRange(fallback.Length, 10, 21)
        Assert.NotEqual(fallback, UA.encryptSha1("not base64!", "PC1user"))
    End Sub

End Class
