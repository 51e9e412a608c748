' Toggles a TCP server from the form: Button1 either stops the listener or reads the chosen
' adapter's IP from the moc2 WMI collection, listens on the port typed in TextBox2 and starts
' dowork on a background thread. dowork accepts clients in a loop and gives each one its own
' thread running Listen. Start and stop share SWITCH and tlTcpListen, and the button caption
' records which state the server is in. CMCont and GetCpuid are small helpers that report the
' connected hosts and the processor id.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Management
Partial Public Class Form1
    Inherits Form

    Dim thThreadRead As Thread
    Dim tlTcpListen As TcpListener
    Dim nsStream As NetworkStream
    Public ip As String
    Dim servername As String
    Dim clientname As String
    ''' <summary>
    ''' Set by the UI thread and read by the accept loop in dowork, so clearing it lets that loop
    ''' end.
    ''' </summary>
    Dim SWITCH As Boolean
    Private components As System.ComponentModel.IContainer

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim s2 As StreamWriter
        Dim mo As ManagementObject
        Dim ipad As IPAddress
        ' Clearing SWITCH before Stop matters, because Stop makes the blocked AcceptTcpClient
        ' throw SocketException, which ends dowork.
        If Button1.Text = "停止服务" Then
            SWITCH = False
            tlTcpListen.Stop()
            Button1.Text = "开启服务"
            TextBox2.Enabled = True
            Label3.Text = "服务已停止"
            Exit Sub
        End If
        SWITCH = True
        '枚举所有符合查询条件的实例
        For Each mo In moc2
            ' When several adapters match, the last one in the collection sets ip and netid.
            If mo("IPEnabled") AndAlso ComboBox1.Text = mo("Description") Then
                netid = CStr(mo("SettingID"))
                '因为IP地址是数组，所以取第一个
                ip = CStr(mo("IPAddress")(0))
            End If
        Next

        ' This check runs after the loop, and with an empty selection no adapter matches, so ip
        ' keeps its earlier value.
        If ComboBox1.Text = "" Then
            MessageBox.Show("请先选择网卡！", "服务器配置信息")
            Exit Sub
        End If

        '创建对象2
        Try
            ' Non-numeric text makes CInt throw, and a port outside 0 to 65535 makes the
            ' constructor throw; the Catch below reports both.
            Dim port As Integer = CInt(TextBox2.Text)
            ' Binding to Any accepts connections on every interface, so the chosen adapter's ip is
            ' only shown and saved.
            ipad = IPAddress.Any
            tlTcpListen = New TcpListener(ipad, port)
            tlTcpListen.Start()
        Catch ex As Exception
            ' Matching on message text works only when Windows reports errors in this language.
            If ex.Message.Contains("一个访问权限不允许的方法") Then
                MessageBox.Show("警告,请以管理员的身份运行程序" + vbCrLf + "亦或者以下端口已被占用，请尝试其他端口: " + vbCrLf + "21-端口可靠连接" + vbCrLf + vbTab + _
"80-配置网站" + vbCrLf + vbTab + _
"8011-QQ登录路由" + vbCrLf + vbTab + _
"443-加密网站连接" + vbCrLf + vbTab + _
"3306-服务器mysql数据库接口" + vbCrLf + vbTab + _
"8600-宿舍联运加速器" + vbCrLf + vbTab + _
"1521-远程oracal数据库接口" + vbCrLf + vbTab + _
"8848-系统数据库监听端口", "服务器配置信息")
                Exit Sub
            End If
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        thThreadRead = New Thread(New ThreadStart(AddressOf dowork))

        thThreadRead.IsBackground = True

        thThreadRead.Start()

        Label3.Text = "服务已开启！等待设备连接..."
        Label2.Text = "本机IP：" & ip
        Label3.ForeColor = Color.Green
        Button1.Text = "停止服务"
        Dim autoStart As Boolean = False
        autoStart = CheckBox1.Checked
        '创建对象1
        s2 = New StreamWriter(Application.StartupPath + "\服务器地址.txt")
        s2.Write("服务器IP=" & ip & vbCrLf & "端口=" & TextBox2.Text & vbCrLf & "自动开启=" & CStr(autoStart) & vbCrLf & "服务器名=" & servername & vbCrLf & "客户端名=" & clientname)
        s2.Close()
        TextBox2.Enabled = False
    End Sub

    Private Sub dowork()
        Try
            While SWITCH
                ' tcClient keeps only the newest client.
                Dim client As TcpClient = tlTcpListen.AcceptTcpClient()
                tcClient = client
                blistener = True
                ' The connection is closed even when Listen fails part way.
                thd = New Thread(Sub()
                                     ' The Using block disposes the client once Listen returns.
                                     Using client
                                         Listen(client)
                                     End Using
                                 End Sub)
                thd.IsBackground = True
                thd.Start()
            End While
        Catch ex As SocketException
            ' Button1 stopped the listener.
        End Try
    End Sub

    Private Sub Form1_Disposed(sender As Object, e As EventArgs)
        ' One Try guards all three Close calls, so an exception in an earlier call skips the later
        ' ones.
        Try
            nsStream.Close()
            srRead.Close()
            tcClient.Close()
        Catch ex As Exception
        End Try
        If Me.Disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Me.Disposing)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Returns -1 when the file exists and 0 otherwise.
    ''' </summary>
    Private Function FileExist(ByVal sFileName As String) As Integer
        Select Case True
            Case New IO.FileInfo(sFileName).Exists
                Return -1
            Case Else
                Return 0
        End Select
    End Function
    '####################以下是初始化连接判断**************************

    Public Function CMCont() As String
        If ListBox1.Items.Count <= 1 Then
            label6.Text = "无主机连接，请检查"
        Else
            ' One list item is not counted as a host, so three items show 2.
            label6.Text = "已连接 主机端 " + CStr(ListBox1.Items.Count - 1)
        End If
    End Function
    Public Function GetCpuid() As String
        Dim cpuid As String
        Dim objMOS As New ManagementObjectSearcher("Select * From Win32_Processor")
        Dim objMOC As ManagementObjectCollection = objMOS.Get()
        Dim objMO As ManagementObject
        ' Stops at the first non-empty ProcessorId; if every one is empty, the last value is
        ' returned.
        For Each objMO In objMOC
            cpuid = objMO("ProcessorId")
            If cpuid = "" Then

            Else
                Exit For
            End If
        Next

        Return cpuid


    End Function


End Class
