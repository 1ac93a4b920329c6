' Lets the user pick, through one shared folder dialog, each folder location the configuration
' form needs: ODOTcadd, ODOTstd, ProjectPCF and two user preference folders. Each picker resets
' the dialog's prompt and new-folder button before showing it, because the dialog keeps whatever
' the previous picker set, and the prompt's typical drive depends on whether the network option is
' checked. On OK the chosen path gets a trailing backslash and is copied to a stored value and to
' the matching text box. The ODOTcadd, ODOTstd and ProjectPCF pickers first require that the last
' path segment carries the expected folder name. getHOMEV8i compares its choice with the text box
' that getNORVERIO_USER fills, so that check only has effect once the first user folder has been
' chosen.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only when OK was pressed on a wrongly named folder. A cancel returns True even
    ''' if no folder was ever chosen, and then only warns when the text box is empty.
    ''' </summary>
    Private Function getODOTcadd() As Boolean
        Dim bProceed As Boolean = True

        Dim mySplit1() As String
        Dim msg As String

        If radNetwork.Checked = True Then
            msg = "Please select the ""ODOTcadd"" folder containing the NORVERIO CADD Standards. Typically I:\ODOTcadd for a Network Installation"
        Else
            msg = "Please select the ""ODOTcadd"" folder containing the NORVERIO CADD Standards. Typically C:\ODOTcadd for a Local Installation"
        End If
        FolderBrowserDialog1.Description = msg
        ' The standards folder must already exist, so the dialog offers no button to create one.
        FolderBrowserDialog1.ShowNewFolderButton = False


        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The last element of the split is the final path segment. For example,
            ' "C:\Data\odotcadd" splits into "C:", "Data" and "odotcadd", and UCase turns the last
            ' one into a match. A drive root such as "C:\" splits into "C:" and an empty string,
            ' so it never matches.
            mySplit1 = Split(FolderBrowserDialog1.SelectedPath, "\")
            If UCase(mySplit1(UBound(mySplit1))) <> "ODOTCADD" Then
                msg = "You selected the following folder: " & vbNewLine
                msg = msg & FolderBrowserDialog1.SelectedPath & " " & vbNewLine
                msg = msg & "Please select the ODOTcadd folder."
                MsgBox(msg)
                bProceed = False
            Else
                ' This picker keeps its path in the application settings, while the other pickers
                ' keep theirs in form fields.
                My.Settings.strODOTcadd = FolderBrowserDialog1.SelectedPath & "\"
                txtODOTcadd.Text = My.Settings.strODOTcadd
            End If
        Else
            ' On cancel the earlier value and the text box stay unchanged, and bProceed stays
            ' True.
            If txtODOTcadd.Text = "" Then
                Beep()
                MsgBox("The ODOTcadd folder location must be specified before using this application")
            End If
        End If

        Return bProceed

    End Function

    Private Function getNORVERIO_USER() As Boolean
        Dim bProceed As Boolean = True

        ' If none of the four flags is set, no Description is assigned and the dialog shows the
        ' prompt left by the previous picker.
        If radNetwork.Checked = True Then
            If binGEOPAKSS3 Or binPowerGEOPAKSS3 Then
                FolderBrowserDialog1.Description = "Select the folder containing the SS3 User Preference files. Typically W:\ODOTcadd_User for NORVERIO Users."
            ElseIf binGEOPAKSS4 Or binPowerGEOPAKSS4 Then
                FolderBrowserDialog1.Description = "Select the folder containing the SS4 User Preference files. Typically W:\ODOTcadd_User for NORVERIO Users."
            End If
        Else
            If binGEOPAKSS3 Or binPowerGEOPAKSS3 Then
                FolderBrowserDialog1.Description = "Select the folder containing the SS3 User Preference files. Typically C:\ODOTcadd_User for NORVERIO Users."
            ElseIf binGEOPAKSS4 Or binPowerGEOPAKSS4 Then
                FolderBrowserDialog1.Description = "Select the folder containing the SS4 User Preference files. Typically C:\ODOTcadd_User for NORVERIO Users."
            End If
        End If

        ' User preference folders may be new, so the dialog allows creating one here.
        FolderBrowserDialog1.ShowNewFolderButton = True

        ' Any folder is accepted without a name check, so this function always returns True.
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            strNORVERIO_USER = FolderBrowserDialog1.SelectedPath & "\"
            txtNORVERIO_USER.Text = strNORVERIO_USER
        Else
            If txtNORVERIO_USER.Text = "" Then
                Beep()
                MsgBox("The User Preference folder location must be specified before using this application")
            End If
        End If

        Return bProceed

    End Function

    Private Function getPCF() As Boolean
        Dim bProceed As Boolean = True
        Dim mySplit1() As String
        Dim msg As String
        If radNetwork.Checked = True Then
            FolderBrowserDialog1.Description = "Please select the ProjectPCF folder. Typically I:\ProjectPCF for NORVERIO Users."
            FolderBrowserDialog1.ShowNewFolderButton = True
        Else
            FolderBrowserDialog1.Description = "Please select the ProjectPCF folder. Typically C:\ProjectPCF for NORVERIO Users."
            FolderBrowserDialog1.ShowNewFolderButton = True
        End If

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mySplit1 = Split(FolderBrowserDialog1.SelectedPath, "\")
            ' Same last-segment check as the ODOTcadd picker, here requiring ProjectPCF.
            If UCase(mySplit1(UBound(mySplit1))) <> "PROJECTPCF" Then
                msg = "You selected the following folder: " & vbNewLine
                msg = msg & FolderBrowserDialog1.SelectedPath & " " & vbNewLine
                msg = msg & "Please select the ProjectPCF folder."
                MsgBox(msg)
                bProceed = False
            Else
                strPCF = FolderBrowserDialog1.SelectedPath & "\"
                txtPCF.Text = strPCF
            End If
        Else
            If txtPCF.Text = "" Then
                Beep()
                MsgBox("The ProjectPCF folder location must be specified before using this application")
            End If
        End If

        Return bProceed
    End Function

    Private Function getODOTstd() As Boolean
        Dim bProceed As Boolean = True

        Dim mySplit1() As String
        Dim msg As String

        If radNetwork.Checked = True Then
            msg = "Please select the ""ODOTstd"" folder containing the NORVERIO CADD Standards. Typically I:\ODOTstd for a Network Installation"
        Else
            msg = "Please select the ""ODOTstd"" folder containing the NORVERIO CADD Standards. Typically C:\ODOTstd for a Local Installation"
        End If
        FolderBrowserDialog1.Description = msg
        ' As with ODOTcadd, the folder must already exist.
        FolderBrowserDialog1.ShowNewFolderButton = False

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mySplit1 = Split(FolderBrowserDialog1.SelectedPath, "\")
            ' A wrong name leaves strODOTstd and the text box unchanged and returns False.
            If UCase(mySplit1(UBound(mySplit1))) <> "ODOTSTD" Then
                msg = "You selected the following folder: " & vbNewLine
                msg = msg & FolderBrowserDialog1.SelectedPath & " " & vbNewLine
                msg = msg & "Please select the ODOTstd folder."
                MsgBox(msg)
                bProceed = False
            Else
                strODOTstd = FolderBrowserDialog1.SelectedPath & "\"
                txtODOTstd.Text = strODOTstd
            End If
        Else
            If txtODOTstd.Text = "" Then
                Beep()
                MsgBox("The ODOTstd folder location must be specified before using this application")
            End If
        End If

        Return bProceed
    End Function

    Private Function getHOMEV8i() As Boolean
        Dim bProceed As Boolean = True

        If radNetwork.Checked = True Then
            FolderBrowserDialog1.Description = "Select the folder containing the V8iSTD User Preference files. Typically W:\ODOTV8iSTD_User for NORVERIO Users"
            FolderBrowserDialog1.ShowNewFolderButton = True
        Else
            FolderBrowserDialog1.Description = "Select the folder containing the V8iSTD User Preference files. Typically C:\ODOTV8iSTD_User for NORVERIO Users"
            FolderBrowserDialog1.ShowNewFolderButton = True
        End If

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The new path is stored before it is checked against the other user preference
            ' folder, so the next branch must clear it on a match.
            strHOMEV8i = FolderBrowserDialog1.SelectedPath & "\"

            ' The comparison ignores case. Both values end in a backslash when the text box was
            ' filled by getNORVERIO_USER, so "C:\X\" and "c:\x\" match.
            If UCase(strHOMEV8i) = UCase(txtNORVERIO_USER.Text) Then
                ' Clearing both the field and the text box means a rejected choice leaves neither
                ' value set. A later cancel will then show the empty-location warning.
                strHOMEV8i = ""
                txtHOMEV8i.Text = ""
                bProceed = False
                Beep()
                MsgBox("The User Preference File location for V8iSTD cannot be the same as ODOTcadd")
            Else
                txtHOMEV8i.Text = strHOMEV8i
            End If

        Else
            ' As in the other pickers, cancelling keeps any earlier choice and still returns True.
            If txtHOMEV8i.Text = "" Then
                Beep()
                MsgBox("The User Preference folder location must be specified before using this application")
            End If
        End If

        Return bProceed
    End Function


End Class
