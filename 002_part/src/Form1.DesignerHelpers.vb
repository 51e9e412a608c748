Imports System.Net.Sockets
Imports System.Management
Imports System.Net
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic.FileIO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The helpers below all take Object and use DirectCast, so a wrong runtime type throws
    ''' InvalidCastException. Nothing passes the cast but fails on the member access with
    ''' NullReferenceException. NoInlining keeps each helper as its own stack frame, so a failure
    ''' shows the helper's name.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetParserEndOfData(ByVal e As Object) As Boolean
        ' EndOfData is True once only blank or comment lines remain, so a file of empty lines
        ' reads as already finished.
        Return DirectCast(e, TextFieldParser).EndOfData
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ParseIPAddress(ByVal e As Object) As Object
        ' Invalid text throws FormatException, and Nothing throws ArgumentNullException. Both IPv4
        ' and IPv6 text are accepted. Dotted forms with fewer parts are padded, so "10.1" parses
        ' as 10.0.0.1.
        Return IPAddress.Parse(DirectCast(e, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function StringToInteger(ByVal e As Object) As Integer
        ' CInt on a string goes through the VB conversion rules. "42" gives 42, and fractions
        ' round to even, so "2.5" gives 2 and "3.5" gives 4. Non-numeric text throws
        ' InvalidCastException, and values beyond Integer range throw OverflowException.
        Return CInt(DirectCast(e, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetClientStream(ByVal e As Object) As Object
        ' Throws InvalidOperationException unless the client is connected. The stream belongs to
        ' the TcpClient, so closing the client also ends the stream.
        Return DirectCast(e, TcpClient).GetStream()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetButton1(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Button1
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTabPage2(ByVal e As Object) As Object
        Return DirectCast(e, Form1).TabPage2
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlParent(ByVal e As Object, ByVal o As Object)
        ' Setting Parent removes the control from its previous parent's Controls and appends it to
        ' the new one. Nothing detaches it.
        DirectCast(e, System.Windows.Forms.Control).Parent = DirectCast(o, System.Windows.Forms.Control)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTabControl1(ByVal e As Object) As Object
        Return DirectCast(e, Form1).TabControl1
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTypeOfHandle(ByVal e As RuntimeTypeHandle) As Type
        ' A default (empty) RuntimeTypeHandle yields Nothing rather than throwing.
        Return Type.GetTypeFromHandle(e)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetButton1(ByVal e As Object, ByVal o As Object)
        ' Assigning here rebinds the WithEvents field, which also moves event handlers (see the
        ' field declarations).
        DirectCast(e, Form1).Button1 = DirectCast(o, System.Windows.Forms.Button)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox1(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox1 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel1(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label1 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel2(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label2 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox2(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox2 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel3(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label3 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox3(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox3 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel4(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label4 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox4(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox4 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel5(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label5 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox5(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox5 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel6(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label6 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox6(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox6 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel7(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label7 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox7(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox7 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel8(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label8 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox8(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox8 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel9(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label9 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox9(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox9 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel10(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label10 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox10(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox10 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel11(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label11 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox11(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox11 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel12(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label12 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox12(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox12 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetButton3(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Button3 = DirectCast(o, System.Windows.Forms.Button)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox13(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox13 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel13(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label13 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetStatusStrip1(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).StatusStrip1 = DirectCast(o, System.Windows.Forms.StatusStrip)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetStatusBar1(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).StatusBar1 = DirectCast(o, System.Windows.Forms.ToolStripStatusLabel)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox14(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox14 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel14(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label14 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel15(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label15 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel16(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label16 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTabControl1(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TabControl1 = DirectCast(o, System.Windows.Forms.TabControl)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTabPage1(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TabPage1 = DirectCast(o, System.Windows.Forms.TabPage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox18(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox18 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel20(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label20 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox17(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox17 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel19(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label19 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel18(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label18 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabel17(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Label17 = DirectCast(o, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox16(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox16 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetButton2(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).Button2 = DirectCast(o, System.Windows.Forms.Button)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCheckBox1(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).CheckBox1 = DirectCast(o, System.Windows.Forms.CheckBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTabPage2(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TabPage2 = DirectCast(o, System.Windows.Forms.TabPage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBox15(ByVal e As Object, ByVal o As Object)
        DirectCast(e, Form1).TextBox15 = DirectCast(o, System.Windows.Forms.TextBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetStatusStrip1(ByVal e As Object) As Object
        Return DirectCast(e, Form1).StatusStrip1
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SuspendLayoutOfControl(ByVal e As Object)
        ' Layout suspension is counted, so every SuspendLayout needs a matching ResumeLayout on
        ' the same control. Without it, layout stays frozen and AutoScale is never applied.
        DirectCast(e, System.Windows.Forms.Control).SuspendLayout()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTabPage1(ByVal e As Object) As Object
        Return DirectCast(e, Form1).TabPage1
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SuspendLayoutOfPage(ByVal e As Object)
        ' This does the same as SuspendLayoutOfControl and has the same pairing rule with
        ' ResumeLayout.
        DirectCast(e, System.Windows.Forms.Control).SuspendLayout()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSystemControlColor() As System.Drawing.Color
        ' This is a theme-bound system color, not a fixed RGB value, so it follows the user's
        ' Windows color scheme.
        Return System.Drawing.SystemColors.Control
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetButtonBackColor(ByVal e As Object, ByVal o As System.Drawing.Color)
        ' The cast is to ButtonBase, so this works for Button, CheckBox and RadioButton alike.
        ' Visual styles can override the colour while UseVisualStyleBackColor is True.
        DirectCast(e, System.Windows.Forms.ButtonBase).BackColor = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDefaultCursor() As Object
        Return System.Windows.Forms.Cursors.Default
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlCursor(ByVal e As Object, ByVal o As Object)
        DirectCast(e, System.Windows.Forms.Control).Cursor = DirectCast(o, System.Windows.Forms.Cursor)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetButtonFlatStyle(ByVal e As Object, ByVal o As System.Windows.Forms.FlatStyle)
        ' FlatStyle decides which appearance properties take effect. Colors set while the style is
        ' System are drawn by the OS instead.
        DirectCast(e, System.Windows.Forms.ButtonBase).FlatStyle = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlLocation(ByVal e As Object, ByVal o As System.Drawing.Point)
        ' Location has no lasting effect on a control whose Dock is not None, because the parent
        ' recomputes its bounds.
        DirectCast(e, System.Windows.Forms.Control).Location = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlName(ByVal e As Object, ByVal o As Object)
        ' Name is what Controls.Find and the string indexer of ControlCollection look up.
        ' Duplicate names are not rejected, and a lookup returns the first match.
        DirectCast(e, System.Windows.Forms.Control).Name = DirectCast(o, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlSize(ByVal e As Object, ByVal o As System.Drawing.Size)
        ' For a control with AutoSize set to True, the size from the content replaces this value.
        DirectCast(e, System.Windows.Forms.Control).Size = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlTabIndex(ByVal e As Object, ByVal o As Integer)
        ' TabIndex orders keyboard focus among siblings of one parent only. Equal values fall back
        ' to z-order.
        DirectCast(e, System.Windows.Forms.Control).TabIndex = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetButtonText(ByVal e As Object, ByVal o As Object)
        DirectCast(e, System.Windows.Forms.ButtonBase).Text = DirectCast(o, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetButtonUseVisualStyleBackColor(ByVal e As Object, ByVal o As Boolean)
        ' While True, the button background comes from the visual style, and BackColor is not used
        ' for it.
        DirectCast(e, System.Windows.Forms.ButtonBase).UseVisualStyleBackColor = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBoxReadOnly(ByVal e As Object, ByVal o As Boolean)
        ' ReadOnly blocks user edits only. Text assigned from code still changes.
        DirectCast(e, System.Windows.Forms.TextBoxBase).ReadOnly = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel1(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label1
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabelAutoSize(ByVal e As Object, ByVal o As Boolean)
        ' With AutoSize True, a Label sizes itself to its text. Any Size set before or after is
        ' replaced whenever the text or font changes.
        DirectCast(e, System.Windows.Forms.Label).AutoSize = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLabelText(ByVal e As Object, ByVal o As Object)
        ' Nothing is accepted and shows as an empty label.
        DirectCast(e, System.Windows.Forms.Label).Text = DirectCast(o, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel2(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label2
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel3(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label3
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel4(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label4
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel5(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label5
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel6(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label6
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel7(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label7
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel8(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label8
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel9(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label9
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel10(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label10
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel11(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label11
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel12(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label12
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlVisible(ByVal e As Object, ByVal o As Boolean)
        ' Reading Visible returns False while any ancestor is hidden, even after True was assigned
        ' here.
        DirectCast(e, System.Windows.Forms.Control).Visible = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel13(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label13
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetToolStripItems(ByVal e As Object) As Object
        Return DirectCast(e, System.Windows.Forms.ToolStrip).Items
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub AddToolStripItems(ByVal e As Object, ByVal o As Object)
        ' The array is added in order, so its order is the left-to-right order on the strip. A
        ' Nothing array throws ArgumentNullException.
        DirectCast(e, System.Windows.Forms.ToolStripItemCollection).AddRange(DirectCast(o, System.Windows.Forms.ToolStripItem()))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlText(ByVal e As Object, ByVal o As Object)
        DirectCast(e, System.Windows.Forms.Control).Text = DirectCast(o, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetToolStripItemName(ByVal e As Object, ByVal o As Object)
        DirectCast(e, System.Windows.Forms.ToolStripItem).Name = DirectCast(o, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetToolStripItemSize(ByVal e As Object, ByVal o As System.Drawing.Size)
        ' On a StatusStrip, a label with Spring set ignores this width and takes the remaining
        ' space.
        DirectCast(e, System.Windows.Forms.ToolStripItem).Size = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel14(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label14
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel15(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label15
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRedColor() As System.Drawing.Color
        Return System.Drawing.Color.Red
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlForeColor(ByVal e As Object, ByVal o As System.Drawing.Color)
        ' Child controls that never set their own ForeColor inherit this value from their parent.
        DirectCast(e, System.Windows.Forms.Control).ForeColor = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel16(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label16
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetControlCollection(ByVal e As Object) As Object
        Return DirectCast(e, System.Windows.Forms.Control).Controls
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub AddToControlCollection(ByVal e As Object, ByVal o As Object)
        ' Adding a control that already has a parent moves it, because a control can sit in only
        ' one collection at a time. Adding it again to the same collection does not duplicate it.
        DirectCast(e, System.Windows.Forms.Control.ControlCollection).Add(DirectCast(o, System.Windows.Forms.Control))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlDock(ByVal e As Object, ByVal o As System.Windows.Forms.DockStyle)
        ' Docked controls are laid out in reverse z-order. The last one added docks first, so
        ' adding them in a different order changes which one gets the edge.
        DirectCast(e, System.Windows.Forms.Control).Dock = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTabControlSelectedIndex(ByVal e As Object, ByVal o As Integer)
        ' Values below -1 throw ArgumentOutOfRangeException. -1 means no page is selected.
        DirectCast(e, System.Windows.Forms.TabControl).SelectedIndex = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel20(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label20
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel19(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label19
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel18(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label18
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLabel17(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Label17
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetButton2(ByVal e As Object) As Object
        Return DirectCast(e, Form1).Button2
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTabPageLocation(ByVal e As Object, ByVal o As System.Drawing.Point)
        ' A TabControl positions its pages itself, so this value is replaced once the page belongs
        ' to a TabControl.
        DirectCast(e, System.Windows.Forms.TabPage).Location = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlPadding(ByVal e As Object, ByVal o As System.Windows.Forms.Padding)
        ' Padding moves child controls inward only when they are docked or laid out by the
        ' container.
        DirectCast(e, System.Windows.Forms.Control).Padding = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTabPageTabIndex(ByVal e As Object, ByVal o As Integer)
        DirectCast(e, System.Windows.Forms.TabPage).TabIndex = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTabPageText(ByVal e As Object, ByVal o As Object)
        DirectCast(e, System.Windows.Forms.TabPage).Text = DirectCast(o, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTabPageUseVisualStyleBackColor(ByVal e As Object, ByVal o As Boolean)
        ' When True, the page background is drawn by the visual style rather than BackColor.
        DirectCast(e, System.Windows.Forms.TabPage).UseVisualStyleBackColor = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetButtonAutoSize(ByVal e As Object, ByVal o As Boolean)
        ' With AutoSize True, the button grows to fit its text, and an explicit Size is only a
        ' lower bound.
        DirectCast(e, System.Windows.Forms.ButtonBase).AutoSize = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBoxMaxLength(ByVal e As Object, ByVal o As Integer)
        ' Negative values throw ArgumentOutOfRangeException. The limit applies to typing and
        ' pasting only, so text assigned from code can be longer.
        DirectCast(e, System.Windows.Forms.TextBoxBase).MaxLength = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBoxMultiline(ByVal e As Object, ByVal o As Boolean)
        DirectCast(e, System.Windows.Forms.TextBox).Multiline = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTextBoxScrollBars(ByVal e As Object, ByVal o As System.Windows.Forms.ScrollBars)
        ' Scroll bars appear only when Multiline is True. A horizontal bar also needs WordWrap
        ' turned off.
        DirectCast(e, System.Windows.Forms.TextBox).ScrollBars = o
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetContainerAutoScaleDimensions(ByVal e As Object, ByVal o As System.Drawing.SizeF)
        ' This records the measurement the layout was designed for. When AutoScaleMode is Font and
        ' the current measurement differs, sizes scale by the ratio, for example (6, 13) at design
        ' against (9, 13) at run time widens controls by 1.5. Scaling happens at ResumeLayout, so
        ' this must be set before that call.
        DirectCast(e, System.Windows.Forms.ContainerControl).AutoScaleDimensions = o
    End Sub

End Class
