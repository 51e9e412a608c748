Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        SetButton1(Me, New System.Windows.Forms.Button())
        SetTextBox1(Me, New System.Windows.Forms.TextBox())
        SetLabel1(Me, New System.Windows.Forms.Label())
        SetLabel2(Me, New System.Windows.Forms.Label())
        SetTextBox2(Me, New System.Windows.Forms.TextBox())
        SetLabel3(Me, New System.Windows.Forms.Label())
        SetTextBox3(Me, New System.Windows.Forms.TextBox())
        SetLabel4(Me, New System.Windows.Forms.Label())
        SetTextBox4(Me, New System.Windows.Forms.TextBox())
        SetLabel5(Me, New System.Windows.Forms.Label())
        SetTextBox5(Me, New System.Windows.Forms.TextBox())
        SetLabel6(Me, New System.Windows.Forms.Label())
        SetTextBox6(Me, New System.Windows.Forms.TextBox())
        SetLabel7(Me, New System.Windows.Forms.Label())
        SetTextBox7(Me, New System.Windows.Forms.TextBox())
        SetLabel8(Me, New System.Windows.Forms.Label())
        SetTextBox8(Me, New System.Windows.Forms.TextBox())
        SetLabel9(Me, New System.Windows.Forms.Label())
        SetTextBox9(Me, New System.Windows.Forms.TextBox())
        SetLabel10(Me, New System.Windows.Forms.Label())
        SetTextBox10(Me, New System.Windows.Forms.TextBox())
        SetLabel11(Me, New System.Windows.Forms.Label())
        SetTextBox11(Me, New System.Windows.Forms.TextBox())
        SetLabel12(Me, New System.Windows.Forms.Label())
        SetTextBox12(Me, New System.Windows.Forms.TextBox())
        SetButton3(Me, New System.Windows.Forms.Button())
        SetTextBox13(Me, New System.Windows.Forms.TextBox())
        SetLabel13(Me, New System.Windows.Forms.Label())
        SetStatusStrip1(Me, New System.Windows.Forms.StatusStrip())
        SetStatusBar1(Me, New System.Windows.Forms.ToolStripStatusLabel())
        SetTextBox14(Me, New System.Windows.Forms.TextBox())
        SetLabel14(Me, New System.Windows.Forms.Label())
        SetLabel15(Me, New System.Windows.Forms.Label())
        SetLabel16(Me, New System.Windows.Forms.Label())
        SetTabControl1(Me, New System.Windows.Forms.TabControl())
        SetTabPage1(Me, New System.Windows.Forms.TabPage())
        SetTextBox18(Me, New System.Windows.Forms.TextBox())
        SetLabel20(Me, New System.Windows.Forms.Label())
        SetTextBox17(Me, New System.Windows.Forms.TextBox())
        SetLabel19(Me, New System.Windows.Forms.Label())
        SetLabel18(Me, New System.Windows.Forms.Label())
        SetLabel17(Me, New System.Windows.Forms.Label())
        SetTextBox16(Me, New System.Windows.Forms.TextBox())
        SetButton2(Me, New System.Windows.Forms.Button())
        SetCheckBox1(Me, New System.Windows.Forms.CheckBox())
        SetTabPage2(Me, New System.Windows.Forms.TabPage())
        SetTextBox15(Me, New System.Windows.Forms.TextBox())
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        SuspendLayoutOfControl(GetStatusStrip1(Me))
        SuspendLayoutOfControl(GetTabControl1(Me))
        SuspendLayoutOfPage(GetTabPage1(Me))
        SuspendLayoutOfPage(GetTabPage2(Me))
        SuspendLayoutOfControl(Me)
        '
        'Label1, TextBox1: the server's IP
        '
        SetControlParent(GetLabel1(Me), GetTabPage1(Me))
        SetLabelAutoSize(GetLabel1(Me), True)
        SetControlLocation(GetLabel1(Me), New System.Drawing.Point(12, 15))
        SetControlName(GetLabel1(Me), "Label1")
        SetLabelText(GetLabel1(Me), "服务器IP")
        SetControlParent(Me.TextBox1, GetTabPage1(Me))
        SetControlLocation(Me.TextBox1, New System.Drawing.Point(90, 12))
        SetControlName(Me.TextBox1, "TextBox1")
        SetControlSize(Me.TextBox1, New System.Drawing.Size(150, 21))
        SetControlTabIndex(Me.TextBox1, 0)
        SetTextBoxMaxLength(Me.TextBox1, 39)
        '
        'Label2, TextBox2: the server's port
        '
        SetControlParent(GetLabel2(Me), GetTabPage1(Me))
        SetLabelAutoSize(GetLabel2(Me), True)
        SetControlLocation(GetLabel2(Me), New System.Drawing.Point(12, 45))
        SetControlName(GetLabel2(Me), "Label2")
        SetLabelText(GetLabel2(Me), "端口")
        SetControlParent(Me.TextBox2, GetTabPage1(Me))
        SetControlLocation(Me.TextBox2, New System.Drawing.Point(90, 42))
        SetControlName(Me.TextBox2, "TextBox2")
        SetControlSize(Me.TextBox2, New System.Drawing.Size(60, 21))
        SetControlTabIndex(Me.TextBox2, 1)
        SetTextBoxMaxLength(Me.TextBox2, 5)
        '
        'Button3: connect
        '
        SetControlParent(Me.Button3, GetTabPage1(Me))
        SetControlLocation(Me.Button3, New System.Drawing.Point(260, 10))
        SetControlName(Me.Button3, "Button3")
        SetControlSize(Me.Button3, New System.Drawing.Size(100, 25))
        SetControlTabIndex(Me.Button3, 2)
        SetButtonText(Me.Button3, "连接")
        SetButtonUseVisualStyleBackColor(Me.Button3, True)
        '
        'Button1: send the report, enabled by clickcon once connected
        '
        SetControlParent(GetButton1(Me), GetTabPage1(Me))
        SetButtonBackColor(GetButton1(Me), GetSystemControlColor())
        SetControlCursor(GetButton1(Me), GetDefaultCursor())
        SetButtonFlatStyle(GetButton1(Me), System.Windows.Forms.FlatStyle.Standard)
        SetControlLocation(GetButton1(Me), New System.Drawing.Point(260, 40))
        SetControlName(GetButton1(Me), "Button1")
        SetControlSize(GetButton1(Me), New System.Drawing.Size(100, 25))
        SetControlTabIndex(GetButton1(Me), 3)
        SetButtonText(GetButton1(Me), "发送报告")
        SetButtonUseVisualStyleBackColor(GetButton1(Me), False)
        Me.Button1.Enabled = False
        '
        'CheckBox1: the tray icon
        '
        SetControlParent(Me.CheckBox1, GetTabPage1(Me))
        SetButtonAutoSize(Me.CheckBox1, True)
        SetControlLocation(Me.CheckBox1, New System.Drawing.Point(12, 75))
        SetControlName(Me.CheckBox1, "CheckBox1")
        SetControlTabIndex(Me.CheckBox1, 4)
        SetButtonText(Me.CheckBox1, "托盘图标")
        SetButtonUseVisualStyleBackColor(Me.CheckBox1, True)
        '
        'Label4-Label20, TextBox4-TextBox18: placed, used by no code
        '
        Dim labels As Object() = {GetLabel4(Me), GetLabel5(Me), GetLabel6(Me), GetLabel7(Me), GetLabel8(Me), GetLabel9(Me), GetLabel10(Me), GetLabel11(Me), GetLabel12(Me), GetLabel13(Me), GetLabel14(Me), GetLabel15(Me), GetLabel16(Me), GetLabel17(Me), GetLabel18(Me), GetLabel19(Me), GetLabel20(Me)}
        Dim boxes As Object() = {Me.TextBox4, Me.TextBox5, Me.TextBox6, Me.TextBox7, Me.TextBox8, Me.TextBox9, Me.TextBox10, Me.TextBox11, Me.TextBox12, Me.TextBox13, Me.TextBox14, Me.TextBox15, Me.TextBox16, Me.TextBox17, Me.TextBox18}
        For i As Integer = 0 To labels.Length - 1
            SetControlParent(labels(i), GetTabPage1(Me))
            SetLabelAutoSize(labels(i), True)
            SetControlLocation(labels(i), New System.Drawing.Point(12 + 230 * (i Mod 2), 110 + 26 * (i \ 2)))
            SetControlName(labels(i), "Label" & (i + 4))
            If i < boxes.Length Then
                SetControlParent(boxes(i), GetTabPage1(Me))
                SetControlLocation(boxes(i), New System.Drawing.Point(90 + 230 * (i Mod 2), 107 + 26 * (i \ 2)))
                SetControlName(boxes(i), "TextBox" & (i + 4))
                SetControlSize(boxes(i), New System.Drawing.Size(140, 21))
                SetControlTabIndex(boxes(i), 5 + i)
                SetTextBoxReadOnly(boxes(i), True)
            End If
        Next
        '
        'Button2, Label3, TextBox3: HKLM's subkeys
        '
        SetControlParent(GetButton2(Me), GetTabPage2(Me))
        SetButtonAutoSize(GetButton2(Me), True)
        SetControlLocation(GetButton2(Me), New System.Drawing.Point(12, 10))
        SetControlName(GetButton2(Me), "Button2")
        SetControlTabIndex(GetButton2(Me), 0)
        SetButtonText(GetButton2(Me), "列出 HKLM 子项")
        SetButtonUseVisualStyleBackColor(GetButton2(Me), True)
        SetControlParent(GetLabel3(Me), GetTabPage2(Me))
        SetLabelAutoSize(GetLabel3(Me), True)
        SetControlLocation(GetLabel3(Me), New System.Drawing.Point(150, 15))
        SetControlName(GetLabel3(Me), "Label3")
        SetControlParent(Me.TextBox3, GetTabPage2(Me))
        SetControlLocation(Me.TextBox3, New System.Drawing.Point(12, 42))
        SetControlName(Me.TextBox3, "TextBox3")
        SetTextBoxMultiline(Me.TextBox3, True)
        SetTextBoxScrollBars(Me.TextBox3, System.Windows.Forms.ScrollBars.Vertical)
        SetControlSize(Me.TextBox3, New System.Drawing.Size(440, 300))
        SetControlTabIndex(Me.TextBox3, 1)
        '
        'TabPage1, TabPage2
        '
        SetTabPageLocation(GetTabPage1(Me), New System.Drawing.Point(4, 22))
        SetControlName(GetTabPage1(Me), "TabPage1")
        SetControlPadding(GetTabPage1(Me), New System.Windows.Forms.Padding(3))
        SetTabPageTabIndex(GetTabPage1(Me), 0)
        SetTabPageText(GetTabPage1(Me), "连接")
        SetTabPageUseVisualStyleBackColor(GetTabPage1(Me), True)
        SetTabPageLocation(GetTabPage2(Me), New System.Drawing.Point(4, 22))
        SetControlName(GetTabPage2(Me), "TabPage2")
        SetControlPadding(GetTabPage2(Me), New System.Windows.Forms.Padding(3))
        SetTabPageTabIndex(GetTabPage2(Me), 1)
        SetTabPageText(GetTabPage2(Me), "注册表")
        SetTabPageUseVisualStyleBackColor(GetTabPage2(Me), True)
        '
        'TabControl1
        '
        AddToControlCollection(GetControlCollection(GetTabControl1(Me)), GetTabPage1(Me))
        AddToControlCollection(GetControlCollection(GetTabControl1(Me)), GetTabPage2(Me))
        SetControlDock(GetTabControl1(Me), System.Windows.Forms.DockStyle.Fill)
        SetControlName(GetTabControl1(Me), "TabControl1")
        SetTabControlSelectedIndex(GetTabControl1(Me), 0)
        SetControlTabIndex(GetTabControl1(Me), 0)
        '
        'StatusStrip1, StatusBar1
        '
        AddToolStripItems(GetToolStripItems(GetStatusStrip1(Me)), New System.Windows.Forms.ToolStripItem() {Me.StatusBar1})
        SetControlName(GetStatusStrip1(Me), "StatusStrip1")
        SetControlTabIndex(GetStatusStrip1(Me), 1)
        SetToolStripItemName(Me.StatusBar1, "StatusBar1")
        '
        'NotifyIcon1: shows the form's icon while CheckBox1 is checked
        '
        Me.NotifyIcon1.Visible = True
        '
        'Form1
        '
        SetContainerAutoScaleDimensions(Me, New System.Drawing.SizeF(6.0!, 12.0!))
        Me.ClientSize = New System.Drawing.Size(476, 400)
        AddToControlCollection(GetControlCollection(Me), GetTabControl1(Me))
        AddToControlCollection(GetControlCollection(Me), GetStatusStrip1(Me))
        SetControlName(Me, "Form1")
        SetControlText(Me, "局域网电脑硬件搜集管理 客户端")
        AddHandler Me.Load, AddressOf Form1_Load
        AddHandler Me.Disposed, AddressOf Form1_Disposed
        AddHandler Me.FormClosing, AddressOf disp
        AddHandler Me.Button1.Click, AddressOf Button1_Click
        AddHandler Me.Button2.Click, AddressOf Button2_Click
        AddHandler Me.Button3.Click, AddressOf Button3_Click
        AddHandler Me.CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged
        AddHandler Me.StatusStrip1.ItemClicked, AddressOf StatusStrip1_ItemClicked
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
