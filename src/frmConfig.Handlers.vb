' Handles the configuration form's events. The browse buttons hand off to the get* search
' routines, and the two location radio buttons fill the five path boxes from fixed network (I:,
' W:) or local (C:) folders. Each radio handler clears the boxes and re-enables the group boxes.
' It then saves the root in My.Settings.strODOTcadd, runs Local\CreateConfigFolders.bat under that
' root with NETWORK or LOCAL and waits for it. Finally it probes the other folders, storing each
' one it finds in its form field and text box. The Information menu opens the help PDF under the
' saved root, calling getODOTcadd first when that root is missing.
Partial Public Class frmConfig
    Inherits System.Windows.Forms.Form

    Private Sub btnGetODOTcadd_Click(sender As System.Object, e As System.EventArgs) Handles btnGetODOTcadd.Click
        'search for ODOTCADD in user defined directory
        getODOTcadd()
    End Sub
    Private Sub btnODOTUSER_Click(sender As System.Object, e As System.EventArgs) Handles btnODOTUSER.Click
        'Search for ODOTcadd_USER in user defined directory
        getNORVERIO_USER()
    End Sub
    Private Sub btnPCF_Click(sender As System.Object, e As System.EventArgs) Handles btnPCF.Click
        getPCF()
    End Sub
    Private Sub btnODOTstd_Click(sender As System.Object, e As System.EventArgs) Handles btnODOTstd.Click
        getODOTstd()
    End Sub
    Private Sub btnHOMEv8i_Click(sender As System.Object, e As System.EventArgs) Handles btnHOMEv8i.Click
        getHOMEV8i()
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both when this button is checked and when it is unchecked, so the
    ''' clearing and enabling above the Checked test run either way, but folders are only probed for
    ''' the button that became checked.
    ''' </summary>
    Private Sub radNetwork_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radNetwork.CheckedChanged
        txtODOTcadd.Text = ""
        txtNORVERIO_USER.Text = ""
        txtPCF.Text = ""
        txtODOTstd.Text = ""
        txtHOMEV8i.Text = ""

        ' GroupBox2 is only re-enabled here, never disabled, so it stays in line with chkV8istd,
        ' as its own handler requires.
        GroupBox1.Enabled = True
        If chkV8istd.Checked = True Then
            GroupBox2.Enabled = True
        End If

        If radNetwork.Checked = True Then
            ' If I:\ODOTcadd\ is absent, the setting keeps whatever root it held before and the
            ' script path below is built from that earlier value, while the text box stays empty.
            If My.Computer.FileSystem.DirectoryExists("I:\ODOTcadd\") Then
                My.Settings.strODOTcadd = "I:\ODOTcadd\"
                txtODOTcadd.Text = My.Settings.strODOTcadd
            End If

            Dim batFile As String = My.Settings.strODOTcadd + "Local\CreateConfigFolders.bat"
            ' With no script under the root's Local subfolder the step is skipped, and the probes
            ' below still run against whatever folders already exist.
            If My.Computer.FileSystem.FileExists(batFile) Then
                Dim argument As String = "NETWORK"
                System.Diagnostics.Process.Start(My.Settings.strODOTcadd + "Local\CreateConfigFolders.bat", argument).WaitForExit()
            End If
            ' The folder checks below run once the script has finished making the folders. The
            ' wait holds up the UI thread while the script runs.
            'ODOTCADD_USER
            If binMicroStationSS3 = True And binGEOPAKSS3 = True Or binPowerGEOPAKSS3 = True Then
                ' In the enclosing test And binds tighter than Or, so it reads (binMicroStationSS3
                ' And binGEOPAKSS3) Or binPowerGEOPAKSS3; with only binPowerGEOPAKSS3 True, for
                ' example, this first branch is taken. All three branches probe the same folder,
                ' so the flags only decide whether a probe happens at all; when none match,
                ' strNORVERIO_USER keeps its earlier value while its box stays cleared.
                If My.Computer.FileSystem.DirectoryExists("W:\ODOTcadd_User") Then
                    strNORVERIO_USER = "W:\ODOTcadd_User\"
                    txtNORVERIO_USER.Text = strNORVERIO_USER
                End If
            ElseIf binMicroStationSS3 = True And binGEOPAKSS4 = True Or binPowerGEOPAKSS4 = True Then
                If My.Computer.FileSystem.DirectoryExists("W:\ODOTcadd_User") Then
                    strNORVERIO_USER = "W:\ODOTcadd_User\"
                    txtNORVERIO_USER.Text = strNORVERIO_USER
                End If
            ElseIf binMicroStationSS10 = True Or binPowerGEOPAKSS10 = True Then
                If My.Computer.FileSystem.DirectoryExists("W:\ODOTcadd_User") Then
                    strNORVERIO_USER = "W:\ODOTcadd_User\"
                    txtNORVERIO_USER.Text = strNORVERIO_USER
                End If
            End If

            'PCF
            If My.Computer.FileSystem.DirectoryExists("I:\ProjectPCF") Then
                ' The PCF and standards folders are probed whatever the version flags are.
                strPCF = "I:\ProjectPCF\"
                txtPCF.Text = strPCF
            End If
            'ODOTstd
            If My.Computer.FileSystem.DirectoryExists("I:\ODOTstd") Then
                strODOTstd = "I:\ODOTstd\"
                txtODOTstd.Text = strODOTstd
            End If

            'strODOTV8iSTD_User
            If binMicroStationSS3 = True And binGEOPAKSS3 = True Or binPowerGEOPAKSS3 = True Then
                ' Follows the same flag rule as the user folder above; whichever branch matches,
                ' strHOMEV8i gets the same W: path.
                If My.Computer.FileSystem.DirectoryExists("W:\ODOTV8iSTD_User") Then
                    strHOMEV8i = "W:\ODOTV8iSTD_User\"
                    txtHOMEV8i.Text = strHOMEV8i
                End If
            ElseIf binMicroStationSS3 = True And binGEOPAKSS4 = True Or binPowerGEOPAKSS4 = True Then
                If My.Computer.FileSystem.DirectoryExists("W:\ODOTV8iSTD_User") Then
                    strHOMEV8i = "W:\ODOTV8iSTD_User\"
                    txtHOMEV8i.Text = strHOMEV8i
                End If
            ElseIf binMicroStationSS10 = True Or binPowerGEOPAKSS10 = True Then
                If My.Computer.FileSystem.DirectoryExists("W:\ODOTV8iSTD_User") Then
                    strHOMEV8i = "W:\ODOTV8iSTD_User\"
                    txtHOMEV8i.Text = strHOMEV8i
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Mirrors radNetwork_CheckedChanged with C: paths and the LOCAL script argument, so a folder
    ''' change made in one handler needs the same change in the other.
    ''' </summary>
    Private Sub radLocal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radLocal.CheckedChanged
        txtODOTcadd.Text = ""
        txtNORVERIO_USER.Text = ""
        txtPCF.Text = ""
        txtODOTstd.Text = ""
        txtHOMEV8i.Text = ""

        GroupBox1.Enabled = True
        If chkV8istd.Checked = True Then
            GroupBox2.Enabled = True
        End If

        If radLocal.Checked = True Then
            If My.Computer.FileSystem.DirectoryExists("C:\ODOTcadd") Then
                ' The existence check has no trailing backslash, but the stored root keeps one,
                ' and the "Local\" concatenation below depends on it to form a valid path.
                My.Settings.strODOTcadd = "C:\ODOTcadd\"
                txtODOTcadd.Text = My.Settings.strODOTcadd
            End If

            Dim batFile As String = My.Settings.strODOTcadd + "Local\CreateConfigFolders.bat"
            If My.Computer.FileSystem.FileExists(batFile) Then
                Dim argument As String = "LOCAL"
                System.Diagnostics.Process.Start(My.Settings.strODOTcadd + "Local\CreateConfigFolders.bat", argument).WaitForExit()
            End If
            'ODOTCADD_USER
            If binMicroStationSS3 = True And binGEOPAKSS3 = True Or binPowerGEOPAKSS3 = True Then
                ' Same precedence and flag rule as the network handler; every branch probes
                ' C:\ODOTcadd_User.
                If My.Computer.FileSystem.DirectoryExists("C:\ODOTcadd_User") Then
                    strNORVERIO_USER = "C:\ODOTcadd_User\"
                    txtNORVERIO_USER.Text = strNORVERIO_USER
                End If
            ElseIf binMicroStationSS3 = True And binGEOPAKSS4 = True Or binPowerGEOPAKSS4 = True Then
                If My.Computer.FileSystem.DirectoryExists("C:\ODOTcadd_User") Then
                    strNORVERIO_USER = "C:\ODOTcadd_User\"
                    txtNORVERIO_USER.Text = strNORVERIO_USER
                End If
            ElseIf binMicroStationSS10 = True Or binPowerGEOPAKSS10 = True Then
                If My.Computer.FileSystem.DirectoryExists("C:\ODOTcadd_User") Then
                    strNORVERIO_USER = "C:\ODOTcadd_User\"
                    txtNORVERIO_USER.Text = strNORVERIO_USER
                End If
            End If

            'PCF
            If My.Computer.FileSystem.DirectoryExists("C:\ProjectPCF") Then
                strPCF = "C:\ProjectPCF\"
                txtPCF.Text = strPCF
            End If
            'ODOTstd
            If My.Computer.FileSystem.DirectoryExists("C:\ODOTstd") Then
                strODOTstd = "C:\ODOTstd\"
                txtODOTstd.Text = strODOTstd
            End If

            'strODOTV8iSTD_User
            If binMicroStationSS3 = True And binGEOPAKSS3 = True Or binPowerGEOPAKSS3 = True Then
                If My.Computer.FileSystem.DirectoryExists("C:\ODOTV8iSTD_User") Then
                    strHOMEV8i = "C:\ODOTV8iSTD_User\"
                    txtHOMEV8i.Text = strHOMEV8i
                End If
            ElseIf binMicroStationSS3 = True And binGEOPAKSS4 = True Or binPowerGEOPAKSS4 = True Then
                If My.Computer.FileSystem.DirectoryExists("C:\ODOTV8iSTD_User") Then
                    strHOMEV8i = "C:\ODOTV8iSTD_User\"
                    txtHOMEV8i.Text = strHOMEV8i
                End If
            ElseIf binMicroStationSS10 = True Or binPowerGEOPAKSS10 = True Then
                If My.Computer.FileSystem.DirectoryExists("C:\ODOTV8iSTD_User") Then
                    strHOMEV8i = "C:\ODOTV8iSTD_User\"
                    txtHOMEV8i.Text = strHOMEV8i
                End If
            End If

        End If
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles AboutToolStripMenuItem.Click
        ' Shows AboutBox1 modelessly and brings it to the front if it is already open.
        AboutBox1.Visible = True
        AboutBox1.Activate()
    End Sub

    Private Sub InformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformationToolStripMenuItem.Click
        ' The PDF is handed to the shell, which opens it with its registered viewer. A missing
        ' file only produces a message box showing the full path that was tried.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.strODOTcadd) Then
            Dim strHelp As String = My.Settings.strODOTcadd + "Standards\NORVERIO\Utilities\Documentation\DraleLio.pdf"

            If My.Computer.FileSystem.FileExists(strHelp) Then
                System.Diagnostics.Process.Start(strHelp)
            Else
                MsgBox("Help file not found:" + vbCrLf + strHelp)
            End If
        Else
            Dim binCommand As Boolean
            ' getODOTcadd returns True when it set a root, and only then is the help path rebuilt
            ' from the updated setting.
            binCommand = getODOTcadd()
            If binCommand = True Then
                Dim strHelp As String = My.Settings.strODOTcadd + "Standards\NORVERIO\Utilities\Documentation\DraleLio.pdf"

                If My.Computer.FileSystem.FileExists(strHelp) Then
                    System.Diagnostics.Process.Start(strHelp)
                Else
                    MsgBox("Help file not found:" + vbCrLf + strHelp)
                End If
            Else
                ' When the first search fails it is run once more, but this call does not open the
                ' help even if the second search succeeds.
                binCommand = getODOTcadd()
            End If

        End If
    End Sub

    Private Sub chkV8istd_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkV8istd.CheckedChanged
        ' Enabling follows the checkbox in both directions, whereas the radio handlers only ever
        ' switch GroupBox2 on.
        If chkV8istd.Checked = True Then
            GroupBox2.Enabled = True
        Else
            GroupBox2.Enabled = False
        End If
    End Sub

End Class
