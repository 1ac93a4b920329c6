' Finds which of a fixed set of CAD product releases are installed, by reading install data from
' the registry through the WMI StdRegProv provider, and shows the result when the form loads. Two
' registry passes run first. The first fills the icon, workspace, program-path and display-name
' variables for each recognised release. The second fills the three strProgramPathGK paths. Only
' after both passes does the method test files on disk and set the bin flags. Those flags then
' drive two comma-separated label texts, a not-found message, the default control states and an
' analytics event, so moving the registry reads below the file checks would leave every flag
' False.
Partial Public Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every path and name read here goes into variables that this method does not declare. A
    ''' release whose key is absent keeps whatever value those variables already held, and the file
    ''' checks below see that value.
    ''' </summary>
    Private Sub frmConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MSPath As String

        ' Both labels are cleared first, so they stay empty if the method stops before the labels
        ' are set again near the end.
        lblSoftware1.Text = ""
        lblSoftware2.Text = ""

        ' StdRegProv takes the hive as a numeric constant rather than as a .NET RegistryKey, so
        ' each registry call below passes this value as its first argument.
        Const HKEY_LOCAL_MACHINE = &H80000002

        Dim strComputer As String
        Dim objRegistry As Object
        Dim strKeyPath As String
        Dim arrSubKeys() As Object
        Dim arrSubKeys2() As Object
        Dim strValueName1 As String
        Dim strValueName2 As String
        Dim strValueName3 As String
        Dim strValueName4 As String
        Dim strValueName5 As String
        Dim objItem As Object
        Dim objItem1 As String

        ' A computer name of "." makes the moniker address the local machine's root\default
        ' namespace.
        strComputer = "."
        ' GetObject binds late, so every call on objRegistry is resolved at run time. A misspelled
        ' method name or wrong argument count shows up only when the call runs.
        objRegistry = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" _
        & strComputer & "\root\default:StdRegProv")

        strKeyPath = "SOFTWARE\Bentley\Installed_Products"
        ' EnumKey fills arrSubKeys with the subkey names only. Values are read per subkey below.
        ' A missing key is reported by the result alone and leaves arrSubKeys Nothing, so the loop
        ' then runs over no names and the missing-software message follows.
        objRegistry.EnumKey(HKEY_LOCAL_MACHINE, strKeyPath, arrSubKeys)

        ' Each subkey name is joined to strKeyPath with a backslash to form the key that the value
        ' reads below use.
        For Each objItem In If(arrSubKeys, {})
            ' Inside the loop, any error raised by a read is passed over, so one unreadable subkey
            ' does not stop the scan of the rest. GoTo 0 at the end of each pass turns normal
            ' error handling back on.
            On Error Resume Next
            strValueName1 = "DisplayProductName"
            objRegistry.GetStringValue _
            (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, objItem1)

            ' The display name must equal one of these strings exactly, with spacing and
            ' punctuation included. A subkey whose name matches none of them is read once and then
            ' ignored. If two subkeys carry the same name, the one read later overwrites the first
            ' one's variables.
            If (objItem1 = "MicroStation V8i (SELECTseries 3)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathMS3)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathMS3)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathMS3)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNameMS3)

            ElseIf (objItem1 = "MicroStation V8i (SELECTseries 4)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathMS4)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathMS4)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathMS4)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNameMS4)

            ElseIf (objItem1 = "MicroStation V8i (SELECTseries 10)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathMS10)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathMS10)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathMS10)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNameMS10)

            ElseIf (objItem1 = "Power GEOPAK V8i (SELECTseries 2)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathPG2)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathPG2)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathPG2)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNamePG2)

            ElseIf (objItem1 = "Power GEOPAK V8i (SELECTseries 3)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathPG3)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathPG3)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathPG3)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNamePG3)

            ElseIf (objItem1 = "Power GEOPAK V8i (SELECTseries 4)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathPG4)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathPG4)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathPG4)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNamePG4)

            ElseIf (objItem1 = "Power GEOPAK V8i (SELECTseries 10)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathPG10)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathPG10)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathPG10)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNamePG10)

            ElseIf (objItem1 = "Bentley Navigator V8i (SELECTseries 5)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathNAV5)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathNAV5)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathNAV5)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNameNAV5)

            ElseIf (objItem1 = "Bentley View V8i (SELECTseries 3)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathVIEW3)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathVIEW3)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathVIEW3)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNameVIEW3)

            ElseIf (objItem1 = "Bentley View V8i (SELECTseries 4)") Then
                strValueName1 = "DisplayIcon"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName1, strPathVIEW4)
                strValueName2 = "WorkspacePath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName2, strWSPathVIEW4)
                strValueName3 = "ProgramPath"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName3, strProgramPathVIEW4)

                strValueName4 = "DisplayProductName"
                objRegistry.GetStringValue _
                (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objItem, strValueName4, strProgramNameVIEW4)
            End If
            On Error GoTo 0
        Next

        ' The provider object is bound again before the second pass, which reads a different key
        ' under the 32-bit registry view.
        objRegistry = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" _
        & strComputer & "\root\default:StdRegProv")
        strKeyPath = "SOFTWARE\Wow6432Node\Bentley\GEOPAK"
        ' If enumeration raises, control jumps to NOKEY1. A missing key is reported by the result
        ' alone and leaves arrSubKeys2 Nothing, so the loop runs over no names. Either way every
        ' strProgramPathGK variable is left unread.
        On Error GoTo NOKEY1
        objRegistry.EnumKey(HKEY_LOCAL_MACHINE, strKeyPath, arrSubKeys2)
        On Error GoTo 0
        ' GoTo -1 clears any pending error state, so that the Resume Next handlers inside the next
        ' loop start fresh.
        On Error GoTo -1

        Dim objitem2 As Object
        For Each objitem2 In If(arrSubKeys2, {})
            ' PathName is the only value read from each subkey in this pass. The matching Like
            ' pattern picks which strProgramPathGK variable receives it.
            strValueName5 = "PathName"
            On Error Resume Next
            objRegistry.GetStringValue _
        (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objitem2, strValueName5, MSPath)

            ' In Like, the parentheses are literal characters and each asterisk matches any run of
            ' characters. For example, a path such as "D:\Apps\X (SELECTseries 3)\" matches the
            ' second pattern only, and "(SELECTseries 30)" matches none of them because the
            ' closing parenthesis must come right after the digit. The first pattern that matches
            ' wins.
            If MSPath Like "*(SELECTseries 2)*" Then
                ' This reads the same PathName value a second time, this time straight into the
                ' release variable, so that variable holds the full path text.
                objRegistry.GetStringValue _
            (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objitem2, strValueName5, strProgramPathGK2)
            ElseIf MSPath Like "*(SELECTseries 3)*" Then
                objRegistry.GetStringValue _
            (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objitem2, strValueName5, strProgramPathGK3)
            ElseIf MSPath Like "*(SELECTseries 4)*" Then
                objRegistry.GetStringValue _
            (HKEY_LOCAL_MACHINE, strKeyPath & "\" & objitem2, strValueName5, strProgramPathGK4)
            End If
            On Error GoTo 0
        Next
' Control arrives here in two ways: by falling through after the loop, or by jumping here when
' EnumKey raised. Either way, error handling is set back to normal before the file checks run.
NOKEY1: On Error GoTo 0

        'find out which folders/files exist then set the bins.
        On Error GoTo -1

        ' Existence of the DisplayIcon file counts as the release being installed. An empty or
        ' unread path fails FileExists, so the flag stays unset.
        If My.Computer.FileSystem.FileExists(strPathMS3) Then
            binMicroStationSS3 = True
            ' The path is joined with no separator, so the rule holds only for a PathName ending
            ' in a backslash. For example, "D:\Apps\X (SELECTseries 2)\" becomes "D:\Apps\X
            ' (SELECTseries 2)\bin\geopak.exe". These three flags are set only inside the SS3 or
            ' SS4 branches, so an SS10-only machine never sets them.
            If My.Computer.FileSystem.FileExists(strProgramPathGK2 & "bin\geopak.exe") Then
                binGEOPAKSS2 = True
            End If
            If My.Computer.FileSystem.FileExists(strProgramPathGK3 & "bin\geopak.exe") Then
                binGEOPAKSS3 = True
            End If
            If My.Computer.FileSystem.FileExists(strProgramPathGK4 & "bin\geopak.exe") Then
                binGEOPAKSS4 = True
            End If
        End If

        ' Running the same three checks again here means a machine with only SS4 still gets its
        ' flags. Flags already set by the SS3 branch simply stay True.
        If My.Computer.FileSystem.FileExists(strPathMS4) Then
            binMicroStationSS4 = True
            If My.Computer.FileSystem.FileExists(strProgramPathGK2 & "bin\geopak.exe") Then
                binGEOPAKSS2 = True
            End If
            If My.Computer.FileSystem.FileExists(strProgramPathGK3 & "bin\geopak.exe") Then
                binGEOPAKSS3 = True
            End If
            If My.Computer.FileSystem.FileExists(strProgramPathGK4 & "bin\geopak.exe") Then
                binGEOPAKSS4 = True
            End If
        End If

        ' From here on, each release is judged by its own DisplayIcon path alone, with no
        ' second-level check.
        If My.Computer.FileSystem.FileExists(strPathMS10) Then
            binMicroStationSS10 = True
        End If

        If My.Computer.FileSystem.FileExists(strPathPG2) Then
            binPowerGEOPAKSS2 = True
        End If

        If My.Computer.FileSystem.FileExists(strPathPG3) Then
            binPowerGEOPAKSS3 = True
        End If

        If My.Computer.FileSystem.FileExists(strPathPG4) Then
            binPowerGEOPAKSS4 = True
        End If

        If My.Computer.FileSystem.FileExists(strPathPG10) Then
            binPowerGEOPAKSS10 = True
        End If

        If My.Computer.FileSystem.FileExists(strPathNAV5) Then
            binBentleyNavigator5 = True
        End If

        If My.Computer.FileSystem.FileExists(strPathVIEW3) Then
            binBentleyView3 = True
        End If

        If My.Computer.FileSystem.FileExists(strPathVIEW4) Then
            binBentleyView4 = True
        End If

        ' Software1 collects the viewer and base-product flags, and Software2 collects the add-on
        ' flags. Each list keeps the fixed order of the blocks below, whatever order the registry
        ' returned.
        Dim Software1 As String
        Dim Software2 As String

        Software1 = ""
        Software2 = ""

        ' Each block uses the same join rule: the first hit becomes the whole text, and each later
        ' hit is appended after ", ". For example, if only binBentleyNavigator5 and
        ' binBentleyView4 are True, Software1 ends as the two names separated by ", ".
        If binBentleyNavigator5 Then
            If Software1 = "" Then
                ' The display name comes from the DisplayProductName value read in the first pass,
                ' not from a fixed string.
                Software1 = strProgramNameNAV5
            Else
                Software1 &= ", " & strProgramNameNAV5
            End If
        End If

        If binBentleyView3 Then
            If Software1 = "" Then
                Software1 = strProgramNameVIEW3
            Else
                Software1 &= ", " & strProgramNameVIEW3
            End If
        End If

        If binBentleyView4 Then
            If Software1 = "" Then
                Software1 = strProgramNameVIEW4
            Else
                Software1 &= ", " & strProgramNameVIEW4
            End If
        End If


        If binMicroStationSS3 Then
            If Software1 = "" Then
                Software1 = strProgramNameMS3
            Else
                Software1 &= ", " & strProgramNameMS3
            End If
        End If

        If binMicroStationSS4 Then
            If Software1 = "" Then
                Software1 = strProgramNameMS4
            Else
                Software1 &= ", " & strProgramNameMS4
            End If
        End If

        If binMicroStationSS10 Then
            If Software1 = "" Then
                Software1 = strProgramNameMS10
            Else
                Software1 &= ", " & strProgramNameMS10
            End If
        End If

        If binPowerGEOPAKSS2 Then
            If Software2 = "" Then
                Software2 = strProgramNamePG2
            Else
                Software2 &= ", " & strProgramNamePG2
            End If
        End If

        If binPowerGEOPAKSS3 Then
            If Software2 = "" Then
                Software2 = strProgramNamePG3
            Else
                Software2 &= ", " & strProgramNamePG3
            End If
        End If

        If binPowerGEOPAKSS4 Then
            If Software2 = "" Then
                Software2 = strProgramNamePG4
            Else
                Software2 &= ", " & strProgramNamePG4
            End If
        End If

        If binPowerGEOPAKSS10 Then
            If Software2 = "" Then
                Software2 = strProgramNamePG10
            Else
                Software2 &= ", " & strProgramNamePG10
            End If
        End If

        ' No display name was read for these releases in the second pass, so fixed labels are used
        ' instead.
        If binGEOPAKSS2 Then
            If Software2 = "" Then
                Software2 = "GEOPAK SS2"
            Else
                Software2 &= ", GEOPAK SS2"
            End If
        End If

        If binGEOPAKSS3 Then
            If Software2 = "" Then
                Software2 = "GEOPAK SS3"
            Else
                Software2 &= ", GEOPAK SS3"
            End If
        End If

        If binGEOPAKSS4 Then
            If Software2 = "" Then
                Software2 = "GEOPAK SS4"
            Else
                Software2 &= ", GEOPAK SS4"
            End If
        End If

        ' If no flag was set, both labels end up showing empty strings.
        lblSoftware1.Text = Software1
        lblSoftware2.Text = Software2

        ' The three binGEOPAK flags are not part of this test, so they have no effect on whether
        ' the message appears.
        If Not (binBentleyNavigator5 Or binBentleyView3 Or binBentleyView4 Or binMicroStationSS2 Or _
            binMicroStationSS3 Or binMicroStationSS4 Or binMicroStationSS10 Or _
            binPowerGEOPAKSS2 Or binPowerGEOPAKSS3 Or binPowerGEOPAKSS4 Or binPowerGEOPAKSS10) Then
            MsgBox("The required software cannot be found." & vbNewLine _
                   & vbNewLine & "Please install either:" & _
                   "MicroStation V8i (SELECTseries 3)" & vbNewLine & _
                   "or" & vbNewLine & _
                   "MicroStation V8i (SELECTseries4)" & vbNewLine & _
                   "or" & vbNewLine & _
                   "MicroStation V8i (SELECTseries10)" & vbNewLine & _
                   "or" & vbNewLine & _
                   "PowerGEOPAK V8i (SELECTseries 3)" & vbNewLine & _
                   "or" & vbNewLine & _
                   "PowerGEOPAK V8i (SELECTseries 4)" & vbNewLine & _
                   "or" & vbNewLine & _
                   "PowerGEOPAK V8i (SELECTseries 10)" & vbNewLine & _
                   vbNewLine & "The application will now close.")
            ' Close is called from inside Load, and the rest of this method still runs after it
            ' returns.
            Me.Close()
        End If

        ' These defaults are set on every load, so any saved selection must be applied after this
        ' point to take effect.
        radNetwork.Checked = True
        chkV8istd.Checked = True
        GroupBox2.Enabled = True

        'analytics
        Dim analytic As New cUAMeasure
        ' The New instance created above is replaced only when the check passes. Otherwise that
        ' instance is what the posting calls below act on.
        If UA.GAnalyticsCheck = True Then analytic = UA.registerUA("ClientConfig.Open")

        ' A Nothing result from registerUA means no event is posted and no teardown is attempted.
        If analytic Is Nothing Then
            Exit Sub
        End If

        ' The post comes before tearDown, and the reference is cleared last, so nothing touches
        ' the object after it has been torn down.
        analytic.postAppKill()

        analytic.tearDown()
        analytic = Nothing

    End Sub


End Class
