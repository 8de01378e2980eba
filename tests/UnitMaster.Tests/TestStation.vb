Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports CoreService
Imports GalriTec.Velvalin.UnitMaster

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One station as the program runs it: the Core service and printer stand-ins on free loopback
''' ports with the test's own data and settings, and FrmMain built and shown as the program does.
''' </summary>
Public NotInheritable Class TestStation
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "unitmaster-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Core As New CoreServiceHost()
    Public ReadOnly LabelsFolder As String
    Public ReadOnly ScannerPort As Integer = FreePort()
    Public Form As FrmMain
    Public ReadOnly Printer As Process

    Public Sub New(Optional machineCenter As String = "B42", Optional startForm As Boolean = True)
        Directory.CreateDirectory(Folder)
        LabelsFolder = Path.Combine(Folder, "labels")
        Core.Start(CoreServiceHost.FreeLoopbackPrefix(), Path.Combine(Folder, "core.json"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "station.json"))
        Dim printerPort As Integer = FreePort()
        Printer = Process.Start(New ProcessStartInfo("mono", $"""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZebraPrinter.exe")}"" {printerPort} ""{LabelsFolder}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Environment.SetEnvironmentVariable("UNITMASTER_SCANNER_PORT", ScannerPort.ToString())

        App.Configuration = AppConfiguration.Load(Path.Combine(Folder, "settings.json"))
        With App.Configuration
            .CoreEndPointName = Core.Prefix
            .Printer_IP_Address = "127.0.0.1:" & printerPort
            .MachineCenter = machineCenter
            .AllowedMachineCenters = "B42,EJ Ripsaw,B43"
            .InstalledResourceCode = "2bb80d537b1da3e38bd30361aa855686bde0eacd7162fef6a25fe97bf527a25b" ' SHA-256 of "secret"
        End With
        WaitUntil(Function() PortOpen(printerPort), "printer stand-in listening")
        If startForm Then Start()
    End Sub

    ''' <summary>Builds and shows FrmMain and waits until it offers Start Production Run.</summary>
    Public Sub Start()
        Form = New FrmMain()
        Form.Show()
        WaitUntil(Function() Form.btnStartProductionRun.Visible AndAlso Form.lblCoreStatus.Text = "Connected", "bridge connected")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
                Form.Close()
                Form.Dispose()
            End If
        Finally
            If Not Printer.HasExited Then Printer.Kill()
            Core.Stop()
            Pump(200)
        End Try
    End Sub

    ''' <summary>Runs the form's messages until the condition holds; fails after the timeout.</summary>
    Public Shared Sub WaitUntil(condition As Func(Of Boolean), what As String, Optional seconds As Integer = 20)
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Throw New TimeoutException("waited for " & what)
            Pump(50)
        Loop
    End Sub

    Public Shared Sub Pump(ms As Integer)
        Dim deadline = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While DateTime.Now < deadline
    End Sub

    ''' <summary>
    ''' Runs an action that opens modal dialogs; each answer is called, in order, with the next
    ''' dialog that opens (it fills the dialog and closes it, as a user would).
    ''' </summary>
    Public Shared Sub WithDialogs(action As Action, ParamArray answers As Action(Of Form)())
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answered As New HashSet(Of Form)
        Dim opened As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f) Then
                        answered.Add(f)
                        opened.Add(f.Name & ": " & DialogText(f))
                        If pending.Count = 0 Then
                            f.DialogResult = DialogResult.Cancel
                        Else
                            pending.Dequeue()(f)
                        End If
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
            WaitUntil(Function() pending.Count = 0, "dialogs: " & String.Join(" | ", opened), 10)
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>Answers a dialog by clicking its button with the given name.</summary>
    Public Shared Function Click(buttonName As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, buttonName).PerformClick()
    End Function

    Public Shared Function Find(Of T As Control)(parent As Control, name As String) As T
        Dim found = parent.Controls.Find(name, True)
        If found.Length = 0 Then
            Dim field = parent.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If field IsNot Nothing Then Return CType(field.GetValue(parent), T)
            Dim prop = parent.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            Return CType(prop.GetValue(parent), T)
        End If
        Return CType(found(0), T)
    End Function

    Public Shared Function DialogText(f As Form) As String
        Return String.Join(" ", f.Controls.OfType(Of Label).Select(Function(l) l.Text))
    End Function

    ''' <summary>Calls a member of FrmMain that the program keeps private.</summary>
    Public Function Invoke(name As String, ParamArray args As Object()) As Object
        Return GetType(FrmMain).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Form, args)
    End Function

    Public Function Field(name As String) As Object
        Return GetType(FrmMain).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Form)
    End Function

    Public Function Labels() As String()
        If Not Directory.Exists(LabelsFolder) Then Return New String() {}
        Return Directory.GetFiles(LabelsFolder, "*.zpl").OrderBy(Function(f) f).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    Private Shared Function PortOpen(port As Integer) As Boolean
        Try
            Using c As New TcpClient()
                c.Connect(IPAddress.Loopback, port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

End Class
