Imports System.Net.Sockets
Imports System.IO
Imports System.Net
Imports System.Management
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub disp()
        Try
            If Me.tcpConnect = True Then
                Me.StatusStrip1.Text = ""
                ' The exit line is sent and flushed before the stream closes, so the server
                ' receives it.
                Try
                    swWriter.WriteLine("exit")
                    swWriter.Flush()
                Finally
                    nsStream.Close()
                    swWriter.Close()
                    Me.tcpConnect = False
                    Me.Button3.Enabled = True
                End Try
            End If
            If Me.Disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub Form1_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.Dispose(Me.Disposing)
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' End stops the whole process at once when 数据搜集.csv is missing, before any adapter is
        ' read.
        If Not My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\数据搜集.csv") Then
            MessageBox.Show("无法找到该程序所必须的库文件!", "E! System lose")
            End
        End If
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Try
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration")
            Dim moc As ManagementObjectCollection = searcher.Get
            For Each mo As Management.ManagementObject In moc
                ' Adapters that report no MAC address are skipped.
                netid = mo.Properties("MACAddress").Value
                If netid = "" Then
                    Continue For
                End If
                If mo.Properties("IPEnabled").Value Then
                    ' The last IP-enabled adapter wins. Each one overwrites ip with its first
                    ' address.
                    ip = mo.Properties("IPAddress").Value(0)
                End If
                If mo.Properties("IPEnabled").Value Then
                    ipXX = ipXX + " " + mo.Properties("IPAddress").Value(0)
                End If
                mactp = mo.Properties("Description").Value
                If mactp.Contains("") OrElse mactp.Contains("") Then
                    mactp = ""
                ElseIf mactp.Contains("") Then
                    mactp = ""
                ElseIf mactp.Contains("Microsoft Office Virtual Network Adapter") OrElse mactp.Contains("Microsoft Virtual Machine Bus Network Adapter") OrElse mactp.Contains("Microsoft ISATAP Adapter") OrElse mactp.Contains("") OrElse mactp.Contains("") OrElse mactp.Contains("") OrElse mactp.Contains("") Then
                    ' These listed virtual adapters are left out of the MAC list entirely.
                    Continue For
                End If
                ' Each entry is "description:MAC" on its own line, for example
                ' "adapter:00:1A:2B:3C:4D:5E".
                mac += mactp + ":" + netid + vbCrLf
            Next
            ' Settings from ip列表.csv take precedence. Without the file, the port defaults to 8000
            ' and the host to the detected ip.
            If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\" & "ip列表.csv") Then
                Dim file As String = My.Application.Info.DirectoryPath & "\" & "ip列表.csv"
                Using Reader As New Microsoft.VisualBasic.FileIO.TextFieldParser(file)
                    Dim fix As String
                    Dim Record As String()
                    Dim Indx As Integer
                    Reader.TextFieldType = FieldType.Delimited
                    Reader.SetDelimiters(",")
                    While Not Reader.EndOfData
                        Try
                            Record = Reader.ReadFields()
                            For Indx = 0 To Record.Length - 1
                                fix = Record(Indx)
                                If fix.Contains("IP地址") Then
                                    Me.TextBox1.Text = Replace(fix, "IP地址", "")
                                    ' Matching a key skips the rest of this record's fields and
                                    ' moves on to the next CSV line.
                                    GoTo start
                                End If
                                If fix.Contains("") Then
                                    Me.TextBox2.Text = Replace(fix, "", "")
                                End If
                                If fix.Contains("第几排被占用") Then
                                    ' The text converts to Boolean only if it reads as True or
                                    ' False. Any other value throws; its message is shown and the
                                    ' next CSV line is read.
                                    Me.CheckBox1.Checked = Replace(fix, "第几排被占用", "")
                                    GoTo start
                                End If
                                If fix.Contains("第几台名字") Then
                                    Me.Text = Replace(fix, "第几台名字", "")
                                    GoTo start
                                End If
                            Next
' The label sits inside the Try so every GoTo stays within the same block.
start:
                        Catch ex As MalformedLineException
                            MsgBox(ex.Message)
                        Catch ex As InvalidCastException
                            MsgBox(ex.Message)
                        End Try
                    End While
                End Using
            Else
                Me.TextBox2.Text = 8000
                Me.TextBox1.Text = ip
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub
    Private Sub clickcon()
        Try
            ' This only checks the address format, so a bad address stops before any connection
            ' attempt.
            IPAddress.Parse(Me.TextBox1.Text)
            IPGET = True
        Catch ex As Exception
            MessageBox.Show("IP地址不合规则!", "EreECode")
            Exit Sub
        End Try
        Try
            ' The port text converts implicitly to Integer. A non-numeric port or a failed connect
            ' ends in the generic error below.
            Dim client As New TcpClient(Me.TextBox1.Text, Me.TextBox2.Text)
            Me.nsStream = client.GetStream
            Me.swWriter = New StreamWriter(nsStream)
            ' Connect stays disabled while connected and is re-enabled only in disp.
            Me.Button3.Enabled = False
            Me.TextBox1.Enabled = False
            Me.Button1.Enabled = True
            Me.tcpConnect = True
            Me.StatusStrip1.Text = "已经成功,客户端e。"
        Catch ex As Exception
            MessageBox.Show("系统遇到关键性错误,请联系开发者!", "EreECode")
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' One report line in the form the server's Listen parses: "名称:值" segments joined by "|".
        Dim report As String = "机器名:" & My.Computer.Name & "|操作系统:" & My.Computer.Info.OSFullName & "|操作系统版本:" & My.Computer.Info.OSVersion
        For Each mo As ManagementObject In New ManagementObjectSearcher("SELECT * FROM Win32_Processor").Get
            report &= "|cpu:" & mo.Properties("Name").Value
        Next
        report &= "|内存:" & My.Computer.Info.TotalPhysicalMemory
        For Each mo As ManagementObject In New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive").Get
            report &= "|硬盘:" & mo.Properties("Model").Value
        Next
        report &= "|客户端IP:" & ipXX & "|MAC地址:" & mac.Replace(vbCrLf, " ")
        swWriter.WriteLine(report)
        swWriter.Flush()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        clickcon()

    End Sub


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.CheckBox1.Checked = True Then
            ' The tray icon shows only while the box is checked.
            Me.NotifyIcon1.Icon = Nothing
            Exit Sub
        Else
            Me.NotifyIcon1.Icon = Me.Icon
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            Dim temp As String = ""
            For Each mo As ManagementObject In searcher.Get
                temp = temp & mo.Properties("Model").Value + vbCrLf
            Next
            temp = "类名" + vbCrLf + temp
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Dim root As RegistryKey = Registry.LocalMachine.OpenSubKey("")
        Dim names As String()
        names = root.GetSubKeyNames
        For Each name As String In names
            Me.TextBox3.Text += name + vbCrLf
        Next
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
