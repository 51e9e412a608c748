' Sets up the main form and its data grid, saves grid edits back to the database, and exports the
' grid as comma-separated text. On load it checks where the program runs from, lists IP-enabled
' network adapters, and sets up registry values. It then builds a code from GetCpuid output and
' compares its MD5 digest with a stored registry value. That comparison sets ZCed, which decides
' whether the grid shows the whole table or only the IP column of rows matching netid.
' Button3_Click repeats that same choice when reloading, and CMCont runs after every load, save
' and reload.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.IO
Imports System.Management
Imports System.Text
Imports System.Security.Cryptography

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim ZC As String
    Dim Va As String
    Dim Varand As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim regPath As String
        Dim rmStr As String
        Dim mo As ManagementObject
        Dim rm As Integer
        Dim cnGrid As OleDbConnection
        Dim dsGrid As DataSet
        Dim sqlGrid As String
        Dim cnLink As OleDbConnection
        Dim dsLink As DataSet
        Dim sqlLink As String
        Dim regkey5 As Microsoft.Win32.RegistryKey

        ' The check is case-sensitive, so only the exact spellings "Temp" and "TEMP" are caught;
        ' End then stops the whole application at once.
        If Application.StartupPath.Contains("Temp") OrElse Application.StartupPath.Contains("TEMP") Then
            MessageBox.Show("请先解压软件后再运行", "提示")
            End
        End If

        ComboBox2.Text = "全部"
        TextBox2.Text = 8000

        ' Every IP-enabled adapter is listed, but only the first one found sets netid and ip, so
        ' later adapters never change them.
        For Each mo In moc2
            If CBool(mo("IPEnabled")) Then
                ComboBox1.Items.Add(mo("Description"))
                If ComboBox1.Items.Count = 1 Then
                    ComboBox1.Text = CStr(mo("Description"))
                    netid = CStr(mo("MacAddress"))
                    ip = CStr(mo("IpAddress")(0))
                End If
            End If
        Next

        ' An empty Jilipid11 value is created only when it is missing; an existing value is left
        ' untouched.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\局域网电脑硬件搜集管理_服务器端 V2.8", "Jilipid11", Nothing) Is Nothing Then
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\局域网电脑硬件搜集管理_服务器端 V2.8").SetValue("Jilipid11", "", RegistryValueKind.String)
        End If

        ' Both names are written only on the first run, so the stored StartName wins over whatever
        ' title the form has afterwards.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\局域网电脑硬件搜集管理_服务器端 V2.8", "StartName", Nothing) Is Nothing Then
            regkey5 = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\局域网电脑硬件搜集管理_服务器端 V2.8")
            regkey5.SetValue("StartName", Me.Text, RegistryValueKind.String)
            regkey5.SetValue("JiliStartName", Replace(Replace(Me.Text, "服务器端", "客户端"), " (未注册)", ""), RegistryValueKind.String)
        End If

        servername = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\局域网电脑硬件搜集管理_服务器端 V2.8", True).GetValue("StartName"))
        clientname = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\局域网电脑硬件搜集管理_服务器端 V2.8", True).GetValue("JiliStartName"))
        Me.Text = servername

        regPath = "Software\局域网电脑硬件搜集管理_服务器端 V2.8"
        Va = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regPath, True).GetValue("Pid11"))
        Varand = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regPath, True).GetValue("Pid"))

        ' Next() returns a non-negative Integer, so rmStr holds only digits.
        rm = New Random().Next()
        rmStr = rm.ToString

        ' If Pid exists but is empty, it gets the last seven digits (e.g. 1234567890 gives
        ' "4567890") and Varand is re-read. If Pid is absent, the full number is written, but
        ' Varand keeps the value read above.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\局域网电脑硬件搜集管理_服务器端 V2.8", "Pid", Nothing) IsNot Nothing Then
            If Varand = "" Then
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\局域网电脑硬件搜集管理_服务器端 V2.8").SetValue("Pid", Strings.Right(rmStr, 7), RegistryValueKind.String)
                Varand = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regPath, True).GetValue("Pid"))
            End If
        Else
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\局域网电脑硬件搜集管理_服务器端 V2.8").SetValue("Pid", rmStr, RegistryValueKind.String)
        End If

        ' GetCpuid is called twice and joined: first 3 and last 4 characters, so
        ' "BFEBFBFF000306A9" gives "BFE06A9". If that is empty, Varand is used instead.
        TextBox1.Text = Strings.Left(GetCpuid(), 3) & Strings.Right(GetCpuid(), 4)
        If TextBox1.Text = "" Then
            TextBox1.Text = Varand
        End If
        ZC = TextBox1.Text

        ' ZC is hashed, the first 8 hex characters are upper-cased and a constant is appended, and
        ' that is hashed again. The first 7 characters, upper-cased, must equal Va.
        If Va = UCase(Strings.Left(funcMD5(UCase(Strings.Left(funcMD5(ZC), 8)) & "LICENSE_SALT_PLACEHOLDER"), 7)) Then '验证ZC
            ZCed = True ' ZC运行
            Me.ToolStrip1.Items(1).Text = Nothing

            ' In this branch the whole table is loaded and bound, and the title loses its " (未注册)"
            ' suffix.
            cnGrid = New OleDbConnection(cnStr)
            sqlGrid = "SELECT * FROM 临时保存表" 'SQL查询语句
            Dim adGrid As New OleDb.OleDbDataAdapter(sqlGrid, cnGrid) '适配器取连接库的所有表
            dsGrid = New DataSet '索引集
            adGrid.Fill(dsGrid, "临时保存表") '填充索引集
            Me.DataGridView1.DataSource = dsGrid.Tables(0)
            Me.DataGridView1.Columns(0).ReadOnly = False
            Me.DataGridView1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Text = Replace(Me.Text, " (未注册)", "")
        Else
            cnLink = New OleDbConnection(cnStr)
            ' OleDb binds "?" markers by position, so the "@netid" name does not matter, and a
            ' null netid is sent as an empty string.
            sqlLink = "select 电脑IP from 临时保存表 where gjIPFeFEIA90g80gj09jABaeaaebvaetg0ae=?"
            Dim adLink As New OleDb.OleDbDataAdapter(sqlLink, cnLink)
            adLink.SelectCommand.Parameters.AddWithValue("@netid", If(netid, ""))
            dsLink = New DataSet
            adLink.Fill(dsLink, "临时保存表")
            Me.DataGridView1.DataSource = dsLink.Tables(0)
            Me.DataGridView1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.DataGridView1.Columns(0).ReadOnly = False
        End If

        CMCont()
    End Sub

    Private Function Save_Data() As Boolean
        Dim da As OleDbDataAdapter
        Dim dt As DataTable
        Dim cb As OleDbCommandBuilder
        Try
            ' DirectCast throws if the grid is not bound to a DataTable; the Catch then reports
            ' the error and returns False.
            dt = DirectCast(Me.DataGridView1.DataSource, DataTable)

            da = New OleDb.OleDbDataAdapter("SELECT * from 临时保存表 ", cnStr) '查询SQL语句
            ' The command builder creates insert, update and delete commands from the SELECT, and
            ' da.Update needs them to write back the added, changed and deleted rows.
            cb = New OleDb.OleDbCommandBuilder(da) '建立syntax命令生成器
            da.Update(dt) '利用da返回的表格数据

            MessageBox.Show("更新数据成功:", "提示") '显示数据保存成功
            Return True
        Catch exp As Exception
            MsgBox(exp.Message)

            Return False
        End Try
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The result of Save_Data is ignored, so CMCont runs even when saving failed.
        Save_Data()
        CMCont()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cnQidata As New OleDbConnection(cnStr)

        Dim sqlGridQidata As String
        ' The same choice as in Form1_Load: the full table when ZCed is True, otherwise only the
        ' IP column filtered by netid.
        If ZCed = True Then
            sqlGridQidata = "SELECT * from 临时保存表 " '查询SQL语句
        Else
            sqlGridQidata = "select 电脑IP from 临时保存表 where gjIPFeFEIA90g80gj09jABaeaaebvaetg0ae=?"
        End If

        Dim daQidata As New OleDb.OleDbDataAdapter(sqlGridQidata, cnQidata)
        If ZCed = False Then
            daQidata.SelectCommand.Parameters.AddWithValue("@netid", If(netid, ""))
        End If
        Dim dsGridQidata As New DataSet
        daQidata.Fill(dsGridQidata, "临时保存表")
        Me.DataGridView1.DataSource = dsGridQidata.Tables(0)
        Me.DataGridView1.Columns(0).ReadOnly = False

        CMCont()
    End Sub

    Public Function funcMD5(ByVal str As String) As String
        ' Using disposes the hash object after the single digest is computed.
        Using md5Hash As MD5 = MD5.Create()
            Return GetMd5Hash(md5Hash, str)
        End Using
    End Function

    Public Function GetMd5Hash(ByVal md5Hash As System.Security.Cryptography.MD5, ByVal input As String) As String
        ' UTF-8 bytes are hashed, and "x2" turns each of the 16 hash bytes into two lowercase hex
        ' digits, giving 32 characters.
        Dim sourceBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(input)
        Dim hashBytes As Byte() = md5Hash.ComputeHash(sourceBytes)
        Dim sBuilder As New StringBuilder()
        Dim i As Integer
        For i = 0 To hashBytes.Length - 1
            sBuilder.Append(hashBytes(i).ToString("x2"))
        Next i
        Return sBuilder.ToString()
    End Function

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim FD1 As New SaveFileDialog  '另存为对话框
            FD1.Title = "0000000幻灯片list到excel文信隐平文件件"
            FD1.OverwritePrompt = True
            FD1.CreatePrompt = True
            FD1.Filter = "0000000幻灯片list到excel文信隐平文件件(*.xls)|*.xls"
            ' The dialog result is not checked; Cancel leaves FileName empty, so the test below
            ' skips the export.
            FD1.ShowDialog()
            If FD1.FileName <> "" Then

                ' GetEncoding(0) picks the system's default code page. The content is
                ' comma-separated text even though the file name ends in .xls.
                Dim sw As New StreamWriter(FD1.OpenFile(), System.Text.Encoding.GetEncoding(0))
                Dim exportText As String = ""
                Dim columnIndex As Short

                For columnIndex = 0 To Me.DataGridView1.Columns.Count - 1
                    exportText &= Me.DataGridView1.Columns(columnIndex).HeaderText.ToString & ","
                Next

                exportText &= vbNewLine
                For Each row As DataGridViewRow In Me.DataGridView1.Rows

                    For columnIndex = 0 To Me.DataGridView1.ColumnCount - 1
                        ' The grid's blank new-entry row adds no cells, but the loop still ends it
                        ' with a line break.
                        If Not row.IsNewRow Then
                            exportText &= (row.Cells(columnIndex).Value.ToString & ",")
                        End If
                    Next

                    exportText &= vbNewLine
                Next

                sw.Write(exportText)
                sw.Close()

                MessageBox.Show("导出excel文信隐平文件成功", "提示")
            End If

        Catch exp As Exception
            MessageBox.Show(exp.Message, "导出excel文信隐平文件失败")
        End Try
    End Sub

End Class
