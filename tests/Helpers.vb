Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers

    Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    ' Runs the form's message loop until the condition holds (or 10 s pass): the forms Invoke
    ' onto this thread.
    Function Pump(ByVal condition As Func(Of Boolean)) As Boolean
        ' The condition is checked before every pump and once more at the end, so the result is
        ' true if the condition held at that last check, even right at the deadline.
        Dim deadline As Date = Date.Now.AddSeconds(10)
        While Not condition() AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condition()
    End Function

    ' Runs the action, closing every message box it opens; returns their texts.
    Function MessageBoxes(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' A forms Timer ticks only while a message loop runs; here that is the loop of the modal
        ' box opened by action. Only forms that have a private msgbox_text field are treated as
        ' message boxes and closed, and the list is copied first because Close changes OpenForms.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If text IsNot Nothing Then
                                           texts.Add(CStr(text.GetValue(f)))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' This returns only after the tick handler has closed every box the action opened.
        action()
        timer.Stop()
        Return texts
    End Function

    Sub SendLine(ByVal port As Integer, ByVal line As String)
        Using client As New TcpClient("127.0.0.1", port)
            SendLine(client, line)
        End Using
    End Sub

    ' Sends the line and waits, pumping, until the server closes the connection.
    Sub SendLine(ByVal client As TcpClient, ByVal line As String)
        ' The server reads one line at a time, so the text is sent as UTF-8 ending in LF.
        Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(line & vbLf)
        client.GetStream().Write(bytes, 0, bytes.Length)
        ' Reading one byte completes when the server closes the connection (0 bytes) or sends
        ' data. Pump lets the server's invoked UI work run in the meantime.
        Dim read As Task(Of Integer) = client.GetStream().ReadAsync(New Byte(0) {}, 0, 1)
        Assert.True(Pump(Function() read.IsCompleted))
    End Sub

    ' How many of this process's open files have the name.
    Function OpenFiles(ByVal name As String) As Integer
        ' Each entry under /proc/self/fd is a link to an open file. Links that cannot be read
        ' count as "", so they never match.
        Return IO.Directory.GetFiles("/proc/self/fd").Count(Function(fd) If(Mono.Unix.UnixPath.TryReadLink(fd), "").EndsWith(name))
    End Function

    Function Query(ByVal sql As String, ParamArray values As Object()) As DataTable
        ' Each call opens and disposes its own connection to the database beside the program. The
        ' "?" placeholders are filled in the order of values.
        Using connection As New SqliteConnection("Data Source=" & Application.StartupPath & "/数据库.mdb"), command As New SqliteCommand(sql, connection)
            For Each value As Object In values
                command.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Query = New DataTable()
            connection.Open()
            ' Load reads every row before the Using block closes the connection. Statements that
            ' return no rows, such as delete or insert, yield an empty table.
            Query.Load(command.ExecuteReader())
        End Using
    End Function

End Module
