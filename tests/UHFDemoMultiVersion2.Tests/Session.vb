Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's main window, shown under Xvfb as the program shows it, with reader stand-ins on
''' free loopback ports. Every message box that appears is recorded as "caption: text" and
''' answered with Answer.
''' </summary>
Public NotInheritable Class Session
    Implements IDisposable

    Public ReadOnly Form As MainForm
    Public ReadOnly Boxes As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    Public ReadOnly ReaderLines As New List(Of String)

    Private ReadOnly m_timer As New System.Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly m_setAnswered As New HashSet(Of Form)
    Private ReadOnly m_lstReaders As New List(Of Process)

    Public Sub New()
        AddHandler m_timer.Tick, AddressOf AnswerMessageBoxes
        m_timer.Start()
        Form = New MainForm()
        Form.Show()
        Application.DoEvents()
    End Sub

    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If frm.GetType().Name = "MessageBoxForm" AndAlso m_setAnswered.Add(frm) Then
                Dim strText As Object = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)
                Boxes.Add(frm.Text & ": " & CStr(strText))
                frm.DialogResult = Answer
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pumps the window's messages until the condition holds or the time is up.
    ''' </summary>
    Public Function WaitFor(ByVal fnCondition As Func(Of Boolean), Optional ByVal intMilliseconds As Integer = 5000) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until fnCondition()
            If watch.ElapsedMilliseconds > intMilliseconds Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    Public Function WaitForBox(ByVal strBox As String, Optional ByVal intMilliseconds As Integer = 5000) As Boolean
        Return WaitFor(Function() Boxes.Exists(Function(b) b.StartsWith(strBox)), intMilliseconds)
    End Function

    ''' <summary>
    ''' Raises the control's Click event, as a click of the user does.
    ''' </summary>
    Public Shared Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    Public Shared Sub DoubleClick(ByVal ctl As Control)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Starts a reader stand-in with these tags on a free loopback port, and returns the port.
    ''' </summary>
    Public Function StartReader(ByVal ParamArray astrEPCs() As String) As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim intPort As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return StartReaderOn(intPort, astrEPCs)
    End Function

    Public Function StartReaderOn(ByVal intPort As Integer, ByVal ParamArray astrEPCs() As String) As Integer
        Dim strExe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReaderStandIn.exe")
        Dim info As New ProcessStartInfo("mono", """" & strExe & """ " & intPort & " " & String.Join(" ", astrEPCs))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Dim proc As Process = Process.Start(info)
        AddHandler proc.OutputDataReceived, Sub(s, e)
                                                If e.Data IsNot Nothing Then SyncLock ReaderLines : ReaderLines.Add(e.Data) : End SyncLock
                                            End Sub
        proc.BeginOutputReadLine()
        m_lstReaders.Add(proc)
        Assert.True(WaitFor(Function() ReaderSaid("127.0.0.1:" & intPort), 10000), "the reader stand-in did not start")
        Return intPort
    End Function

    Public Function ReaderSaid(ByVal strPart As String) As Boolean
        SyncLock ReaderLines
            Return ReaderLines.Exists(Function(l) l.Contains(strPart))
        End SyncLock
    End Function

    Public Sub ChooseVersion(ByVal intVersion As Integer)
        Form.radioReaderVersion1.Checked = (intVersion = 1)
        Form.radioReaderVersion2.Checked = (intVersion = 2)
        Form.radioReaderVersion3.Checked = (intVersion = 3)
    End Sub

    ''' <summary>
    ''' Starts a stand-in with these tags, chooses the version and connects by TCP/IP to
    ''' 127.0.0.1 on a custom port: version 1 over UDP, versions 2 and 3 over TCP.
    ''' </summary>
    Public Sub Connect(ByVal intVersion As Integer, ByVal ParamArray astrEPCs() As String)
        Dim intPort As Integer = StartReader(astrEPCs)
        ChooseVersion(intVersion)
        Form.txtReaderIP.Text = "127.0.0.1"
        Form.radioPortCustom.Checked = True
        Form.txtCustomPort.Text = CStr(intPort)
        Click(Form.cmdIPToggleConnect)
        Assert.Equal("Disconnect from Reader", Form.cmdIPToggleConnect.Text)
    End Sub

    ''' <summary>
    ''' Read Once, then waits until the table has this many rows.
    ''' </summary>
    Public Sub ReadOnce(ByVal intTags As Integer)
        Click(Form.cmdReadTagID)
        Assert.True(WaitFor(Function() Form.lvTag.Items.Count >= intTags AndAlso Form.lstTagID.Items.Count >= intTags), "no tags listed")
    End Sub

    Public Function ListedTags() As String()
        Return Form.lstTagID.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then Form.Close()
        Application.DoEvents()
        Form.Dispose()
        m_timer.Dispose()
        For Each proc As Process In m_lstReaders
            If Not proc.HasExited Then proc.Kill()
            proc.WaitForExit(5000)
        Next
    End Sub
End Class
