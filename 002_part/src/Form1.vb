' Builds a Windows Forms window whose code-side state holds network text fields, two flags and a
' text list of installed programs. The constructor lays out the designer controls, then sets every
' string field to empty and both flags to False. getSoftwareList reads the DisplayName value of
' each subkey under two HKLM Uninstall keys. It removes duplicates, sorts the names and folds them
' into softwareList, the only field it writes.
Imports System
Imports Microsoft.Win32
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim swWriter As System.IO.StreamWriter
    Dim nsStream As System.Net.Sockets.NetworkStream
    Dim tcpClient As System.Net.Sockets.TcpClient
    Dim tcpConnect As Boolean
    '最终IP，MAC，ipXX
    Dim netid As String
    Dim mactp As String
    Dim mac As String
    Dim ip As String
    Dim ipXX As String
    'windows 系统当前用户已安装所有软件注册表信息
    Dim softwareList As String
    Dim IPGET As Boolean

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusBar1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label

    ''' <summary>
    ''' InitializeComponent runs first, then each string field is set to empty text instead of
    ''' Nothing, so members such as Replace can be called on them later.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        tcpConnect = False
        ipXX = ""
        IPGET = False
        softwareList = ""
        ip = ""
        mac = ""
        mactp = ""
        netid = ""

    End Sub

#Region "软件信息"
    ''' <summary>
    ''' Collects program names from the native Uninstall key and then the WOW6432Node key. A failure
    ''' in the first pass sends control to the outer Catch, which empties softwareList. A failure in
    ''' the second pass is swallowed, so names from the first pass are still written.
    ''' </summary>
    Private Sub getSoftwareList()
        Try

            Dim s As String
            Dim strKeyPath32 As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
            Dim strKeyPath64 As String = "SOFTWARE\WOW6432Node\Microsoft\Windows\CurrentVersion\Uninstall"
            ' The 64-bit view is forced, so on 64-bit Windows strKeyPath32 reaches the native
            ' Uninstall key and strKeyPath64 reaches the WOW6432Node key, even from a 32-bit
            ' process.
            Dim rkRoot As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            ' OpenSubKey returns Nothing for an absent key, so a missing key surfaces as an
            ' exception at GetSubKeyNames rather than here.
            Dim win64Path As RegistryKey = rkRoot.OpenSubKey(strKeyPath64)
            Dim win32Path As RegistryKey = rkRoot.OpenSubKey(strKeyPath32)
            Dim lstSoftWare = New List(Of String)
            Dim win32Keys As String() = win32Path.GetSubKeyNames()
            For Each itemKey In win32Keys
                Dim regKey As RegistryKey = win32Path.OpenSubKey(itemKey)
                Dim subKeys As String() = regKey.GetValueNames()
                For Each subName In subKeys
                    ' The value name must equal DisplayName exactly, including case; subkeys
                    ' without that value add nothing.
                    If String.Compare(subName, "DisplayName", False) = 0 Then
                        Dim valueKey As RegistryKey = win32Path.OpenSubKey(itemKey)
                        s = valueKey.GetValue(subName).ToString()
                        valueKey.Close()
                        ' Line breaks are stripped before the duplicate check, so a name
                        ' registered under both keys is kept only once.
                        If Not lstSoftWare.Contains(s.Replace(vbCr + vbLf, "")) Then
                            lstSoftWare.Add(s.Replace(vbCr + vbLf, ""))
                        End If
                    End If
                Next
                regKey.Close()
            Next
            win32Path.Close()

            Try
                ' On a system without the WOW6432Node key this throws, and the empty Catch below
                ' lets the method go on with the first pass's names.
                Dim win64Keys As String() = win64Path.GetSubKeyNames()
                For Each itemKey In win64Keys
                    Dim regKey As RegistryKey = win64Path.OpenSubKey(itemKey)
                    Dim subKeys As String() = regKey.GetValueNames()
                    For Each subName In subKeys
                        If String.Compare(subName, "DisplayName", False) = 0 Then
                            Dim valueKey As RegistryKey = win64Path.OpenSubKey(itemKey)
                            s = valueKey.GetValue(subName).ToString()
                            valueKey.Close()
                            If Not lstSoftWare.Contains(s.Replace(vbCr + vbLf, "")) Then
                                lstSoftWare.Add(s.Replace(vbCr + vbLf, ""))
                            End If
                        End If
                    Next
                    regKey.Close()
                Next
                win64Path.Close()

            Catch ex As Exception

            End Try
            rkRoot.Close()
            ' Sorting uses the default string comparer, so the final order does not depend on
            ' which key a name came from.
            lstSoftWare.Sort()
            For Each item In lstSoftWare
                ' softwareList is cleared only in the constructor and by the outer Catch, so a
                ' second call appends to what the first left.
                softwareList = softwareList + item + vbCrLf '添加回车
            Next
            ' Two fixed brace-wrapped identifier strings are removed wherever they occur in the
            ' joined text.
            softwareList = softwareList.Replace("{FEFC95BF-5603-4518-8BCF-C24D8B2E0951}", "")
            softwareList = softwareList.Replace("{9AC6BA16-9927-4EFD-8FFA-836A0C2E9CDF}", "")
            softwareList = softwareList.Replace("   ", "")
            ' Removing every CRLF joins the entries: for names "My App 1" and "Tool", "My App
            ' 1\r\nTool\r\n" becomes "My App 1Tool", and the next line turns it into "MyApp1Tool".
            softwareList = softwareList.Replace(vbCr + vbLf, "")
            softwareList = softwareList.Replace(" ", "")
        Catch ex As Exception
            ' Any failure outside the inner Try, such as a missing native Uninstall key, discards
            ' all gathered text, including text left by earlier calls.
            softwareList = ""
        End Try

    End Sub
#End Region

End Class
