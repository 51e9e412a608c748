Imports System.IO                '/*引入处理StreamReader所需的空间*/
Imports System.Net.Sockets
Imports System.Threading
Imports System.Management
Imports System.Data.OleDb    '采用Jet 4.0数据库引擎,用于Access

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Listen's While loop keeps reading lines only while this flag is True; it is set outside the
    ''' code shown.
    ''' </summary>
    Private blistener As Boolean
    Private srRead As StreamReader
    Private tcClient As TcpClient

    ''' <summary>
    ''' When True, Listen stores a report from any client. When False, it stores one only if the
    ''' reported MAC text contains netid.
    ''' </summary>
    Private ZCed As Boolean
    ''' <summary>
    ''' Listen refreshes this from the searcher on every accepted report. It then holds the
    ''' MACAddress of the first IP-enabled adapter found.
    ''' </summary>
    Public netid As String
    Private thd As Thread
    Private searcher As ManagementObjectSearcher
    Private moc2 As ManagementObjectCollection
    ''' <summary>
    ''' Connection string that Listen and exsql use to open a short-lived connection to the pc table
    ''' for each query.
    ''' </summary>
    Private cnStr As String
    Friend WithEvents Button1 As Button

    ''' <summary>
    ''' Runs on its own thread with one client socket. Each report path closes the stream, the
    ''' reader and the client and then aborts the current thread, so each connection produces at
    ''' most one database write.
    ''' </summary>
    Private Sub Listen(ByVal tcClient As TcpClient)

        Dim nsStream As NetworkStream
        nsStream = tcClient.GetStream()
        Dim srRead As New StreamReader(nsStream)

        Dim strMsg As String
        Dim s As String
        Dim a As Integer
        Dim arr As String()

        ' The loop only comes round again when a line is accepted while Button1 is disabled. That
        ' line is skipped and the next one is read.
        While blistener   '同上，因使用了While循环，必须使用if来控制是否接收信息
            strMsg = srRead.ReadLine()
            ' A Nothing at end of stream, or any line without the 机器名 label, ends the connection
            ' without touching the database.
            If strMsg Is Nothing OrElse Not strMsg.Contains("机器名") Then
                nsStream.Close()
                srRead.Close()
                tcClient.Close()
                Thread.CurrentThread.Abort()
                Exit Sub
            Else
                ' Short time of arrival, used as the prefix of the list entry built below.
                s = DateTime.Now.ToShortTimeString
                If strMsg = "存在" OrElse strMsg = "" Then
                    nsStream.Close()
                    srRead.Close()
                    tcClient.Close()
                    Thread.CurrentThread.Abort()
                    Exit Sub
                ElseIf Button1.Enabled Then
                    Dim m As String
                    '------------------------------------------uptable begin-------------------------------
                    '创建一个数组，将接收到的信息加到数组中
                    arr = strMsg.Split("|"c)

                    Dim 机器名 As String
                    Dim os As String
                    Dim osversion As String
                    Dim cpu As String
                    Dim ram As String
                    Dim 主板 As String
                    Dim 显卡 As String
                    Dim 硬盘 As String
                    Dim com As String
                    Dim net As String
                    Dim grp As String
                    Dim mac As String
                    Dim ip As String
                    Dim av As String
                    Dim lu As String
                    Dim 黑屏 As String
                    ' Each segment is a "label:value" pair. Segments are matched with Contains in
                    ' this order, and only the first match counts. That is why 操作系统版本 is tested
                    ' before 操作系统, which it also contains, and why a segment mentioning both 网卡
                    ' and MAC地址 goes to net.
                    For a = 0 To arr.Count - 1
                        If arr(a).Contains("操作系统版本") Then
                            osversion = arr(a).Replace("操作系统版本:", "")
                        ElseIf arr(a).Contains("cpu:") Then
                            cpu = arr(a).Replace("cpu:", "")
                        ElseIf arr(a).Contains("内存:") Then
                            ram = arr(a).Replace("内存:", "")
                        ElseIf arr(a).Contains("主板:") Then
                            主板 = arr(a).Replace("主板:", "")
                        ElseIf arr(a).Contains("显卡") Then
                            显卡 = 显卡 & arr(a)
                        ElseIf arr(a).Contains("硬盘") Then
                            硬盘 = 硬盘 & arr(a)
                        ElseIf arr(a).Contains("串口") Then
                            ' The 显卡, 硬盘, 串口 and 网卡 fields collect whole segments, labels
                            ' included, with no separator. For example, "网卡:A" and "网卡:B" become
                            ' "网卡:A网卡:B".
                            com = com & arr(a)
                        ElseIf arr(a).Contains("网卡") Then
                            net = net & arr(a)
                        ElseIf arr(a).Contains("机器名") Then
                            机器名 = arr(a).Replace("机器名:", "")
                        ElseIf arr(a).Contains("操作系统") Then
                            os = arr(a).Replace("操作系统:", "")
                        ElseIf arr(a).Contains("MAC地址") Then
                            mac = arr(a).Replace("MAC地址:", "")
                        ElseIf arr(a).Contains("工作组") Then
                            grp = arr(a).Replace("工作组:", "")
                        ElseIf arr(a).Contains("客户端IP") Then
                            ' Besides dropping the label, trailing semicolons are removed. For
                            ' example, "客户端IP:x;;" gives "x".
                            ip = arr(a).Replace("客户端IP:", "").TrimEnd(";"c)
                        ElseIf arr(a).Contains("视频接口") Then
                            av = arr(a).Replace("视频接口:", "")
                        ElseIf arr(a).Contains("走动时间") Then
                            黑屏 = arr(a).Replace("走动时间:", "")
                        ElseIf arr(a).Contains("监视") Then
                            lu = arr(a).Replace("监视:", "")
                        End If
                    Next

                    ' If no MAC segment arrived, mac is still Nothing, which VB treats as equal to
                    ' "". Such a report is dropped without a database write.
                    If mac = "" Then
                        nsStream.Close()
                        srRead.Close()
                        tcClient.Close()
                        Thread.CurrentThread.Abort()
                        Exit Sub
                    Else
                        ' The stored MAC text is capped at 244 characters. For example, a
                        ' 300-character value keeps only its first 244.
                        If Len(mac) >= 244 Then
                            mac = Strings.Left(mac, 244)
                        End If
                        ' The list entry is the arrival time and machine name, each followed by
                        ' two spaces.
                        m = s & "  " & 机器名 & "  "
                        ' Listen runs off the UI thread, so ListBox1 and CMCont are reached
                        ' through Invoke. That way they run on the thread that owns the form.
                        Me.Invoke(New EventHandler(Sub(sender As Object, e As EventArgs)
                                                       ListBox1.Items.Add(m)
                                                       CMCont()
                                                   End Sub))

                        ' Re-queried on every report. Only the first IPEnabled adapter counts. If
                        ' none qualifies, netid keeps its previous value.
                        moc2 = searcher.Get()
                        For Each mo As ManagementObject In moc2
                            If CBool(mo("IPEnabled")) Then
                                netid = CStr(mo("MACAddress"))
                                Exit For
                            End If
                        Next

                        Dim strSQL As String
                        '-----------------------------------------update database begin---------------------------
                        If exsql(mac) Then
                            ' Both the update and the insert are gated the same way: ZCed first,
                            ' then a match with the local netid. If neither holds, a message box
                            ' is shown and nothing is written.
                            If ZCed = True Then
                                strSQL = "update pc set 机器名=?,操作系统=?,操作系统版本=?,cpu=?,内存=?,主板=?,显卡=?,硬盘=?,串口=?,网卡=?,工作组=?,IP地址=?,视频接口=?,上次更新时间=?,监视=?,走动时间=? where 网卡地址=?"
                                Using cnLocal As New OleDbConnection(cnStr)
                                    cnLocal.Open()
                                    Dim cmLocal As OleDbCommand = New OleDbCommand(strSQL, cnLocal)
                                    ' OleDb binds "?" placeholders by position, so this array must
                                    ' list values in the same order as the SET list, with mac last
                                    ' for the WHERE clause. If(v, "") turns any field missing from
                                    ' the report into an empty string.
                                    For Each v As String In New String() {机器名, os, osversion, cpu, ram, 主板, 显卡, 硬盘, com, net, grp, ip, av, CStr(System.DateTime.Now), lu, 黑屏, mac}
                                        cmLocal.Parameters.AddWithValue("?", If(v, ""))
                                    Next
                                    cmLocal.ExecuteNonQuery()
                                End Using
                            ElseIf mac.Contains(netid) Then
                                strSQL = "update pc set 机器名=?,操作系统=?,操作系统版本=?,cpu=?,内存=?,主板=?,显卡=?,硬盘=?,串口=?,网卡=?,工作组=?,IP地址=?,视频接口=?,上次更新时间=?,监视=?,走动时间=? where 网卡地址=?"
                                Using cnLocal As New OleDbConnection(cnStr)
                                    cnLocal.Open()
                                    Dim cmLocal As OleDbCommand = New OleDbCommand(strSQL, cnLocal)
                                    For Each v As String In New String() {机器名, os, osversion, cpu, ram, 主板, 显卡, 硬盘, com, net, grp, ip, av, CStr(System.DateTime.Now), lu, 黑屏, mac}
                                        cmLocal.Parameters.AddWithValue("?", If(v, ""))
                                    Next
                                    cmLocal.ExecuteNonQuery()
                                End Using
                            Else
                                MessageBox.Show("删除ID=时", "删除", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                            End If
                        Else
                            '-------------------------------------update dataset------------------------------
                            If ZCed = True Then
                                ' Filling the whole pc table gives the adapter the schema. The
                                ' command builder attached to the adapter generates the INSERT
                                ' when Update runs.
                                Dim myadapter As New OleDbDataAdapter("select * from pc", cnStr)
                                Dim update As New OleDbCommandBuilder(myadapter)
                                Dim table1 As New DataTable
                                myadapter.Fill(table1)
                                ' Rows.Add() with no values appends a row in the Added state. The
                                ' filled rows stay Unchanged, so Update inserts only this one.
                                Dim drupdate As DataRow = table1.Rows.Add()
                                drupdate("机器名") = 机器名
                                drupdate("操作系统") = os
                                drupdate("操作系统版本") = osversion
                                drupdate("cpu") = cpu
                                drupdate("内存") = ram
                                drupdate("主板") = 主板
                                drupdate("显卡") = 显卡
                                drupdate("串口") = com
                                drupdate("硬盘") = 硬盘
                                drupdate("网卡") = net
                                drupdate("工作组") = grp
                                drupdate("视频接口") = av
                                drupdate("网卡地址") = mac
                                drupdate("IP地址") = ip
                                drupdate("监视") = lu
                                ' The insert path stores a DateTime value here, while the update
                                ' path passes CStr(Now) text.
                                drupdate("上次更新时间") = System.DateTime.Now
                                drupdate("走动时间") = 黑屏
                                myadapter.Update(table1)
                            ElseIf mac.Contains(netid) Then
                                ' Same insert as the ZCed branch above, used when the reported MAC
                                ' contains the local netid.
                                Dim myadapter As New OleDbDataAdapter("select * from pc", cnStr)
                                Dim update As New OleDbCommandBuilder(myadapter)
                                Dim table1 As New DataTable
                                myadapter.Fill(table1)
                                Dim drupdate As DataRow = table1.Rows.Add()
                                drupdate("机器名") = 机器名
                                drupdate("操作系统") = os
                                drupdate("操作系统版本") = osversion
                                drupdate("cpu") = cpu
                                drupdate("内存") = ram
                                drupdate("主板") = 主板
                                drupdate("显卡") = 显卡
                                drupdate("串口") = com
                                drupdate("硬盘") = 硬盘
                                drupdate("网卡") = net
                                drupdate("工作组") = grp
                                drupdate("视频接口") = av
                                drupdate("网卡地址") = mac
                                drupdate("IP地址") = ip
                                drupdate("上次更新时间") = System.DateTime.Now
                                drupdate("监视") = lu
                                drupdate("走动时间") = 黑屏
                                myadapter.Update(table1)
                            Else
                                MessageBox.Show("删除ID=时", "删除", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                            End If
                        End If
                        '-------------------------------------update database finished-----------------------
                        nsStream.Close()
                        srRead.Close()
                        tcClient.Close()
                        Thread.CurrentThread.Abort()
                        Exit Sub
                    End If
                End If
            End If
        End While
    End Sub

    ''' <summary>
    ''' Counts rows in pc whose 网卡地址 equals mac. CBool maps any nonzero count to True: a count of 2
    ''' gives True and 0 gives False. A Nothing mac is bound as "". Using closes the connection even
    ''' though the function returns from inside it.
    ''' </summary>
    Private Function exsql(ByVal mac As String) As Boolean
        Dim sql As String
        sql = "select count(*) from pc where 网卡地址=?"
        Using local As New OleDbConnection(cnStr)
            local.Open()
            Dim cmd As New OleDbCommand(sql, local)
            cmd.Parameters.AddWithValue("?", If(mac, ""))
            If CBool(cmd.ExecuteScalar()) Then
                Return True
            Else
                Return False
            End If
        End Using
    End Function
End Class
