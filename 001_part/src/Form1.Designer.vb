<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        cnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\数据库.mdb"
        searcher = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration")
        moc2 = searcher.Get()
    End Sub

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip

    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox1.Size = New System.Drawing.Size(260, 20)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(280, 10)
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.Text = "开启服务"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(370, 12)
        Me.TextBox2.Size = New System.Drawing.Size(60, 20)
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(440, 12)
        Me.CheckBox1.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox1.Text = "自动开启"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(540, 12)
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Size = New System.Drawing.Size(260, 20)
        Me.Label2.Text = "本机IP："
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(280, 42)
        Me.Label3.Size = New System.Drawing.Size(250, 20)
        Me.Label3.Text = "服务已停止"
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(540, 42)
        Me.label6.Size = New System.Drawing.Size(240, 20)
        '
        'ListBox1
        '
        Me.ListBox1.Items.Add("时间  机器名")
        Me.ListBox1.Location = New System.Drawing.Point(12, 70)
        Me.ListBox1.Size = New System.Drawing.Size(260, 420)
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(280, 70)
        Me.ComboBox2.Size = New System.Drawing.Size(120, 20)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(410, 68)
        Me.Button2.Size = New System.Drawing.Size(70, 24)
        Me.Button2.Text = "保存"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(490, 68)
        Me.Button3.Size = New System.Drawing.Size(70, 24)
        Me.Button3.Text = "刷新"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(570, 68)
        Me.Button6.Size = New System.Drawing.Size(70, 24)
        Me.Button6.Text = "导出"
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(280, 100)
        Me.DataGridView1.Size = New System.Drawing.Size(500, 390)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {New System.Windows.Forms.ToolStripLabel("局域网电脑硬件搜集管理"), New System.Windows.Forms.ToolStripLabel("未注册")})
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(792, 525)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ComboBox1, Me.Button1, Me.TextBox2, Me.CheckBox1, Me.TextBox1, Me.Label2, Me.Label3, Me.label6, Me.ListBox1, Me.ComboBox2, Me.Button2, Me.Button3, Me.Button6, Me.DataGridView1, Me.ToolStrip1})
        Me.Text = "局域网电脑硬件搜集管理 服务器端 (未注册)"
        AddHandler Me.Load, AddressOf Form1_Load
        AddHandler Me.Disposed, AddressOf Form1_Disposed
        AddHandler Me.Button1.Click, AddressOf Button1_Click
        AddHandler Me.Button2.Click, AddressOf Button2_Click
        AddHandler Me.Button3.Click, AddressOf Button3_Click
        AddHandler Me.Button6.Click, AddressOf Button6_Click
        AddHandler Me.ListBox1.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
