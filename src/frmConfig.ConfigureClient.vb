Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports System.Environment
Imports System.Reflection

Partial Public Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the CAD client for every product whose bin flag is set. The order is fixed: confirm,
    ''' close programs, remove old redirect files, build shortcuts, empty the temp and user folders,
    ''' then write one redirect file and copy it to the other products. Nothing on disk changes
    ''' until the user presses OK.
    ''' </summary>
    Private Sub btnWriteConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteConfig.Click
        ' Receives the answer to the single OK/Cancel prompt built below. Nothing else in this
        ' method reads it.
        Dim MSResult2 As Object

        ' Builds the whole confirmation text in steps: a header, one line per selected program,
        ' the reset notice, the folder warning and the closing request to close MicroStation.
        Dim shortcutMessage As String
        ' Stays Nothing until a bin flag picks the one folder the redirect file is written to. The
        ' copy step at the end compares every product's target path with this value to skip that
        ' folder.
        Dim strODOTclientConfigFilePath As String = Nothing

        ' Each empty field stops with its own message before anything is changed.
        If txtODOTcadd.Text = "" Then
            ' Only the text box content is tested. The values written to disk later come from
            ' My.Settings.strODOTcadd and from the strNORVERIO_USER, strPCF, strODOTstd and
            ' strHOMEV8i fields.
            MsgBox("The location for the ODOTcadd folder has not been specified")
            Exit Sub
        End If
        ' The test compares with the empty string only, so a box holding just spaces passes it.
        If txtNORVERIO_USER.Text = "" Then
            MsgBox("The location for the User Configuration file has not been specified")
            Exit Sub
        End If
        ' The project folder is later written into the redirect file as NORVERIO_PROJECT, taken
        ' from strPCF with backslashes turned into forward slashes.
        If txtPCF.Text = "" Then
            MsgBox("The location for the Project Configuration files (typically I:\ProjectPCF) has not been specified")
            Exit Sub
        End If
        ' The ODOTstd and HOMEv8i folders are only required when the legacy V8istd setup is
        ' selected.
        If chkV8istd.Checked = True Then
            ' These two checks run only inside the V8istd branch. With the box cleared, both
            ' fields may stay empty, and neither legacy path is used anywhere below.
            If txtODOTstd.Text = "" Then
                MsgBox("The location for the ODOTstd Folder has not been specified")
                Exit Sub
            End If
            ' HOMEv8i is the folder that is deleted and refilled from the ODOTV8iSTD_User
            ' template. It is also written as HOMEV8i in the legacy branch of the redirect file.
            If txtHOMEV8i.Text = "" Then
                MsgBox("The location for the HOMEv8i Folder has not been specified")
                Exit Sub
            End If
        End If

        ' The program list is built from the same bin flags that later decide which shortcuts and
        ' redirect copies are made.
        shortcutMessage = "Running this function will configure your computer to access either the ODOTcadd Standards or the legacy ODOTv8istd CADD Standards with desktop shortcuts for the following programs:" & vbNewLine & vbNewLine


        ' Lines are added in a fixed order: Navigator, View, MicroStation, GEOPAK, Power GEOPAK.
        ' This differs from the order in which files are changed below. With no flag set the list
        ' is empty and the prompt still appears.
        If binBentleyNavigator5 = True Then
            shortcutMessage = shortcutMessage & strProgramNameNAV5 & vbNewLine
        End If
        If binBentleyView3 = True Then
            shortcutMessage = shortcutMessage & strProgramNameVIEW3 & vbNewLine
        End If
        If binBentleyView4 = True Then
            shortcutMessage = shortcutMessage & strProgramNameVIEW4 & vbNewLine
        End If
        If binMicroStationSS3 = True Then
            shortcutMessage = shortcutMessage & strProgramNameMS3 & vbNewLine
        End If
        If binMicroStationSS4 = True Then
            shortcutMessage = shortcutMessage & strProgramNameMS4 & vbNewLine
        End If
        ' MS10 appears in the list and later gets a MicroStation link pair, but it never gets
        ' GEOPAK links.
        If binMicroStationSS10 = True Then
            shortcutMessage = shortcutMessage & strProgramNameMS10 & vbNewLine
        End If

        ' GEOPAK names are written here as literal text rather than taken from a name field.
        ' GEOPAK gets no executable of its own below, only MicroStation links that carry a load
        ' argument.
        If binGEOPAKSS2 = True Then
            shortcutMessage = shortcutMessage & "GEOPAK (SELECTseries 2)" & vbNewLine
        End If
        If binGEOPAKSS3 = True Then
            shortcutMessage = shortcutMessage & "GEOPAK (SELECTseries 3)" & vbNewLine
        End If
        If binGEOPAKSS4 = True Then
            shortcutMessage = shortcutMessage & "GEOPAK (SELECTseries 4)" & vbNewLine
        End If

        ' Power GEOPAK uses its own name fields, since each of its four versions gets a separate
        ' executable link pair further down.
        If binPowerGEOPAKSS2 = True Then
            shortcutMessage = shortcutMessage & strProgramNamePG2 & vbNewLine
        End If
        If binPowerGEOPAKSS3 = True Then
            shortcutMessage = shortcutMessage & strProgramNamePG3 & vbNewLine
        End If
        If binPowerGEOPAKSS4 = True Then
            shortcutMessage = shortcutMessage & strProgramNamePG4 & vbNewLine
        End If
        If binPowerGEOPAKSS10 = True Then
            shortcutMessage = shortcutMessage & strProgramNamePG10 & vbNewLine
        End If


        ' This notice and the folder warning after it are shown whatever programs are selected,
        ' because the temp and user folders are reset on every run that gets past the prompt.
        shortcutMessage = shortcutMessage & vbNewLine & vbNewLine & "This will completely reset your configuration to use the default settings."

        'ADDED FOR V2.0.1
        shortcutMessage = shortcutMessage & vbNewLine & vbNewLine
        ' The warning names whole folders. Below, C:\Temp loses only its files, while the user
        ' folder and HOMEv8i are deleted outright and rebuilt from templates.
        shortcutMessage = shortcutMessage & "WARNING! This will delete all files in the following folders:" & vbNewLine
        ' C:\Temp is a fixed path here, matching the hard-coded c:\Temp used for cleanup and the
        ' C:/Temp/ value written as NORVERIO_TEMP.
        shortcutMessage = shortcutMessage & "     C:\Temp\" & vbNewLine
        ' This list must match the folders deleted further down: C:\Temp, strNORVERIO_USER, and
        ' strHOMEV8i only when V8istd is checked.
        shortcutMessage = shortcutMessage & "     " & strNORVERIO_USER & vbNewLine
        ' Example: with the box checked and strHOMEV8i set to D:\HOMEv8i, the warning gains that
        ' line. With the box unchecked, only two folders are listed.
        If chkV8istd.Checked = True Then shortcutMessage = shortcutMessage & "     " & strHOMEV8i & vbNewLine


        ' The prompt ends with the request to close MicroStation because the next step closes the
        ' CAD programs by image name as soon as OK is chosen.
        shortcutMessage = shortcutMessage & vbNewLine & "Before we can complete the client installation, we need to close MicroStation. Select OK to continue"
        ' Cancel, or anything other than OK, leaves before any program is closed or any file is
        ' touched.
        MSResult2 = MsgBox(shortcutMessage, vbOKCancel, "Client Configuration Utility")

        'if the results is ok then close programs
        If MSResult2 = vbOK Then
            ' Closes the programs so their open files are not locked during the deletes below.
            ' Wait is True with no timeout, so each taskkill call returns before the next starts.
            Shell("Taskkill /im ustation.exe", AppWinStyle.MinimizedFocus, True, -1)
            ' Each /im name matches every running process with that image name. A program that is
            ' not running only makes taskkill report an error in its own window, and the next call
            ' still runs.
            Shell("Taskkill /im geopak.exe", AppWinStyle.MinimizedFocus, True, -1)
            Shell("Taskkill /im powergeopak.exe", AppWinStyle.MinimizedFocus, True, -1)
            Shell("Taskkill /im BentleyView.exe", AppWinStyle.MinimizedFocus, True, -1)
            Shell("Taskkill /im Navigator.exe", AppWinStyle.MinimizedFocus, True, -1)
        Else
            ' Returning here leaves everything as it was and skips the analytics registration
            ' below, so a cancelled run sends no hits.
            Exit Sub
        End If

        ' uaClientConfig starts as a new instance even when analytics is off. The Nothing test at
        ' the end is only met when registerUA returned Nothing.
        Dim uaClientConfig As New cUAMeasure
        ' GAnalyticsCheck decides whether registerUA is called at all. Its result replaces the
        ' plain instance, and the end of this method posts the closing hit on whatever object is
        ' held at that point.
        If GAnalyticsCheck() = True Then
            ' The end hit on this object is sent only after every file step has finished. So when
            ' registerUA sent the view, the reported time covers the whole reset.
            uaClientConfig = registerUA("ClientConfig.ConfigureClient")
        End If

        'Clear the redirect.cfg files
        If binMicroStationSS3 = True Then
            'look in the MS3 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathMS3 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                ' A file that cannot be deleted shows its error and the loop continues with the
                ' next match. The pattern also removes older z_NORVERIO_redirect variants besides
                ' the plain name.
                Try
                    ' Only the delete of each match sits inside the Try. The list of matches is
                    ' gathered by GetFiles before the loop body runs.
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    ' MsgBox waits for the user, so each file that cannot be deleted pauses the
                    ' reset until its message is dismissed.
                    MsgBox(ex.Message)
                End Try
            Next
        End If

        ' Same cleanup for the MS4 standards folder. The search is top level only, so redirect
        ' files in subfolders of Standards are kept.
        If binMicroStationSS4 = True Then
            'look in the MS4 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathMS4 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If

        ' The same flags drive this cleanup and the copy step at the end. A product cleaned here
        ' therefore also receives the new redirect file there.
        If binMicroStationSS10 = True Then
            'look in the MS10 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathMS10 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If


        ' The Power GEOPAK folders follow. Each folder is searched on its own, so the order of
        ' these blocks does not change the result.
        If binPowerGEOPAKSS2 = True Then
            'look in the PG2 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathPG2 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If
        If binPowerGEOPAKSS3 = True Then
            'look in the PG3 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathPG3 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If

        If binPowerGEOPAKSS4 = True Then
            'look in the PG4 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathPG4 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If

        If binPowerGEOPAKSS10 = True Then
            'look in the PG10 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathPG10 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If

        ' The Navigator and View folders get the same cleanup, because the copy step at the end
        ' also gives them the redirect file.
        If binBentleyNavigator5 = True Then
            'look in the NAV5 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathNAV5 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If

        If binBentleyView3 = True Then
            'look in the VIEW3 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathVIEW3 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If

        ' View SS4 is the last product cleaned. After this, no z_NORVERIO_redirect file remains in
        ' any selected folder unless one of its deletes failed.
        If binBentleyView4 = True Then
            'look in the VIEW4 standards folder for config files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(strWSPathVIEW4 & "\Standards\", FileIO.SearchOption.SearchTopLevelOnly, "z_NORVERIO_redirect*.cfg")
                Try
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If


        'if present then delete the v8istd cfg files
        If chkV8istd.Checked = True Then
            ' FileExists is checked first so that products without the legacy file are skipped
            ' instead of failing the delete.
            If My.Computer.FileSystem.FileExists(strWSPathVIEW3 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                ' Both legacy names are looked for in all ten product folders, whether or not that
                ' product's bin flag is set.
                My.Computer.FileSystem.DeleteFile(strWSPathVIEW3 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathVIEW4 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathVIEW4 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathNAV5 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathNAV5 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathMS3 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathMS3 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathMS4 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathMS4 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathMS10 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathMS10 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathPG2 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathPG2 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathPG3 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathPG3 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathPG4 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathPG4 & "\Standards\" & "V8iODOTstandards.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathPG10 & "\Standards\" & "V8iODOTstandards.cfg") = True Then
                ' PG10 is the last of the ten folders checked for the first legacy name. The same
                ' ten are then checked again for the SS3 name.
                My.Computer.FileSystem.DeleteFile(strWSPathPG10 & "\Standards\" & "V8iODOTstandards.cfg")
            End If


            'v8istdSS3
            If My.Computer.FileSystem.FileExists(strWSPathVIEW3 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                ' The SS3 variant is handled the same way, so a machine that had either legacy
                ' file has neither after a run with the box checked.
                My.Computer.FileSystem.DeleteFile(strWSPathVIEW3 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathVIEW4 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathVIEW4 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathNAV5 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathNAV5 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathMS3 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathMS3 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathMS4 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathMS4 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathMS10 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathMS10 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathPG2 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathPG2 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathPG3 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathPG3 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathPG4 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                My.Computer.FileSystem.DeleteFile(strWSPathPG4 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
            If My.Computer.FileSystem.FileExists(strWSPathPG10 & "\Standards\" & "V8iODOTstandardsSS3.cfg") = True Then
                ' With V8istd unchecked this whole block is skipped, so existing legacy .cfg files
                ' stay in place on an ODOTcadd-only run.
                My.Computer.FileSystem.DeleteFile(strWSPathPG10 & "\Standards\" & "V8iODOTstandardsSS3.cfg")
            End If
        End If

        'Create the scripting object
        Dim MSObject As Object = CreateObject("WScript.Shell")
        ' Late-bound calls on these Object variables need Option Strict Off in this file. Each
        ' CreateShortcut result is reused and must be saved before the next assignment.
        Dim MSObjectShortCut As Object

        'create the two shortcuts
        If chkShortcuts.Checked = True Then

            ' With chkShortcuts cleared this whole section is skipped. Existing desktop links then
            ' stay unchanged, while the folder resets and the redirect file still happen.
            If binMicroStationSS3 = True Then 'ADDED for SS3
                ' Each product gets a pair of desktop links to the same executable and working
                ' folder. The two differ only in name, description and the -ws define in their
                ' arguments.
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd MicroStation SS3.lnk")
                ' strPathMS3 is used as the link target and strProgramPathMS3 as its working
                ' folder. Both are fields set outside this method.
                MSObjectShortCut.targetpath = strPathMS3
                MSObjectShortCut.WorkingDirectory = strProgramPathMS3
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNameMS3
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                ' save writes the .lnk to the desktop. If a link with this name already exists,
                ' CreateShortcut opens it and save overwrites it with these values.
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd MicroStation SS3.lnk")
                MSObjectShortCut.targetpath = strPathMS3
                MSObjectShortCut.WorkingDirectory = strProgramPathMS3
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNameMS3
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()


                ' Only one GEOPAK version gets shortcuts per MicroStation install, with SS2 taking
                ' priority over SS3 and SS3 over SS4. The GEOPAK shortcuts start MicroStation with
                ' a load variable rather than a separate program.
                If binGEOPAKSS2 = True Then
                    'copy the shortcut to the new location
                    'IF FILE EXISTS COPY FILE
                    If My.Computer.FileSystem.FileExists("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 2)\Bentley GEOPAK Civil Engineering Suite.lnk") = True Then
                        ' Both desktop copies come from the same Start Menu link. When that link
                        ' is absent, the two GEOPAK links below are created from scratch without
                        ' the copied settings.
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 2)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS2.lnk")
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 2)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS2.lnk")
                    End If
                    ' When the Start Menu link was copied here, CreateShortcut opens that existing
                    ' .lnk. Any property not set below, such as the icon, is kept from the copy,
                    ' while target, folder, description and arguments are replaced.
                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS2.lnk")
                    ' The target is the MicroStation SS3 executable, not a GEOPAK one.
                    ' -wsLoad_GEOPAK_SS2=1 in the arguments is what asks for GEOPAK, next to the
                    ' standards define.
                    MSObjectShortCut.targetpath = strPathMS3
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS3
                    MSObjectShortCut.Description = "ODOTcadd GEOPAK SS2"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS2=1 -wsODOTcadd=1")
                    MSObjectShortCut.save()


                    ' The ODOTv8istd link opened here was also copied from the Start Menu when
                    ' that link was present. Its arguments swap -wsODOTcadd for -wsODOTV8istd.
                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS2.lnk")
                    MSObjectShortCut.targetpath = strPathMS3
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS3
                    MSObjectShortCut.Description = "ODOTv8istd GEOPAK SS2"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS2=1 -wsODOTV8istd=1")
                    MSObjectShortCut.save()


                ElseIf binGEOPAKSS3 = True Then
                    'copy the shortcut to the new location
                    'IF FILE EXISTS COPY FILE
                    If My.Computer.FileSystem.FileExists("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 3)\Bentley GEOPAK Civil Engineering Suite.lnk") = True Then
                        ' Example: with MS3 and GEOPAK SS3 set but SS2 clear, this branch writes
                        ' the two GEOPAK SS3 links. A GEOPAK flag with neither MS3 nor MS4 set is
                        ' listed in the prompt but gets no link.
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 3)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS3.lnk")
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 3)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS3.lnk")
                    End If
                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS3.lnk")
                    MSObjectShortCut.targetpath = strPathMS3
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS3
                    MSObjectShortCut.Description = "ODOTcadd GEOPAK SS3"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS3=1 -wsODOTcadd=1")
                    MSObjectShortCut.save()


                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS3.lnk")
                    MSObjectShortCut.targetpath = strPathMS3
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS3
                    MSObjectShortCut.Description = "ODOTv8istd GEOPAK SS3"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS3=1 -wsODOTV8istd=1")
                    MSObjectShortCut.save()

                ElseIf binGEOPAKSS4 = True Then
                    'copy the shortcut to the new location
                    'IF FILE EXISTS COPY FILE
                    If My.Computer.FileSystem.FileExists("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 4)\Bentley GEOPAK Civil Engineering Suite.lnk") = True Then
                        ' SS4 is reached only when neither GEOPAK SS2 nor SS3 is set. It is the
                        ' last choice in the chain.
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 4)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS4.lnk")
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 4)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS4.lnk")
                    End If
                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS4.lnk")
                    ' Every GEOPAK link in this block targets the MS3 executable, SS4 included.
                    ' The MicroStation install decides the target, and the GEOPAK flag decides
                    ' only the load argument.
                    MSObjectShortCut.targetpath = strPathMS3
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS3
                    MSObjectShortCut.Description = "ODOTcadd GEOPAK SS4"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS4=1 -wsODOTcadd=1")
                    MSObjectShortCut.save()


                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS4.lnk")
                    MSObjectShortCut.targetpath = strPathMS3
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS3
                    MSObjectShortCut.Description = "ODOTv8istd GEOPAK SS4"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS4=1 -wsODOTV8istd=1")
                    MSObjectShortCut.save()


                End If
            End If

            ' These GEOPAK shortcuts use the same desktop file names as the MS3 block, but point
            ' at the MS4 executable.
            If binMicroStationSS4 = True Then
                ' The MS4 pair mirrors the MS3 pair using the MS4 executable, folder and name
                ' field. The desktop names carry SS4, so each MicroStation install keeps its own
                ' two links.
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd MicroStation SS4.lnk")
                MSObjectShortCut.targetpath = strPathMS4
                MSObjectShortCut.WorkingDirectory = strProgramPathMS4
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNameMS4
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd MicroStation SS4.lnk")
                MSObjectShortCut.targetpath = strPathMS4
                MSObjectShortCut.WorkingDirectory = strProgramPathMS4
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNameMS4
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()


                If binGEOPAKSS2 = True Then
                    'copy the shortcut to the new location
                    'IF FILE EXISTS COPY FILE
                    If My.Computer.FileSystem.FileExists("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 2)\Bentley GEOPAK Civil Engineering Suite.lnk") = True Then
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 2)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS2.lnk")
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 2)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS2.lnk")
                    End If

                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS2.lnk")
                    ' Targets switch to strPathMS4 and strProgramPathMS4 here, while the arguments
                    ' stay the same as in the MS3 block.
                    MSObjectShortCut.targetpath = strPathMS4
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS4
                    MSObjectShortCut.Description = "ODOTcadd GEOPAK SS2"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS2=1 -wsODOTcadd=1")
                    MSObjectShortCut.save()


                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS2.lnk")
                    MSObjectShortCut.targetpath = strPathMS4
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS4
                    MSObjectShortCut.Description = "ODOTv8istd GEOPAK SS2"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS2=1 -wsODOTV8istd=1")
                    MSObjectShortCut.save()


                ElseIf binGEOPAKSS3 = True Then
                    'copy the shortcut to the new location
                    'IF FILE EXISTS COPY FILE
                    If My.Computer.FileSystem.FileExists("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 3)\Bentley GEOPAK Civil Engineering Suite.lnk") = True Then
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 3)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS3.lnk")
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 3)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS3.lnk")
                    End If


                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS3.lnk")
                    MSObjectShortCut.targetpath = strPathMS4
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS4
                    MSObjectShortCut.Description = "ODOTcadd GEOPAK SS3"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS3=1 -wsODOTcadd=1")
                    MSObjectShortCut.save()


                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS3.lnk")
                    MSObjectShortCut.targetpath = strPathMS4
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS4
                    MSObjectShortCut.Description = "ODOTv8istd GEOPAK SS3"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS3=1 -wsODOTV8istd=1")
                    MSObjectShortCut.save()

                ElseIf binGEOPAKSS4 = True Then
                    'copy the shortcut to the new location
                    'IF FILE EXISTS COPY FILE
                    If My.Computer.FileSystem.FileExists("C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 4)\Bentley GEOPAK Civil Engineering Suite.lnk") = True Then
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 4)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS4.lnk")
                        My.Computer.FileSystem.CopyFile("C:\ProgramData\Microsoft\Windows" & "\Start Menu\Programs\Bentley\Bentley GEOPAK Suite V8i (SELECTseries 4)" & "\Bentley GEOPAK Civil Engineering Suite.lnk", My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS4.lnk")
                    End If
                    ' As in the MS3 block, GEOPAK SS4 reuses the MicroStation executable, here the
                    ' MS4 one, and only the load argument names the GEOPAK version.
                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd GEOPAK SS4.lnk")
                    MSObjectShortCut.targetpath = strPathMS4
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS4
                    MSObjectShortCut.Description = "ODOTcadd GEOPAK SS4"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS4=1 -wsODOTcadd=1")
                    MSObjectShortCut.save()


                    MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd GEOPAK SS4.lnk")
                    MSObjectShortCut.targetpath = strPathMS4
                    MSObjectShortCut.WorkingDirectory = strProgramPathMS4
                    MSObjectShortCut.Description = "ODOTv8istd GEOPAK SS4"
                    MSObjectShortCut.Arguments = ("-wsLoad_GEOPAK_SS4=1 -wsODOTV8istd=1")
                    MSObjectShortCut.save()
                End If
            End If
            If binMicroStationSS10 = True Then
                ' MS10 gets only its two MicroStation links. No GEOPAK choice is made for this
                ' install.
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd MicroStation SS10.lnk")
                MSObjectShortCut.targetpath = strPathMS10
                MSObjectShortCut.WorkingDirectory = strProgramPathMS10
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNameMS10
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd MicroStation SS10.lnk")
                MSObjectShortCut.targetpath = strPathMS10
                MSObjectShortCut.WorkingDirectory = strProgramPathMS10
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNameMS10
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()
            End If


            ' Power GEOPAK, Navigator and View each get their own executable, with just the
            ' ODOTcadd or ODOTv8istd variable as the argument.
            If binPowerGEOPAKSS2 = True Then
                ' The Power GEOPAK versions are independent of each other. Example: setting SS2
                ' and SS4 gives four links, two per version.
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd Power GEOPAK SS2.lnk")
                MSObjectShortCut.targetpath = strPathPG2
                MSObjectShortCut.WorkingDirectory = strProgramPathPG2
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNamePG2
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd Power GEOPAK SS2.lnk")
                MSObjectShortCut.targetpath = strPathPG2
                MSObjectShortCut.WorkingDirectory = strProgramPathPG2
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNamePG2
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()
            End If
            If binPowerGEOPAKSS3 = True Then
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd Power GEOPAK SS3.lnk")
                MSObjectShortCut.targetpath = strPathPG3
                MSObjectShortCut.WorkingDirectory = strProgramPathPG3
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNamePG3
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd Power GEOPAK SS3.lnk")
                MSObjectShortCut.targetpath = strPathPG3
                MSObjectShortCut.WorkingDirectory = strProgramPathPG3
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNamePG3
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()
            End If
            If binPowerGEOPAKSS4 = True Then
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd Power GEOPAK SS4.lnk")
                MSObjectShortCut.targetpath = strPathPG4
                MSObjectShortCut.WorkingDirectory = strProgramPathPG4
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNamePG4
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd Power GEOPAK SS4.lnk")
                MSObjectShortCut.targetpath = strPathPG4
                MSObjectShortCut.WorkingDirectory = strProgramPathPG4
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNamePG4
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()
            End If
            If binPowerGEOPAKSS10 = True Then
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd Power GEOPAK SS10.lnk")
                MSObjectShortCut.targetpath = strPathPG10
                MSObjectShortCut.WorkingDirectory = strProgramPathPG10
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNamePG10
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd Power GEOPAK SS10.lnk")
                MSObjectShortCut.targetpath = strPathPG10
                MSObjectShortCut.WorkingDirectory = strProgramPathPG10
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNamePG10
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()
            End If

            If binBentleyNavigator5 = True Then
                ' Navigator and View follow the same pattern. Their desktop names end in the
                ' product and SS number, for example ODOTcadd Bentley View SS3.lnk.
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd Bentley Navigator SS5.lnk")
                MSObjectShortCut.targetpath = strPathNAV5
                MSObjectShortCut.WorkingDirectory = strProgramPathNAV5
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNameNAV5
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd Bentley Navigator SS5.lnk")
                MSObjectShortCut.targetpath = strPathNAV5
                MSObjectShortCut.WorkingDirectory = strProgramPathNAV5
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNameNAV5
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()
            End If
            If binBentleyView3 = True Then
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd Bentley View SS3.lnk")
                MSObjectShortCut.targetpath = strPathVIEW3
                MSObjectShortCut.WorkingDirectory = strProgramPathVIEW3
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNameVIEW3
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd Bentley View SS3.lnk")
                MSObjectShortCut.targetpath = strPathVIEW3
                MSObjectShortCut.WorkingDirectory = strProgramPathVIEW3
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNameVIEW3
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()
            End If
            If binBentleyView4 = True Then
                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTcadd Bentley View SS4.lnk")
                MSObjectShortCut.targetpath = strPathVIEW4
                MSObjectShortCut.WorkingDirectory = strProgramPathVIEW4
                MSObjectShortCut.Description = "ODOTcadd " & strProgramNameVIEW4
                MSObjectShortCut.Arguments = ("-wsODOTcadd=1")
                MSObjectShortCut.save()


                MSObjectShortCut = MSObject.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\ODOTv8istd Bentley View SS4.lnk")
                MSObjectShortCut.targetpath = strPathVIEW4
                MSObjectShortCut.WorkingDirectory = strProgramPathVIEW4
                MSObjectShortCut.Description = "ODOTv8istd " & strProgramNameVIEW4
                MSObjectShortCut.Arguments = (" -wsODOTV8istd=1")
                MSObjectShortCut.save()
            End If
        End If
        ' C:\Temp is emptied only when it already exists. A new C:\Temp only gets its subfolders
        ' created.
        If My.Computer.FileSystem.DirectoryExists("c:\Temp") = True Then
            ' CreateDirectory does nothing for a folder that already exists, so these four calls
            ' only add missing subfolders before the file sweep.
            My.Computer.FileSystem.CreateDirectory("c:\Temp\rsc")
            My.Computer.FileSystem.CreateDirectory("c:\Temp\scr")
            My.Computer.FileSystem.CreateDirectory("c:\Temp\sketchupimage")
            My.Computer.FileSystem.CreateDirectory("c:\Temp\tmp")
            ' Only files are deleted. Subfolders stay, including the four created just above, so
            ' the redirect's NORVERIO_TEMP folder and its subfolders exist after the reset. A
            ' locked file gives one message each and the loop goes on.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles("c:\Temp", FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                Try
                    ' SearchAllSubDirectories reaches files in every nested folder, so rsc, scr,
                    ' sketchupimage and tmp are emptied along with the top level.
                    My.Computer.FileSystem.DeleteFile(foundFile)
                Catch ex As Exception
                    ' The message names no file, so five locked files show the same text five
                    ' times.
                    MsgBox("Error: Unable to remove old files from C:\Temp")
                End Try
            Next
        Else
            ' A failure to create any folder shows a single message, and the steps after it still
            ' run.
            Try
                ' All five calls share one Try, so a failure on c:\Temp itself also skips the four
                ' subfolders.
                My.Computer.FileSystem.CreateDirectory("c:\Temp")
                My.Computer.FileSystem.CreateDirectory("c:\Temp\rsc")
                My.Computer.FileSystem.CreateDirectory("c:\Temp\scr")
                My.Computer.FileSystem.CreateDirectory("c:\Temp\sketchupimage")
                My.Computer.FileSystem.CreateDirectory("c:\Temp\tmp")
            Catch ex As Exception
                ' After this message the run still writes the redirect file, which names C:/Temp/
                ' as NORVERIO_TEMP whether or not the folder exists.
                MsgBox("Error: Unable to create C:\Temp and the necessary sub-folders")
            End Try
        End If

        ' The user folder is removed outright and then rebuilt from the ODOTcadd_User template. If
        ' the template folder is missing, the user folder stays deleted and only a message is
        ' shown.
        If My.Computer.FileSystem.DirectoryExists(strNORVERIO_USER) = True Then My.Computer.FileSystem.DeleteDirectory(strNORVERIO_USER, DeleteDirectoryOption.DeleteAllContents)
        ' Overwrite is True, so template files replace any that are still there.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.strODOTcadd & "Standards\config\Standards\ODOTcadd_User") = True Then My.Computer.FileSystem.CopyDirectory(My.Settings.strODOTcadd & "Standards\config\Standards\ODOTcadd_User", strNORVERIO_USER, True) Else MsgBox("The folder could not be copied. The folder is missing: " & My.Settings.strODOTcadd & "Standards\config\Standards\ODOTcadd_User")
        ' The template paths append Standards\config\Standards\... directly to
        ' My.Settings.strODOTcadd. Example: a setting of C:\ODOTcadd without a trailing backslash
        ' gives C:\ODOTcaddStandards\..., which is not found and leads to the message.
        If chkV8istd.Checked = True Then
            ' HOMEV8i is emptied the same way, and only when the legacy standards are in use. This
            ' matches the folder list shown in the warning.
            If My.Computer.FileSystem.DirectoryExists(strHOMEV8i) = True Then My.Computer.FileSystem.DeleteDirectory(strHOMEV8i, DeleteDirectoryOption.DeleteAllContents)
            If My.Computer.FileSystem.DirectoryExists(My.Settings.strODOTcadd & "Standards\config\Standards\ODOTV8iSTD_User") = True Then
                ' CopyDirectory recreates strHOMEV8i, which was deleted just above, and fills it
                ' with the template's files and subfolders.
                My.Computer.FileSystem.CopyDirectory(My.Settings.strODOTcadd & "Standards\config\Standards\ODOTV8iSTD_User", strHOMEV8i, True)
            Else
                If My.Computer.FileSystem.DirectoryExists(My.Settings.strODOTcadd & "Standards\config\Standards\ODOTV8iSTD_User") = True Then
                    My.Computer.FileSystem.CopyDirectory(My.Settings.strODOTcadd & "Standards\config\Standards\ODOTV8iSTD_User", strHOMEV8i, True)
                Else
                    ' Reaching this message means the template is missing. HOMEV8i was already
                    ' deleted above, so it stays absent, and the redirect file's %if exists test
                    ' for .ucf files in it finds none.
                    MsgBox("Error, the following folder was not created: " & strHOMEV8i)
                End If
            End If

        End If

        'check which program is installed then choose the config location
        'Create the redirect file
        If binMicroStationSS3 = True Then
            ' Picks one folder to write the redirect file into. The priority runs MS3, MS4, MS10,
            ' PG2 to PG10, NAV5, VIEW3, VIEW4. If no flag is set the path stays Nothing, the
            ' StreamWriter constructor throws, and the catch below shows the error.
            strODOTclientConfigFilePath = strWSPathMS3 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binMicroStationSS4 = True Then
            ' Example: with only Power GEOPAK SS3 and View SS4 set, the file is written under
            ' strWSPathPG3 and later copied to strWSPathVIEW4.
            strODOTclientConfigFilePath = strWSPathMS4 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binMicroStationSS10 = True Then
            strODOTclientConfigFilePath = strWSPathMS10 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binPowerGEOPAKSS2 = True Then
            strODOTclientConfigFilePath = strWSPathPG2 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binPowerGEOPAKSS3 = True Then
            strODOTclientConfigFilePath = strWSPathPG3 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binPowerGEOPAKSS4 = True Then
            strODOTclientConfigFilePath = strWSPathPG4 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binPowerGEOPAKSS10 = True Then
            strODOTclientConfigFilePath = strWSPathPG10 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binBentleyNavigator5 = True Then
            strODOTclientConfigFilePath = strWSPathNAV5 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binBentleyView3 = True Then
            strODOTclientConfigFilePath = strWSPathVIEW3 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        ElseIf binBentleyView4 = True Then
            strODOTclientConfigFilePath = strWSPathVIEW4 & "\Standards\" & "z_NORVERIO_redirect.cfg"
        End If


        'writing the data
        Try
            ' The constructor replaces any existing file at this path. A failure anywhere in the
            ' write shows one message and ends the configuration before the copies below.
            Using writer As System.IO.StreamWriter = New System.IO.StreamWriter(strODOTclientConfigFilePath)
                ' The header lines start with # and hold no settings. Everything that takes effect
                ' is inside the %if chain that follows.
                writer.WriteLine("#----------------------------------------------------------------------")
                writer.WriteLine("# NorleLor Site Configuration Redirect")
                writer.WriteLine("#")
                writer.WriteLine("# Written by the DraleLio.")
                ' The timestamp uses the local clock and the current culture's format, so it
                ' records when this run wrote the file.
                writer.WriteLine("# Date: " & My.Computer.Clock.LocalTime.ToString)
                writer.WriteLine("#")
                writer.WriteLine("#----------------------------------------------------------------------")
                writer.WriteLine("")
                ' The -wsODOTcadd=1 and -wsODOTV8istd=1 arguments on the desktop shortcuts define
                ' these variables. So the shortcut used decides which branch of this file
                ' MicroStation reads.
                writer.WriteLine("%if defined(ODOTcadd)")
                writer.WriteLine("")
                writer.WriteLine(vbTab & "#NORVERIO System")
                ' My.Settings.strODOTcadd must end with a separator, because subfolder names are
                ' appended directly. For example C:\ODOTcadd\ becomes C:/ODOTcadd/ here and
                ' C:/ODOTcadd/Standards/ for NORVERIO_STD.
                writer.WriteLine(vbTab & "NORVERIO_ROOT = " & vbTab & Replace(My.Settings.strODOTcadd, "\", "/") & "     #NORVERIO data Root.")
                writer.WriteLine("")
                ' NORVERIO_STD also feeds the %include path further down, so the Standards/ suffix
                ' here decides which folder site configs are read from.
                writer.WriteLine(vbTab & "NORVERIO_STD = " & vbTab & Replace(My.Settings.strODOTcadd, "\", "/") & "Standards/" & vbTab & "#NORVERIO Standards folder path.")
                writer.WriteLine("")
                ' Local/ is appended in the same way. Nothing in this method creates that folder.
                writer.WriteLine(vbTab & "NORVERIO_LOCAL = " & vbTab & Replace(My.Settings.strODOTcadd, "\", "/") & "Local/" & vbTab & "#NORVERIO per site custom (in-house use)")
                writer.WriteLine("")
                ' strNORVERIO_USER is written as stored, with no separator added. It names the
                ' folder just rebuilt from ODOTcadd_User, unless that template was missing.
                writer.WriteLine(vbTab & "NORVERIO_USER = " & vbTab & Replace(strNORVERIO_USER, "\", "/") & vbTab & vbTab & "#User data folder. Users preference files reside here.")
                writer.WriteLine("")
                ' strPCF is only written here. Nothing in this method creates or checks that
                ' folder.
                writer.WriteLine(vbTab & "NORVERIO_PROJECT = " & vbTab & Replace(strPCF, "\", "/") & vbTab & "#NORVERIO (*.pcf) folder path.")
                writer.WriteLine("")
                ' The fixed C:/Temp/ matches the folder emptied or created above.
                writer.WriteLine(vbTab & "NORVERIO_TEMP = " & vbTab & "C:/Temp/" & vbTab & vbTab & "#NORVERIO Temp folder for temp resources")
                writer.WriteLine("")
                ' The locks stop configuration files loaded later, including the included site
                ' configs, from redefining these roots.
                writer.WriteLine(vbTab & "%lock NORVERIO_ROOT")
                writer.WriteLine(vbTab & "%lock NORVERIO_STD")
                writer.WriteLine(vbTab & "%lock NORVERIO_LOCAL")
                writer.WriteLine(vbTab & "%lock NORVERIO_USER")
                writer.WriteLine(vbTab & "%lock NORVERIO_PROJECT")
                ' Each of the six roots defined above has its own %lock line. A new root added to
                ' this block is not locked unless a matching line is added.
                writer.WriteLine(vbTab & "%lock NORVERIO_TEMP")
                writer.WriteLine("")
                writer.WriteLine(vbTab & "#NORVERIO Site Configs")
                ' Site configs are only included when at least one .cfg exists in that folder, so
                ' an empty standards folder does not stop MicroStation loading.
                writer.WriteLine(vbTab & "%if exists ($(NORVERIO_STD)config\Standards\*.cfg)")
                ' The wildcard includes every .cfg file in that Standards folder rather than a
                ' fixed list, so adding a file there adds it to the configuration.
                writer.WriteLine(vbTab & "  %include $(NORVERIO_STD)config\Standards\*.cfg")
                writer.WriteLine(vbTab & "%endif")
                writer.WriteLine("")
                writer.WriteLine("")
                writer.WriteLine("")
                ' The legacy branch is written only when the V8istd box is checked. Otherwise the
                ' file holds the ODOTcadd branch alone, and the ODOTv8istd shortcuts fall through
                ' to the plain %endif.
                If chkV8istd.Checked = True Then
                    ' %elif joins the legacy branch to the same chain, so a session started with
                    ' both defines takes only the ODOTcadd branch.
                    writer.WriteLine("%elif defined(ODOTv8istd)")
                    writer.WriteLine("")
                    ' Example: an entered D:\ODOTstd stays D:\ODOTstd here, so V8iSTD_PROJDIR then
                    ' expands to D:\ODOTstd/Projects/.
                    writer.WriteLine(vbTab & "ODOTSTD = " & strODOTstd)
                    writer.WriteLine("")
                    writer.WriteLine(vbTab & "V8iSTD = $(ODOTSTD)\V8istd")
                    writer.WriteLine("")
                    ' Backslashes become forward slashes, as for the other paths written to this
                    ' file. ODOTSTD above is written as entered.
                    writer.WriteLine(vbTab & "HOMEV8i = " & Replace(strHOMEV8i, "\", "/"))
                    writer.WriteLine("")
                    writer.WriteLine(vbTab & "V8iSTD_PROJDIR = $(ODOTSTD)/Projects/")
                    writer.WriteLine("")
                    ' _USTN_PROJECT is redirected only when the Projects folder holds at least one
                    ' .pcf file. An empty or missing folder leaves the project location as it was.
                    writer.WriteLine(vbTab & "%if exists ( $(V8iSTD_PROJDIR)*.pcf)")
                    writer.WriteLine(vbTab & "  _USTN_PROJECT = $(V8iSTD_PROJDIR)")
                    writer.WriteLine(vbTab & "%endif")
                    writer.WriteLine("")
                    ' The user and preference paths are only redirected when HOMEV8i already holds
                    ' a .ucf file. That is the folder refilled from ODOTV8iSTD_User just before
                    ' this.
                    writer.WriteLine(vbTab & "%if exists ($(HOMEV8i)*.ucf)")
                    ' Setting both _USTN_USER and _USTN_HOMEPREFS to HOMEV8i keeps user
                    ' configuration and preference files together in that one folder.
                    writer.WriteLine(vbTab & "  _USTN_USER = $(HOMEV8i)")
                    writer.WriteLine(vbTab & "  _USTN_HOMEPREFS = $(HOMEV8i)")
                    ' The four preference names are built from _USTN_PREFNAMEBASE, which this file
                    ' never defines. Only their location follows from the lines above.
                    writer.WriteLine(vbTab & "  MS_USERPREF             = $(_USTN_PREFNAMEBASE).upf")
                    writer.WriteLine(vbTab & "  MS_DOCKINGPREF          = $(_USTN_PREFNAMEBASE).docking.xml")
                    writer.WriteLine(vbTab & "  MS_TASKDIALOGPREF       = $(_USTN_PREFNAMEBASE).TaskNavigation.xml")
                    writer.WriteLine(vbTab & "  MS_GROUPPANELPREF       = $(_USTN_PREFNAMEBASE).GroupPanels.xml")
                    writer.WriteLine(vbTab & "%endif")
                End If
                writer.WriteLine("")
                ' This %endif closes the %if defined(ODOTcadd) chain in both layouts. A session
                ' started with neither define reads nothing between the %if and here.
                writer.WriteLine("%endif")
                ' WriteLine of vbNewLine writes the newline text and then its own line break, so
                ' the file ends with two line breaks.
                writer.WriteLine(vbNewLine)
                ' Close flushes and releases the file before the copies below read it. The Using
                ' block then disposes the writer a second time, which has no further effect.
                writer.Close()
            End Using

        Catch ex As Exception
            ' When no product flag was set the path is Nothing, and the message then ends right
            ' after the colon.
            MsgBox("Error writing the redirect file: " & strODOTclientConfigFilePath)
            ' Leaving here skips the copies, the analytics end hit and the completion message. The
            ' deletes, folder resets and links made above stay in place.
            Exit Sub
        End Try

        'copy the configuration file there
        If binMicroStationSS3 = True Then
            ' Each product gets the redirect file by copy, except the one whose folder it was
            ' written to. The copy does not overwrite, so it relies on the earlier
            ' z_NORVERIO_redirect*.cfg cleanup having emptied the target.
            If strODOTclientConfigFilePath <> strWSPathMS3 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                ' Example: with MS3 and MS4 set, the file was written under strWSPathMS3, so this
                ' copy is skipped and the MS4 block copies it to strWSPathMS4.
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathMS3 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If
        End If
        If binMicroStationSS4 = True Then
            If strODOTclientConfigFilePath <> strWSPathMS4 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathMS4 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If
        End If
        If binMicroStationSS10 = True Then
            If strODOTclientConfigFilePath <> strWSPathMS10 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathMS10 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If

        End If


        If binPowerGEOPAKSS2 = True Then
            If strODOTclientConfigFilePath <> strWSPathPG2 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                ' The test is a plain string comparison. It matches the written file only because
                ' both sides are built from the same folder field and the same suffix.
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathPG2 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If

        End If
        If binPowerGEOPAKSS3 = True Then
            If strODOTclientConfigFilePath <> strWSPathPG3 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathPG3 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If
        End If
        If binPowerGEOPAKSS4 = True Then
            If strODOTclientConfigFilePath <> strWSPathPG4 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathPG4 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If

        End If
        If binPowerGEOPAKSS10 = True Then
            If strODOTclientConfigFilePath <> strWSPathPG10 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathPG10 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If
        End If

        If binBentleyNavigator5 = True Then
            If strODOTclientConfigFilePath <> strWSPathNAV5 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                ' Navigator and View receive the same file as the MicroStation and Power GEOPAK
                ' folders, so every selected product reads identical settings.
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathNAV5 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If

        End If
        If binBentleyView3 = True Then
            If strODOTclientConfigFilePath <> strWSPathVIEW3 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathVIEW3 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If
        End If
        If binBentleyView4 = True Then
            If strODOTclientConfigFilePath <> strWSPathVIEW4 & "\Standards\" & "z_NORVERIO_redirect.cfg" Then
                My.Computer.FileSystem.CopyFile(strODOTclientConfigFilePath, strWSPathVIEW4 & "\Standards\" & "z_NORVERIO_redirect.cfg")
            End If
        End If

        'ADDED V2.0.1 - will write hours to Google Analytics database
        If uaClientConfig Is Nothing Then
            'do nothing
        Else
            ' postAppKill sends a timing hit carrying the milliseconds since that object's
            ' postAppView. An object that never sent a view returns at once, so a run without
            ' analytics posts nothing.
            uaClientConfig.postAppKill()
            ' postAppKill must run before this, because tearDown sets browser to Nothing and a
            ' later post on this object would have no browser to use.
            uaClientConfig.tearDown()
            uaClientConfig = Nothing
        End If

        ' This message appears even when some deletes or folder creations failed earlier, because
        ' those failures only showed their own messages and did not stop the run.
        MsgBox("Process Complete", , "DraleLio")
    End Sub


End Class
