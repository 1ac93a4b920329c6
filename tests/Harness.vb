Imports System.Reflection

''' <summary>
''' Test helper: answers the program's modal dialogs from the test and records what they said.
''' Each answer is a DialogResult, a folder path that the folder dialog returns with OK, or an
''' action on the dialog.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answers As Queue(Of Object)
    Private ReadOnly folderDialog As FolderBrowserDialog
    Private ReadOnly answered As New List(Of Form)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Sub New(ByVal form As frmConfig, ByVal ParamArray answers() As Object)
        Me.answers = New Queue(Of Object)(answers)
        If form IsNot Nothing Then folderDialog = form.FolderBrowserDialog1
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        ' A dialog that is shown again keeps its last DialogResult here, so an answered dialog is
        ' passed over until it has been hidden.
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not dialog.Modal OrElse Not dialog.Visible OrElse answered.Contains(dialog) Then Continue For
            answered.Add(dialog)
            Dim release As EventHandler = Nothing
            release = Sub()
                          answered.Remove(dialog)
                          RemoveHandler dialog.VisibleChanged, release
                      End Sub
            AddHandler dialog.VisibleChanged, release
            Dim field As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Texts.Add(If(field Is Nothing, "Browse: " & folderDialog?.Description, CStr(field.GetValue(dialog))))
            Dim answer As Object = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
            If TypeOf answer Is Action(Of Form) Then
                CType(answer, Action(Of Form))(dialog)
                Continue For
            ElseIf TypeOf answer Is String Then
                folderDialog.SelectedPath = CStr(answer)
                answer = DialogResult.OK
            End If
            dialog.DialogResult = CType(answer, DialogResult)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub

End Class

''' <summary>
''' Test helper: each test runs in a new working directory that holds the program's literal
''' Windows folder names, with the program's shared state reset, and removes the registry keys,
''' desktop files and processes it made.
''' </summary>
Public MustInherit Class ClientTest
    Implements IDisposable

    Protected Const Products As String = "SOFTWARE\Bentley\Installed_Products"
    Protected Const Geopak As String = "SOFTWARE\Wow6432Node\Bentley\GEOPAK"
    Protected Const Analytics As String = "Software\NORVERIO\CADD\Analytics"
    Protected ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "cfgtest-" & Path.GetRandomFileName())
    Protected ReadOnly Desktop As String = My.Computer.FileSystem.SpecialDirectories.Desktop
    Private ReadOnly keys As New List(Of String)
    Private ReadOnly processes As New List(Of Process)
    Private ReadOnly home As String = Environment.CurrentDirectory
    Private ReadOnly newRoots As String() = {"SOFTWARE\Bentley", "SOFTWARE\Wow6432Node"}.Where(Function(k) Registry.LocalMachine.OpenSubKey(k) Is Nothing).ToArray()

    Protected Sub New()
        Directory.CreateDirectory(Dir)
        Environment.CurrentDirectory = Dir
        Environment.SetEnvironmentVariable("USERDNSDOMAIN", Nothing)
        For Each module_ As Type In {GetType(frmConfig).Assembly.GetType("WindowsApplication1.GlobalVariables"), GetType(UA)}
            For Each field As FieldInfo In module_.GetFields(BindingFlags.Public Or BindingFlags.Static).Where(Function(f) Not f.IsLiteral)
                field.SetValue(Nothing, Nothing)
            Next
        Next
        WindowsApplication1.My.MySettings.Default.strODOTcadd = ""
    End Sub

    ''' <summary>Registers a product whose DisplayIcon file exists (or not) under the working directory.</summary>
    Protected Sub Register(ByVal displayName As String, ByVal tag As String, Optional ByVal installed As Boolean = True)
        Dim key As String = Products & "\Test" & tag
        keys.Add(key)
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(key)
            k.SetValue("DisplayProductName", displayName)
            k.SetValue("DisplayIcon", "C:\Bentley\" & tag & "\program.exe")
            k.SetValue("WorkspacePath", "C:\Bentley\WS" & tag)
            k.SetValue("ProgramPath", "C:\Bentley\" & tag & "\")
        End Using
        If installed Then File.WriteAllText("C:\Bentley\" & tag & "\program.exe", "")
        Directory.CreateDirectory("C:\Bentley\WS" & tag & "\Standards\")
    End Sub

    Protected Sub RegisterGeopak(ByVal pathName As String)
        keys.Add(Geopak & "\Test")
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(Geopak & "\Test")
            k.SetValue("PathName", pathName)
        End Using
        File.WriteAllText(pathName & "bin\geopak.exe", "")
    End Sub

    Protected Sub MakeDirs(ByVal ParamArray names() As String)
        For Each name As String In names
            Directory.CreateDirectory(name)
        Next
    End Sub

    ''' <summary>
    ''' A Local configuration for MicroStation SS3 and Power GEOPAK SS3, with the templates under
    ''' C:\ODOTcadd and old files in the user, temp and Standards folders.
    ''' </summary>
    Protected Function Prepare() As frmConfig
        Register("MicroStation V8i (SELECTseries 3)", "MS3")
        Register("Power GEOPAK V8i (SELECTseries 3)", "PG3")
        MakeDirs("C:\ODOTcadd", "C:\ODOTcadd_User", "C:\ProjectPCF", "C:\ODOTstd", "C:\ODOTV8iSTD_User", "c:\Temp",
                 "C:\ODOTcadd_User\", "C:\ODOTV8iSTD_User\", UserTemplate, V8iTemplate)
        For Each name As String In {Path.Combine(UserTemplate, "user.upf"), Path.Combine(V8iTemplate, "v8i.ucf"),
                                    Path.Combine("C:\ODOTcadd_User\", "old.upf"), Path.Combine("C:\ODOTV8iSTD_User\", "old.ucf"),
                                    Path.Combine("c:\Temp", "old.tmp"), OldRedirect, OldV8iRedirect}
            File.WriteAllText(name, "")
        Next
        Dim form As frmConfig = OpenForm()
        form.radLocal.Checked = True
        Return form
    End Function

    Protected Const UserTemplate As String = "C:\ODOTcadd\Standards\config\Standards\ODOTcadd_User"
    Protected Const V8iTemplate As String = "C:\ODOTcadd\Standards\config\Standards\ODOTV8iSTD_User"
    Protected Const Redirect As String = "C:\Bentley\WSMS3\Standards\z_NORVERIO_redirect.cfg"
    Protected Const OldRedirect As String = "C:\Bentley\WSMS3\Standards\/z_NORVERIO_redirect_old.cfg"
    Protected Const OldV8iRedirect As String = "C:\Bentley\WSMS3\Standards\V8iODOTstandards.cfg"

    ''' <summary>Starts the stand-in collection server and points the endpoint setting at it; returns its record file.</summary>
    Protected Function StartCollector() As String
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        Dim server As String = Directory.GetFiles(Path.Combine(root, "stubs", "CollectServer", "bin"), "CollectServer.exe", SearchOption.AllDirectories).First()
        Dim record As String = Path.Combine(Dir, "hits.txt")
        processes.Add(Process.Start("mono", """" & server & """ " & port & " """ & record & """"))
        For tries As Integer = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        WindowsApplication1.My.MySettings.Default("UAEndpoint") = "http://127.0.0.1:" & port & "/collect"
        Return record
    End Function

    ''' <summary>Starts a process whose image name is imageName, for Taskkill to end.</summary>
    Protected Function StartImage(ByVal imageName As String) As Process
        File.Copy("/bin/sleep", Path.Combine(Dir, imageName))
        Dim p As Process = Process.Start(Path.Combine(Dir, imageName), "60")
        processes.Add(p)
        Return p
    End Function

    ''' <summary>Opens the main form as the program creates it (My.Forms' default instance).</summary>
    Protected Function OpenForm() As frmConfig
        Dim form As frmConfig = WindowsApplication1.My.MyProject.Forms.frmConfig
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            open.Dispose()
        Next
        For Each p As Process In processes.Where(Function(x) Not x.HasExited)
            p.Kill()
        Next
        For Each key As String In keys.Concat(newRoots)
            Registry.LocalMachine.DeleteSubKeyTree(key, False)
        Next
        Registry.CurrentUser.DeleteSubKeyTree(Analytics, False)
        For Each link As String In Directory.GetFiles(Path.GetDirectoryName(Desktop), Path.GetFileName(Desktop) & "\ODOT*.lnk")
            File.Delete(link)
        Next
        Environment.CurrentDirectory = home
        Directory.Delete(Dir, True)
    End Sub

End Class
