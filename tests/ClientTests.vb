Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports Client = 局域网电脑硬件搜集管理_客户端
Imports Server = 局域网电脑硬件搜集管理_服务器端

''' <summary>
''' xUnit builds a new instance for each test and calls Dispose after it, so every test starts with
''' no ip list file and leaves no client or server form behind.
''' </summary>
Public Class ClientTests
    Implements IDisposable

    ''' <summary>
    ''' Client.Form1 reads this file when it loads. Only the first test writes it, and Dispose
    ''' deletes it so that later tests fall back to this machine's address.
    ''' </summary>
    Private ReadOnly settings As String = Path.Combine(Application.StartupPath, "ip列表.csv")
    Private ReadOnly forms As New List(Of Form)

    ''' <summary>
    ''' Show raises the form's Load event, so the load-time logic has already filled the controls
    ''' when the caller reads them. Adding the form to the list first lets Dispose free it even when
    ''' an assertion fails.
    ''' </summary>
    Private Function Shown(Of T As {Form, New})() As T
        Shown = New T()
        forms.Add(Shown)
        Shown.Show()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(settings)
        For Each f As Form In forms
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Fills in the loopback address and the port, then clicks Button3 to connect. The caller must
    ''' have something listening on that port; otherwise the form shows an error box, as the last
    ''' test shows.
    ''' </summary>
    Private Function Connected(ByVal port As Integer) As Client.Form1
        Connected = Shown(Of Client.Form1)()
        Connected.TextBox1.Text = "127.0.0.1"
        Connected.TextBox2.Text = CStr(port)
        Connected.Button3.PerformClick()
    End Function

    <Fact>
    Public Sub StartTakesServerFromIpListElseThisMachine()
        File.WriteAllText(settings, "IP地址10.9.8.7" & vbCrLf)
        Assert.Equal("10.9.8.7", Shown(Of Client.Form1)().TextBox1.Text)

        File.Delete(settings)
        ' With no file, the address must be one of this machine's unicast addresses and the port
        ' must default to 8000.
        Dim form As Client.Form1 = Shown(Of Client.Form1)()
        Dim mine = NetworkInterface.GetAllNetworkInterfaces().SelectMany(Function(ni) ni.GetIPProperties().UnicastAddresses).Select(Function(a) a.Address.ToString())
        Assert.Contains(form.TextBox1.Text, mine)
        Assert.Equal("8000", form.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub ConnectEnablesSend()
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint. The
        ' connection completes through the listener's backlog, so AcceptTcpClient is not needed
        ' here.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim form As Client.Form1 = Connected(CType(listener.LocalEndpoint, IPEndPoint).Port)
        Assert.False(form.Button3.Enabled)
        Assert.True(form.Button1.Enabled)
        listener.Stop()
    End Sub

    <Fact>
    Public Sub SendStoresReportOnServer()
        Dim server As Server.Form1 = Shown(Of Server.Form1)()
        ' The identifier is wrapped in % so that LIKE matches any stored MAC string containing it.
        Dim mac As String = "%" & server.netid & "%"
        Dim port As Integer = FreePort()
        server.TextBox2.Text = CStr(port)
        server.Button1.PerformClick()
        ' Deleting this machine's rows first means a count of exactly 1 afterwards can only come
        ' from this report.
        Query("delete from pc where 机器名=? and 网卡地址 like ?", My.Computer.Name, mac)

        Connected(port).Button1.PerformClick()
        ' The server stores the report through calls invoked onto this thread, so the loop must be
        ' pumped while waiting.
        Assert.True(Pump(Function() Query("select * from pc where 机器名=? and 网卡地址 like ?", My.Computer.Name, mac).Rows.Count = 1))
        ' Button1 toggles the service, so this second click stops it and frees the port.
        server.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub Button2ListsSubkeysOfLocalMachine()
        ' A unique name avoids clashing with existing keys. The test needs write access to
        ' HKEY_LOCAL_MACHINE.
        Dim key As String = "test-" & Guid.NewGuid().ToString("N")
        Registry.LocalMachine.CreateSubKey(key).Close()
        Dim form As Client.Form1 = Shown(Of Client.Form1)()
        form.TabControl1.SelectedTab = form.TabPage2
        form.Button2.PerformClick()
        ' The listing has already been copied into TextBox3, so removing the key before the
        ' assertion does not change the result.
        Registry.LocalMachine.DeleteSubKey(key)
        Assert.Contains(key & vbCrLf, form.TextBox3.Text)
    End Sub

    <Fact>
    Public Sub CheckBox1SetsAndClearsTrayIcon()
        Dim form As Client.Form1 = Shown(Of Client.Form1)()
        form.CheckBox1.Checked = True
        ' Checking the box must put the very same Icon object on the tray icon, and unchecking it
        ' must clear it to Nothing.
        Assert.Same(form.Icon, form.NotifyIcon1.Icon)
        form.CheckBox1.Checked = False
        Assert.Null(form.NotifyIcon1.Icon)
    End Sub

    <Fact>
    Public Sub ClosingConnectedFormSendsExit()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim form As Client.Form1 = Connected(CType(listener.LocalEndpoint, IPEndPoint).Port)
        ' Accepting before Close gives the client's socket a peer to write to. The 10 s
        ' ReceiveTimeout makes ReadLine fail instead of hanging if "exit" never arrives.
        Using accepted As TcpClient = listener.AcceptTcpClient()
            accepted.ReceiveTimeout = 10000
            form.Close()
            Assert.Equal("exit", New StreamReader(accepted.GetStream()).ReadLine())
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub BadAddressOrNoListenerShowsErrorAndKeepsSendDisabled()
        Dim form As Client.Form1 = Shown(Of Client.Form1)()
        ' An octet of 999 is out of range, so the form must reject the address before it tries to
        ' connect.
        form.TextBox1.Text = "10.0.0.999"
        Assert.Equal({"IP地址不合规则!"}, MessageBoxes(Sub() form.Button3.PerformClick()))
        Assert.False(form.Button1.Enabled)

        form.TextBox1.Text = "127.0.0.1"
        ' FreePort returns a port with no listener, so the connection is refused.
        form.TextBox2.Text = CStr(FreePort())
        Assert.Equal({"系统遇到关键性错误,请联系开发者!"}, MessageBoxes(Sub() form.Button3.PerformClick()))
        Assert.False(form.Button1.Enabled)
    End Sub

End Class
