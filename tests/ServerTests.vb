Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports Server = 局域网电脑硬件搜集管理_服务器端

Public Class ServerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets one server form, shown in the constructor so that its Load logic runs.
    ''' Dispose stops the service if Button1 still reads as running, which frees the port.
    ''' </summary>
    Private ReadOnly form As New Server.Form1()

    Public Sub New()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form.Button1.Text = "停止服务" Then form.Button1.PerformClick()
        form.Dispose()
    End Sub

    Private Function StartService() As Integer
        StartService = FreePort()
        form.TextBox2.Text = CStr(StartService)
        form.Button1.PerformClick()
    End Function

    <Fact>
    Public Sub LoadListsAdaptersAndShowsCodePortAndGrid()
        ' The combo box must list, in enumeration order, the descriptions of non-loopback adapters
        ' that have an IPv4 address.
        Dim adapters = From ni In NetworkInterface.GetAllNetworkInterfaces()
                       Where ni.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso
                             ni.GetIPProperties().UnicastAddresses.Any(Function(a) a.Address.AddressFamily = AddressFamily.InterNetwork)
                       Select ni.Description
        Assert.Equal(adapters, form.ComboBox1.Items.Cast(Of String))
        Assert.NotEqual("", form.TextBox1.Text)
        Assert.Equal("8000", form.TextBox2.Text)
        Assert.Equal("电脑IP", form.DataGridView1.Columns(0).HeaderText)
        Assert.Equal("无主机连接，请检查", form.label6.Text)
    End Sub

    <Fact>
    Public Sub ServiceStartsAndStops()
        Dim port As Integer = StartService()
        Assert.Equal("停止服务", form.Button1.Text)
        ' Connecting and closing proves the port is listening. Starting the service also saves the
        ' form's IP and port to a text file.
        Using client As New TcpClient("127.0.0.1", port)
        End Using
        Dim saved As String = File.ReadAllText(Path.Combine(Application.StartupPath, "服务器地址.txt"))
        Assert.Contains("服务器IP=" & form.ip, saved)
        Assert.Contains("端口=" & port, saved)

        form.Button1.PerformClick()
        Assert.Equal("开启服务", form.Button1.Text)
        ' Binding the same port again succeeds only if stopping released the socket; otherwise
        ' Start throws.
        Dim again As New TcpListener(IPAddress.Any, port)
        again.Start()
        again.Stop()
    End Sub

    <Fact>
    Public Sub ReportFromThisMachineIsStoredAndListed()
        Dim name As String = "pc-" & Guid.NewGuid().ToString("N")
        Dim mac As String = name & ":" & form.netid
        Dim port As Integer = StartService()
        ' The second connection is accepted after the first and is still open when the first reports.
        Using first As New TcpClient("127.0.0.1", port)
            ' The pauses let the server accept each connection in turn.
            Threading.Thread.Sleep(500)
            Using second As New TcpClient("127.0.0.1", port)
                Threading.Thread.Sleep(500)
                ' SendLine returns once the server has closed the first connection, so the row is
                ' already stored when Query reads it.
                SendLine(first, "机器名:" & name & "|操作系统:Linux|MAC地址:" & mac)
                Assert.Equal(mac, Query("select 网卡地址 from pc where 机器名=?", name).Rows(0)(0))
                ' Two entries are expected, the second ending with the machine name followed by
                ' two spaces.
                Assert.True(Pump(Function() form.ListBox1.Items.Count = 2))
                Assert.EndsWith(name & "  ", CStr(form.ListBox1.Items(1)))
                Assert.Equal("已连接 主机端 1", form.label6.Text)

                ' The connection opened meanwhile still reports; the same MAC updates the row, and
                ' leaves the database no more open than before.
                GC.Collect()
                GC.WaitForPendingFinalizers()
                ' Collecting first stops earlier tests' finalizers from closing handles during the
                ' count, so the comparison reflects only this report.
                Dim files As Integer = OpenFiles("数据库.mdb")
                SendLine(second, "机器名:" & name & "-2|MAC地址:" & mac)
                ' Exactly one row must have this MAC, now carrying the new name, which shows the
                ' report updated the row rather than adding one.
                Assert.Equal({name & "-2"}, Query("select 机器名 from pc where 网卡地址=?", mac).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
                Assert.Equal(files, OpenFiles("数据库.mdb"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LineWithoutMachineNameOrMacStoresNothing()
        Dim name As String = "pc-" & Guid.NewGuid().ToString("N")
        ' This line lacks a machine name, and the next line lacks a MAC, so both must be rejected
        ' and the list must keep only its single entry.
        Dim line As String = "操作系统:" & name & "|MAC地址:eth:" & form.netid
        Dim port As Integer = StartService()
        SendLine(port, line)
        SendLine(port, "机器名:" & name & "|操作系统:Linux")
        Assert.Equal(0, Query("select * from pc where 机器名=? or 操作系统=?", name, name).Rows.Count)
        Assert.Equal(1, form.ListBox1.Items.Count)
    End Sub

    <Fact>
    Public Sub ReloadShowsRowsOfThisMachinesMac()
        ' A random third octet keeps the address distinct between runs. Of the two rows inserted,
        ' only the one holding form.netid in the third column should appear after Button3 reloads
        ' the grid.
        Dim mine As String = "10.1." & New Random().Next(255) & ".1"
        Query("insert into 临时保存表 (计算机名称, 电脑IP, gjIPFeFEIA90g80gj09jABaeaaebvaetg0ae) values (?, ?, ?), (?, ?, ?)",
              "a", mine, form.netid, "b", "10.2.0.1", "other")
        form.Button3.PerformClick()
        ' The grid's blank new-row placeholder is skipped.
        Dim shown = form.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value))
        Assert.Contains(mine, shown)
        Assert.DoesNotContain("10.2.0.1", shown)
    End Sub

    <Fact>
    Public Sub StartWithoutAdapterAsksForOne()
        ' With no adapter chosen, the message box must appear and the service must stay off.
        form.ComboBox1.Text = ""
        Assert.Equal({"请先选择网卡！"}, MessageBoxes(Sub() form.Button1.PerformClick()))
        Assert.Equal("开启服务", form.Button1.Text)
    End Sub

End Class
