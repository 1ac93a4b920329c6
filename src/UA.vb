' Decides whether the user has agreed to anonymous usage tracking, and produces the identifiers
' that the tracking sends. GAnalyticsCheck reads and writes the consent answer and its time under
' a current-user registry key, and shows the frmGA dialog when a new answer is needed. The dialog
' reports back through the shared tempValue field, which PromptAllowTracking clears before showing
' it. getUserHash keys an HMAC-SHA1 over the machine and user names with the salt from getSalt,
' and the base64 steps go through MSXML. registerUA hands a page name to a cUAMeasure to post.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml.Serialization
Imports System.Text
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.IO.Path
Imports Microsoft.VisualBasic.FileIO

Module UA

    Public Function registerUA(ByVal page As String) As cUAMeasure
        registerUA = New cUAMeasure
        With registerUA
            .postAppView(page)
            If Not .browser.isOk Then
            End If
        End With
    End Function
    Public Function getUACode() As String
        getUACode = "UA-XXXXXXXX-X"
    End Function
    Public Function getVersion() As String
        getVersion = "ClientConfig." & String.Format("v{0}", My.Application.Info.Version.ToString())
    End Function
    Public Function getUserHash() As String
        ' The two names are joined with no separator, and the key comes from getSalt, so the same
        ' machine and user give the same hash from run to run.
        getUserHash = encryptSha1(getSalt(), Environ("computername") & Environ("username"))
    End Function
    Public Function getSalt() As String
        getSalt = "YOUR_BASE64_SALT_HERE"
    End Function
    Public Function getName() As String
        getName = "ODOTcadd.ClientConfig"
    End Function

    'Values for Analytics
    Public BoolOptIn As Boolean
    Public tempValue As String


    ''' <summary>
    ''' Returns a URL-safe base64 HMAC-SHA1 of the ASCII bytes of str, keyed by the URL-safe base64
    ''' keyString.
    ''' </summary>
    Function encryptSha1(ByVal keyString As String, ByVal str As String) As String
        On Error GoTo lbl_Error
        Dim asAnsI As New System.Text.ASCIIEncoding
        Dim hmac1 As New System.Security.Cryptography.HMACSHA1
        Dim temp As String
        ' Turns URL-safe base64 back into standard base64 before decoding, since the MSXML decoder
        ' expects "+" and "/".
        temp = Replace(keyString, "-", "+")
        temp = Replace(temp, "_", "/")
        Dim newKey() As Byte = decodeBase64(temp)
        hmac1.Key = newKey
        Dim dataToEncrypt() As Byte
        dataToEncrypt = asAnsI.GetBytes(str)
        Dim newData() As Byte = hmac1.ComputeHash(dataToEncrypt)
        ' The 20-byte HMAC encodes to 28 base64 characters, ending in one "=" pad that the
        ' replacements below leave in place.
        temp = tob64(newData)
        temp = Replace(temp, "+", "-")
        encryptSha1 = Replace(temp, "/", "_")
        asAnsI = Nothing
        hmac1 = Nothing
        Exit Function
' If any step fails, such as the key not decoding, a random string is returned instead of a hash,
' so callers get no error.
lbl_Error:
        Randomize()
        Dim j As Long
        Dim dim_length As Long
        ' The length runs from 10 up to 10 plus the key length, and each character code falls
        ' between 38 and 122.
        dim_length = Len(keyString) * Rnd() + 10
        Dim rtnd As String
        rtnd = ""
        For j = 1 To dim_length
            rtnd = rtnd & Chr(Int(85 * Rnd() + 38))
        Next
        encryptSha1 = rtnd
        Exit Function
    End Function
    ''' <summary>
    ''' An MSXML element typed bin.base64 does the conversion: setting its bytes yields the encoded
    ''' text.
    ''' </summary>
    Function tob64(ByRef arrData() As Byte) As String
        Dim oDoc As New MSXML2.DOMDocument60
        Dim oElm As Object
        oElm = oDoc.createElement("b64")
        oElm.DataType = "bin.base64"
        oElm.nodeTypedValue = arrData
        tob64 = oElm.Text
        oElm = Nothing
        oDoc = Nothing
    End Function
    ''' <summary>
    ''' This is the reverse of tob64: setting the element's text yields its decoded bytes.
    ''' </summary>
    Function decodeBase64(ByVal strData As String) As Byte()
        Dim oDoc As New MSXML2.DOMDocument60
        Dim oElm As Object
        oElm = oDoc.createElement("b64")
        oElm.DataType = "bin.base64"
        oElm.Text = strData
        decodeBase64 = oElm.nodeTypedValue
        oElm = Nothing
        oDoc = Nothing

    End Function

    Public Function WriteReg(ByVal sKey As String, ByVal strValueName As String, ByVal strValue As String) As String

        With My.Computer.Registry
            ' Creates the subkey first, then writes through the full HKEY_CURRENT_USER path.
            ' Values passed in as Boolean or date are stored as their string forms, such as
            ' "True".
            .CurrentUser.CreateSubKey(sKey).Close()
            .SetValue("HKEY_CURRENT_USER" & "\" & sKey, strValueName, strValue)
        End With

        WriteReg = ""

    End Function
    Public Function GetReg(ByVal sKey As String, ByVal strValueName As String) As String
        Dim retStr As String = ""

        ' A missing key or value gives an empty string, which GAnalyticsCheck treats as no answer
        ' yet.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & sKey, strValueName, Nothing) Is Nothing Then
        Else
            retStr = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER" & "\" & sKey, strValueName, Nothing), String)
        End If

        GetReg = retStr

    End Function

    Public Const HKEY_CURRENT_USER As Long = &H80000001

    Public Function PromptAllowTracking() As String
        ' Clears any earlier answer, so a dialog closed without a choice cannot reuse a stale "6".
        tempValue = ""
        Dim frm As New frmGA
        frm.ShowDialog(frmConfig)
        frm.Dispose()

        ' "6" means Yes, and any other value, including an empty one, counts as No.
        If tempValue = "6" Then
            PromptAllowTracking = "6"
        Else
            PromptAllowTracking = "7"
        End If

    End Function
    Public Function GAnalyticsCheck() As Boolean

        Dim bolGET As Boolean = False

        ' Users in this DNS domain are opted in without a prompt, and the answer and its time are
        ' still recorded.
        If Environ("USERDNSDOMAIN") = "CORP.AGENCY.EXAMPLE" Then
            BoolOptIn = True
            WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", True)
            WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now)

        Else
            If bolGET = False Then
                BoolOptIn = False

            Else
                ' Registry values compare as the strings written by WriteReg, so "False" is a
                ' recorded refusal.
                If GetReg("Software\NORVERIO\CADD\Analytics", "boolOptIn") = "False" Then

                    Dim stSTAMP As String
                    Dim time1 As DateTime
                    time1 = Now
                    Dim time2 As Date

                    'gets the value from the registry for the previous TimeStamp
                    stSTAMP = GetReg("Software\NORVERIO\CADD\Analytics", "TimeStamp")
                    time2 = CDate(stSTAMP)

                    'compares the current date to the previous date. If there are at least 5 days difference. Set the regYes to prompt user again.
                    Dim intX As Integer
                    ' Counts calendar-day boundaries crossed. A refusal stamped three days ago
                    ' gives 3, which is under 5, so the user is not asked again yet.
                    intX = CInt(DateDiff(DateInterval.Day, time2, time1))

                    If intX < 5 Then

                        'if 5 days have not passed do not prompt the user. Default to set UA to False.
                        BoolOptIn = False

                    Else
                        'if 5 or more days have passed, show the Google terms of service again!

                        If PromptAllowTracking() = "6" Then
                            'update registry with new answer

                            BoolOptIn = True
                            WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", True)
                            WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now)

                        Else
                            BoolOptIn = False
                            WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", False)
                            WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now)

                        End If

                    End If

                ElseIf GetReg("Software\NORVERIO\CADD\Analytics", "boolOptIn") = "True" Then
                    BoolOptIn = True
                Else
                    'if the registry value is empty.... ask for permission
                    If PromptAllowTracking() = "6" Then
                        'update registry with new answer -or- set registry
                        BoolOptIn = True
                        WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", True)
                        WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now)

                    Else
                        BoolOptIn = False
                        WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", False)
                        WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now)
                    End If
                End If
            End If
        End If

        ' The result mirrors the module-level BoolOptIn, which this call also leaves set for other
        ' code.
        If BoolOptIn = True Then
            GAnalyticsCheck = True
        Else
            GAnalyticsCheck = False
        End If

    End Function

End Module
