Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports Evvibex

<Assembly: Apartment(ApartmentState.STA)>

''' <summary>
''' Starts the program's main form as the program does (its default instance) on a fresh profile,
''' pumps its message loop, and reaches its private members.
''' </summary>
Public Module TestSupport

    Public Profile As String
    Public DownloadDir As String
    Private Current As Panel
    Private UiError As Exception
    Private Answerer As System.Windows.Forms.Timer
    ' What a message box that the program opens during a test is answered with.
    Public MessageBoxAnswer As DialogResult = DialogResult.Yes
    Public MessageBoxesAnswered As Integer

    ' The user's Evvibex folder of the current profile.
    Public ReadOnly Property ProfileDir As String
        Get
            Return Path.Combine(Profile, "Evvibex")
        End Get
    End Property

    ''' <summary>
    ''' Writes a profile (config with the given extra lines, a server list naming serverPort on this
    ''' machine, the channel list) unless fresh, then opens Panel, which runs Panel_Load.
    ''' </summary>
    Public Function StartPanel(Optional ByVal serverPort As Integer = 1, Optional ByVal extraConfig As String = "", Optional ByVal fresh As Boolean = False, Optional ByVal keepProfile As Boolean = False) As Panel
        ClosePanel()
        If Answerer Is Nothing Then
            ' An error on the form's thread fails the test that pumps it, instead of closing the
            ' program; a message box is answered as the test says.
            AddHandler Application.ThreadException, Sub(s, e) UiError = e.Exception
            Answerer = New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler Answerer.Tick, AddressOf AnswerMessageBoxes
            Answerer.Start()
        End If
        If Not keepProfile Then
            Profile = Path.Combine(Path.GetTempPath(), "evvibex-test-" & Guid.NewGuid().ToString("N"))
            DownloadDir = Path.Combine(Profile, "Downloads")
            Directory.CreateDirectory(DownloadDir)
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Profile)
            If Not fresh Then
                Directory.CreateDirectory(ProfileDir)
                File.WriteAllText(Path.Combine(ProfileDir, "Config.txt"), "version=8.2.9" & vbLf & "language=English" & vbLf & "downloaddir=" & DownloadDir & vbLf & "quitconfirmation=False" & vbLf & "autoupdate=False" & vbLf & "playsounds=False" & vbLf & "nickname=tester42" & vbLf & "searchhistorynumber=10" & vbLf & extraConfig & vbLf)
                File.WriteAllText(Path.Combine(ProfileDir, "Servers.txt"), "127.0.0.1:" & serverPort & vbLf)
                File.WriteAllText(Path.Combine(ProfileDir, "Channels.txt"), "#evvibex" & vbLf)
            End If
        End If
        Current = Evvibex.My.MyProject.Forms.Panel
        Current.Show()
        Pump(Function() Current.Visible, 5000)
        Return Current
    End Function

    ' A panel searching in its channel (not through CSE), joined to the test's server: its Search
    ' button enabled by the join.
    Public Function StartJoined(ByVal Server As FakeIrcServer) As Panel
        Dim P = StartPanel(Server.Port, "search_method=normal")
        Server.Register()
        Assert.IsTrue(Pump(Function() P.Button_Search.Enabled))
        Return P
    End Function

    ' The result tabs, as Panel keeps them.
    Public Function Tabs(ByVal P As Panel) As List(Of TabPageSearch)
        Return GetPrivate(P, "Search_Array")
    End Function

    ''' <summary>
    ''' Closes the form as a user does (FormClosing and FormClosed run) and lets its default
    ''' instance go, so the next StartPanel makes a new one.
    ''' </summary>
    Public Sub ClosePanel()
        If Current IsNot Nothing AndAlso Not Current.IsDisposed Then
            Current.CheckBox_quitconfirmation.Checked = False
            Current.Close()
            Pump(Function() Current.IsDisposed, 3000)
        End If
        Current = Nothing
    End Sub

    ''' <summary>
    ''' Runs the message loop (timers, background workers' completions) until the condition holds
    ''' or the time is up; returns the condition.
    ''' </summary>
    Public Function Pump(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 10000) As Boolean
        Dim Until As Date = Now.AddMilliseconds(timeoutMs)
        Do
            Application.DoEvents()
            If UiError IsNot Nothing Then
                Dim Ex As Exception = UiError
                UiError = Nothing
                Throw New Exception("The program failed: " & Ex.ToString(), Ex)
            End If
            If condition() Then Return True
            Thread.Sleep(10)
        Loop While Now < Until
        Return condition()
    End Function

    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            If F.GetType().Name = "MessageBoxForm" Then
                MessageBoxesAnswered += 1
                F.DialogResult = MessageBoxAnswer
            End If
        Next
    End Sub

    Public Sub Wait(ByVal ms As Integer)
        Pump(Function() False, ms)
    End Sub

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Public Function GetPrivate(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    Public Sub SetPrivate(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Flags).SetValue(target, value)
    End Sub

End Module

''' <summary>
''' An IRC server played by the test: listens on this machine, keeps every line a client sends and
''' sends what the test tells it to.
''' </summary>
Public Class FakeIrcServer
    Implements IDisposable

    Private ReadOnly Listener As TcpListener
    Private Client As TcpClient
    Private Writer As StreamWriter
    Public ReadOnly Lines As New List(Of String)
    Public Nick As String

    Public Sub New()
        Listener = New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim T As New Thread(AddressOf Serve)
        T.IsBackground = True
        T.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(Listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Try
            Client = Listener.AcceptTcpClient()
            Writer = New StreamWriter(Client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim Reader As New StreamReader(Client.GetStream())
            Dim Line As String = Reader.ReadLine()
            While Line IsNot Nothing
                SyncLock Lines
                    If Line.StartsWith("NICK ") Then Nick = Mid(Line, 6).Trim()
                    Lines.Add(Line)
                End SyncLock
                Line = Reader.ReadLine()
            End While
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pumps the program until it has sent a line that holds the text; returns that line or Nothing.
    ''' </summary>
    Public Function WaitFor(ByVal text As String, Optional ByVal timeoutMs As Integer = 10000) As String
        Dim Found As String = Nothing
        Pump(Function()
                 SyncLock Lines
                     Found = Lines.FirstOrDefault(Function(l) l.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0)
                 End SyncLock
                 Return Found IsNot Nothing
             End Function, timeoutMs)
        Return Found
    End Function

    ' Sends the line; not Whole, it is left without its line end, as a read may cut it.
    Public Sub Send(ByVal line As String, Optional ByVal Whole As Boolean = True)
        If Whole Then Writer.WriteLine(line) Else Writer.Write(line)
    End Sub

    ''' <summary>
    ''' Plays the bot's DCC SEND of the file: offers it, sends its bytes to the program's connection
    ''' and pumps until the program has taken them (the condition holds).
    ''' </summary>
    Public Sub SendDcc(ByVal Bot As String, ByVal Name As String, ByVal Bytes() As Byte, ByVal Taken As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 10000)
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Send(":" & Bot & "!b@127.0.0.1 PRIVMSG " & Nick & " :" & Chr(1) & "DCC SEND " & Name & " 2130706433 " & CType(Listener.LocalEndpoint, IPEndPoint).Port & " " & Bytes.Length & Chr(1))
        Assert.IsTrue(Pump(Function() Listener.Pending))
        Using Client = Listener.AcceptTcpClient()
            Client.GetStream().Write(Bytes, 0, Bytes.Length)
            Assert.IsTrue(Pump(Taken, timeoutMs))
        End Using
        Listener.Stop()
    End Sub

    ''' <summary>
    ''' Waits for the client's registration, then welcomes it (001) and confirms its join of
    ''' channel (366), as a server does.
    ''' </summary>
    Public Sub Register(Optional ByVal channel As String = "#evvibex")
        WaitFor("USER ")
        Send(":irc.test 001 " & Nick & " :Welcome")
        WaitFor("JOIN " & channel)
        Send(":" & Nick & "!u@127.0.0.1 JOIN :" & channel)
        Send(":irc.test 366 " & Nick & " " & channel & " :End of /NAMES list.")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Client IsNot Nothing Then Client.Close()
        Catch ex As Exception
        End Try
        Listener.Stop()
    End Sub

End Class
