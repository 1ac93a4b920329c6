''' <summary>
''' Checks that opening the configuration form reads the products registered by the harness and
''' either lists them in the two software labels or reports that nothing was found and hides the
''' form. Each test opens a Dialogs helper before OpenForm so that any message shown during loading
''' is answered and its text recorded.
''' </summary>
Public Class DetectionTests
    Inherits ClientTest

    <Fact>
    Public Sub Start_ListsInstalledProductsInTheCodesOrder()
        Register("MicroStation V8i (SELECTseries 3)", "MS3")
        Register("Power GEOPAK V8i (SELECTseries 3)", "PG3")
        Register("Bentley Navigator V8i (SELECTseries 5)", "NAV5")
        ' With installed:=False no program file is written, so this product must appear in neither
        ' label.
        Register("Bentley View V8i (SELECTseries 4)", "VIEW4", installed:=False)
        RegisterGeopak("C:\Bentley\GEOPAK V8i (SELECTseries 3)\")

        Using dialogs As New Dialogs(Nothing)
            Dim form As frmConfig = OpenForm()
            Assert.Empty(dialogs.Texts)
            ' Navigator is expected before MicroStation even though it was registered after it.
            Assert.Equal("Bentley Navigator V8i (SELECTseries 5), MicroStation V8i (SELECTseries 3)", form.lblSoftware1.Text)
            Assert.Equal("Power GEOPAK V8i (SELECTseries 3), GEOPAK SS3", form.lblSoftware2.Text)
            Assert.True(form.radNetwork.Checked)
        End Using
    End Sub

    ' Without the products key, or without the 32-bit GEOPAK key, enumeration fails by its
    ' result alone; the load goes on to the message.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Start_WithNoInstalledProduct_SaysSoAndCloses(ByVal productsKey As Boolean)
        ' When this is True, a products key exists but its only product has no program file. When
        ' False, no product key is created at all.
        If productsKey Then Register("MicroStation V8i (SELECTseries 3)", "MS3", installed:=False)

        Using dialogs As New Dialogs(Nothing)
            Dim form As frmConfig = OpenForm()
            ' Assert.Single also requires that exactly one dialog was shown.
            Assert.StartsWith("The required software cannot be found.", Assert.Single(dialogs.Texts))
            Assert.False(form.Visible)
        End Using
    End Sub

End Class
