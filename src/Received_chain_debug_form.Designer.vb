<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Received_chain_debug_form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.BTN_load_BY1_BY2 = New System.Windows.Forms.Button()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.CB_B6_0 = New System.Windows.Forms.CheckBox()
        Me.CB_B6_1 = New System.Windows.Forms.CheckBox()
        Me.CB_B6_2 = New System.Windows.Forms.CheckBox()
        Me.CB_B6_3 = New System.Windows.Forms.CheckBox()
        Me.CB_B6_4 = New System.Windows.Forms.CheckBox()
        Me.CB_B6_5 = New System.Windows.Forms.CheckBox()
        Me.CB_B6_6 = New System.Windows.Forms.CheckBox()
        Me.CB_B6_7 = New System.Windows.Forms.CheckBox()
        Me.CB_B5_0 = New System.Windows.Forms.CheckBox()
        Me.CB_B5_1 = New System.Windows.Forms.CheckBox()
        Me.CB_B5_2 = New System.Windows.Forms.CheckBox()
        Me.CB_B5_3 = New System.Windows.Forms.CheckBox()
        Me.CB_B5_4 = New System.Windows.Forms.CheckBox()
        Me.CB_B5_5 = New System.Windows.Forms.CheckBox()
        Me.CB_B5_6 = New System.Windows.Forms.CheckBox()
        Me.CB_B5_7 = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Command_byte1 = New System.Windows.Forms.TextBox()
        Me.txt_Command_byte8 = New System.Windows.Forms.TextBox()
        Me.txt_Command_byte7 = New System.Windows.Forms.TextBox()
        Me.txt_Command_byte6 = New System.Windows.Forms.TextBox()
        Me.txt_Command_byte5 = New System.Windows.Forms.TextBox()
        Me.txt_Command_byte4 = New System.Windows.Forms.TextBox()
        Me.txt_Command_byte3 = New System.Windows.Forms.TextBox()
        Me.txt_Command_byte2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnSend_Command = New System.Windows.Forms.Button()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape8 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape4 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tool to inject packets into the recive chain"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.BTN_load_BY1_BY2)
        Me.GroupBox4.Controls.Add(Me.Label68)
        Me.GroupBox4.Controls.Add(Me.Label67)
        Me.GroupBox4.Controls.Add(Me.CB_B6_0)
        Me.GroupBox4.Controls.Add(Me.CB_B6_1)
        Me.GroupBox4.Controls.Add(Me.CB_B6_2)
        Me.GroupBox4.Controls.Add(Me.CB_B6_3)
        Me.GroupBox4.Controls.Add(Me.CB_B6_4)
        Me.GroupBox4.Controls.Add(Me.CB_B6_5)
        Me.GroupBox4.Controls.Add(Me.CB_B6_6)
        Me.GroupBox4.Controls.Add(Me.CB_B6_7)
        Me.GroupBox4.Controls.Add(Me.CB_B5_0)
        Me.GroupBox4.Controls.Add(Me.CB_B5_1)
        Me.GroupBox4.Controls.Add(Me.CB_B5_2)
        Me.GroupBox4.Controls.Add(Me.CB_B5_3)
        Me.GroupBox4.Controls.Add(Me.CB_B5_4)
        Me.GroupBox4.Controls.Add(Me.CB_B5_5)
        Me.GroupBox4.Controls.Add(Me.CB_B5_6)
        Me.GroupBox4.Controls.Add(Me.CB_B5_7)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.Panel1)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.btnSend_Command)
        Me.GroupBox4.Controls.Add(Me.ShapeContainer1)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 36)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(709, 149)
        Me.GroupBox4.TabIndex = 48
        Me.GroupBox4.TabStop = False
        '
        'BTN_load_BY1_BY2
        '
        Me.BTN_load_BY1_BY2.Location = New System.Drawing.Point(589, 109)
        Me.BTN_load_BY1_BY2.Name = "BTN_load_BY1_BY2"
        Me.BTN_load_BY1_BY2.Size = New System.Drawing.Size(91, 23)
        Me.BTN_load_BY1_BY2.TabIndex = 65
        Me.BTN_load_BY1_BY2.Text = "Load BY2 BY1"
        Me.BTN_load_BY1_BY2.UseVisualStyleBackColor = True
        '
        'Label68
        '
        Me.Label68.AutoSize = False
        Me.Label68.Location = New System.Drawing.Point(30, 116)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(120, 13)
        Me.Label68.TabIndex = 63
        Me.Label68.Text = "BY2 . Byte 5 . High byte"
        '
        'Label67
        '
        Me.Label67.AutoSize = False
        Me.Label67.Location = New System.Drawing.Point(303, 114)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(118, 13)
        Me.Label67.TabIndex = 58
        Me.Label67.Text = "BY1 . Byte 6 . Low byte"
        '
        'CB_B6_0
        '
        Me.CB_B6_0.AutoSize = False
        Me.CB_B6_0.Location = New System.Drawing.Point(543, 114)
        Me.CB_B6_0.Name = "CB_B6_0"
        Me.CB_B6_0.Size = New System.Drawing.Size(15, 14)
        Me.CB_B6_0.TabIndex = 62
        Me.CB_B6_0.UseVisualStyleBackColor = True
        '
        'CB_B6_1
        '
        Me.CB_B6_1.AutoSize = False
        Me.CB_B6_1.Location = New System.Drawing.Point(526, 114)
        Me.CB_B6_1.Name = "CB_B6_1"
        Me.CB_B6_1.Size = New System.Drawing.Size(15, 14)
        Me.CB_B6_1.TabIndex = 61
        Me.CB_B6_1.UseVisualStyleBackColor = True
        '
        'CB_B6_2
        '
        Me.CB_B6_2.AutoSize = False
        Me.CB_B6_2.Location = New System.Drawing.Point(509, 114)
        Me.CB_B6_2.Name = "CB_B6_2"
        Me.CB_B6_2.Size = New System.Drawing.Size(15, 14)
        Me.CB_B6_2.TabIndex = 60
        Me.CB_B6_2.UseVisualStyleBackColor = True
        '
        'CB_B6_3
        '
        Me.CB_B6_3.AutoSize = False
        Me.CB_B6_3.Location = New System.Drawing.Point(491, 114)
        Me.CB_B6_3.Name = "CB_B6_3"
        Me.CB_B6_3.Size = New System.Drawing.Size(15, 14)
        Me.CB_B6_3.TabIndex = 59
        Me.CB_B6_3.UseVisualStyleBackColor = True
        '
        'CB_B6_4
        '
        Me.CB_B6_4.AutoSize = False
        Me.CB_B6_4.Location = New System.Drawing.Point(474, 114)
        Me.CB_B6_4.Name = "CB_B6_4"
        Me.CB_B6_4.Size = New System.Drawing.Size(15, 14)
        Me.CB_B6_4.TabIndex = 58
        Me.CB_B6_4.UseVisualStyleBackColor = True
        '
        'CB_B6_5
        '
        Me.CB_B6_5.AutoSize = False
        Me.CB_B6_5.Location = New System.Drawing.Point(456, 114)
        Me.CB_B6_5.Name = "CB_B6_5"
        Me.CB_B6_5.Size = New System.Drawing.Size(15, 14)
        Me.CB_B6_5.TabIndex = 57
        Me.CB_B6_5.UseVisualStyleBackColor = True
        '
        'CB_B6_6
        '
        Me.CB_B6_6.AutoSize = False
        Me.CB_B6_6.Location = New System.Drawing.Point(439, 114)
        Me.CB_B6_6.Name = "CB_B6_6"
        Me.CB_B6_6.Size = New System.Drawing.Size(15, 14)
        Me.CB_B6_6.TabIndex = 56
        Me.CB_B6_6.UseVisualStyleBackColor = True
        '
        'CB_B6_7
        '
        Me.CB_B6_7.AutoSize = False
        Me.CB_B6_7.Location = New System.Drawing.Point(421, 114)
        Me.CB_B6_7.Name = "CB_B6_7"
        Me.CB_B6_7.Size = New System.Drawing.Size(15, 14)
        Me.CB_B6_7.TabIndex = 55
        Me.CB_B6_7.UseVisualStyleBackColor = True
        '
        'CB_B5_0
        '
        Me.CB_B5_0.AutoSize = False
        Me.CB_B5_0.Location = New System.Drawing.Point(272, 115)
        Me.CB_B5_0.Name = "CB_B5_0"
        Me.CB_B5_0.Size = New System.Drawing.Size(15, 14)
        Me.CB_B5_0.TabIndex = 54
        Me.CB_B5_0.UseVisualStyleBackColor = True
        '
        'CB_B5_1
        '
        Me.CB_B5_1.AutoSize = False
        Me.CB_B5_1.Location = New System.Drawing.Point(254, 115)
        Me.CB_B5_1.Name = "CB_B5_1"
        Me.CB_B5_1.Size = New System.Drawing.Size(15, 14)
        Me.CB_B5_1.TabIndex = 53
        Me.CB_B5_1.UseVisualStyleBackColor = True
        '
        'CB_B5_2
        '
        Me.CB_B5_2.AutoSize = False
        Me.CB_B5_2.Location = New System.Drawing.Point(237, 115)
        Me.CB_B5_2.Name = "CB_B5_2"
        Me.CB_B5_2.Size = New System.Drawing.Size(15, 14)
        Me.CB_B5_2.TabIndex = 52
        Me.CB_B5_2.UseVisualStyleBackColor = True
        '
        'CB_B5_3
        '
        Me.CB_B5_3.AutoSize = False
        Me.CB_B5_3.Location = New System.Drawing.Point(220, 115)
        Me.CB_B5_3.Name = "CB_B5_3"
        Me.CB_B5_3.Size = New System.Drawing.Size(15, 14)
        Me.CB_B5_3.TabIndex = 51
        Me.CB_B5_3.UseVisualStyleBackColor = True
        '
        'CB_B5_4
        '
        Me.CB_B5_4.AutoSize = False
        Me.CB_B5_4.Location = New System.Drawing.Point(204, 115)
        Me.CB_B5_4.Name = "CB_B5_4"
        Me.CB_B5_4.Size = New System.Drawing.Size(15, 14)
        Me.CB_B5_4.TabIndex = 50
        Me.CB_B5_4.UseVisualStyleBackColor = True
        '
        'CB_B5_5
        '
        Me.CB_B5_5.AutoSize = False
        Me.CB_B5_5.Location = New System.Drawing.Point(188, 115)
        Me.CB_B5_5.Name = "CB_B5_5"
        Me.CB_B5_5.Size = New System.Drawing.Size(15, 14)
        Me.CB_B5_5.TabIndex = 49
        Me.CB_B5_5.UseVisualStyleBackColor = True
        '
        'CB_B5_6
        '
        Me.CB_B5_6.AutoSize = False
        Me.CB_B5_6.Location = New System.Drawing.Point(172, 115)
        Me.CB_B5_6.Name = "CB_B5_6"
        Me.CB_B5_6.Size = New System.Drawing.Size(15, 14)
        Me.CB_B5_6.TabIndex = 48
        Me.CB_B5_6.UseVisualStyleBackColor = True
        '
        'CB_B5_7
        '
        Me.CB_B5_7.AutoSize = False
        Me.CB_B5_7.Location = New System.Drawing.Point(156, 115)
        Me.CB_B5_7.Name = "CB_B5_7"
        Me.CB_B5_7.Size = New System.Drawing.Size(15, 14)
        Me.CB_B5_7.TabIndex = 47
        Me.CB_B5_7.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = False
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(486, 29)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(204, 13)
        Me.Label22.TabIndex = 45
        Me.Label22.Text = "CRC16 is Modus is calculated for the user"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.txt_Command_byte1)
        Me.Panel1.Controls.Add(Me.txt_Command_byte8)
        Me.Panel1.Controls.Add(Me.txt_Command_byte7)
        Me.Panel1.Controls.Add(Me.txt_Command_byte6)
        Me.Panel1.Controls.Add(Me.txt_Command_byte5)
        Me.Panel1.Controls.Add(Me.txt_Command_byte4)
        Me.Panel1.Controls.Add(Me.txt_Command_byte3)
        Me.Panel1.Controls.Add(Me.txt_Command_byte2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(151, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(320, 75)
        Me.Panel1.TabIndex = 36
        '
        'Label25
        '
        Me.Label25.AutoSize = False
        Me.Label25.Location = New System.Drawing.Point(234, 19)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(27, 13)
        Me.Label25.TabIndex = 57
        Me.Label25.Text = "BY2"
        '
        'Label24
        '
        Me.Label24.AutoSize = False
        Me.Label24.Location = New System.Drawing.Point(267, 19)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(27, 13)
        Me.Label24.TabIndex = 56
        Me.Label24.Text = "BY1"
        '
        'Label23
        '
        Me.Label23.AutoSize = False
        Me.Label23.Location = New System.Drawing.Point(192, 19)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(27, 13)
        Me.Label23.TabIndex = 55
        Me.Label23.Text = "BY1"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(266, 58)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "LSB"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(93, 58)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(128, 13)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "All in HEX 2 digit numbers"
        '
        'Label8
        '
        Me.Label8.AutoSize = False
        Me.Label8.Location = New System.Drawing.Point(239, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "CRC16"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(159, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(27, 13)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "BY2"
        '
        'Label15
        '
        Me.Label15.AutoSize = False
        Me.Label15.Location = New System.Drawing.Point(164, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 13)
        Me.Label15.TabIndex = 48
        Me.Label15.Text = "PAYLOAD"
        '
        'Label9
        '
        Me.Label9.AutoSize = False
        Me.Label9.Location = New System.Drawing.Point(13, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(30, 13)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "MSB"
        '
        'Label21
        '
        Me.Label21.AutoSize = False
        Me.Label21.Location = New System.Drawing.Point(94, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(59, 13)
        Me.Label21.TabIndex = 54
        Me.Label21.Text = "ADDRESS"
        '
        'Label16
        '
        Me.Label16.AutoSize = False
        Me.Label16.Location = New System.Drawing.Point(94, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 13)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "TABLE"
        '
        'Label17
        '
        Me.Label17.AutoSize = False
        Me.Label17.Location = New System.Drawing.Point(53, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(30, 13)
        Me.Label17.TabIndex = 50
        Me.Label17.Text = "ADD"
        '
        'Label18
        '
        Me.Label18.AutoSize = False
        Me.Label18.Location = New System.Drawing.Point(53, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(30, 13)
        Me.Label18.TabIndex = 51
        Me.Label18.Text = "REG"
        '
        'Label20
        '
        Me.Label20.AutoSize = False
        Me.Label20.Location = New System.Drawing.Point(13, 19)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(30, 13)
        Me.Label20.TabIndex = 53
        Me.Label20.Text = "ADD"
        '
        'txt_Command_byte1
        '
        Me.txt_Command_byte1.Location = New System.Drawing.Point(13, 35)
        Me.txt_Command_byte1.Name = "txt_Command_byte1"
        Me.txt_Command_byte1.ReadOnly = True
        Me.txt_Command_byte1.Size = New System.Drawing.Size(29, 20)
        Me.txt_Command_byte1.TabIndex = 23
        Me.txt_Command_byte1.Text = "01"
        '
        'txt_Command_byte8
        '
        Me.txt_Command_byte8.Location = New System.Drawing.Point(266, 35)
        Me.txt_Command_byte8.Name = "txt_Command_byte8"
        Me.txt_Command_byte8.ReadOnly = True
        Me.txt_Command_byte8.Size = New System.Drawing.Size(29, 20)
        Me.txt_Command_byte8.TabIndex = 30
        '
        'txt_Command_byte7
        '
        Me.txt_Command_byte7.Location = New System.Drawing.Point(229, 35)
        Me.txt_Command_byte7.Name = "txt_Command_byte7"
        Me.txt_Command_byte7.ReadOnly = True
        Me.txt_Command_byte7.Size = New System.Drawing.Size(29, 20)
        Me.txt_Command_byte7.TabIndex = 31
        '
        'txt_Command_byte6
        '
        Me.txt_Command_byte6.Location = New System.Drawing.Point(194, 35)
        Me.txt_Command_byte6.Name = "txt_Command_byte6"
        Me.txt_Command_byte6.Size = New System.Drawing.Size(29, 20)
        Me.txt_Command_byte6.TabIndex = 32
        Me.txt_Command_byte6.Text = "FF"
        '
        'txt_Command_byte5
        '
        Me.txt_Command_byte5.Location = New System.Drawing.Point(159, 35)
        Me.txt_Command_byte5.Name = "txt_Command_byte5"
        Me.txt_Command_byte5.Size = New System.Drawing.Size(29, 20)
        Me.txt_Command_byte5.TabIndex = 33
        Me.txt_Command_byte5.Text = "FA"
        '
        'txt_Command_byte4
        '
        Me.txt_Command_byte4.Location = New System.Drawing.Point(124, 35)
        Me.txt_Command_byte4.Name = "txt_Command_byte4"
        Me.txt_Command_byte4.Size = New System.Drawing.Size(29, 20)
        Me.txt_Command_byte4.TabIndex = 34
        Me.txt_Command_byte4.Text = "02"
        '
        'txt_Command_byte3
        '
        Me.txt_Command_byte3.Location = New System.Drawing.Point(89, 35)
        Me.txt_Command_byte3.Name = "txt_Command_byte3"
        Me.txt_Command_byte3.Size = New System.Drawing.Size(29, 20)
        Me.txt_Command_byte3.TabIndex = 35
        Me.txt_Command_byte3.Text = "11"
        '
        'txt_Command_byte2
        '
        Me.txt_Command_byte2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Command_byte2.Location = New System.Drawing.Point(56, 35)
        Me.txt_Command_byte2.Name = "txt_Command_byte2"
        Me.txt_Command_byte2.Size = New System.Drawing.Size(27, 20)
        Me.txt_Command_byte2.TabIndex = 26
        Me.txt_Command_byte2.Text = "41"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = False
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(4, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "RS485 "
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(486, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(111, 13)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "One Packet = 8 Bytes"
        '
        'btnSend_Command
        '
        Me.btnSend_Command.Location = New System.Drawing.Point(7, 19)
        Me.btnSend_Command.Name = "btnSend_Command"
        Me.btnSend_Command.Size = New System.Drawing.Size(138, 23)
        Me.btnSend_Command.TabIndex = 38
        Me.btnSend_Command.Text = "Send Command String"
        Me.btnSend_Command.UseVisualStyleBackColor = True
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape8, Me.RectangleShape4})
        Me.ShapeContainer1.Size = New System.Drawing.Size(703, 130)
        Me.ShapeContainer1.TabIndex = 64
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape8
        '
        Me.RectangleShape8.Location = New System.Drawing.Point(299, 90)
        Me.RectangleShape8.Name = "RectangleShape8"
        Me.RectangleShape8.Size = New System.Drawing.Size(262, 28)
        '
        'RectangleShape4
        '
        Me.RectangleShape4.Location = New System.Drawing.Point(26, 90)
        Me.RectangleShape4.Name = "RectangleShape4"
        Me.RectangleShape4.Size = New System.Drawing.Size(271, 28)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(642, 191)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 49
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Received_chain_debug_form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(721, 217)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Received_chain_debug_form"
        Me.Text = "Received_chain_debug_form"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents BTN_load_BY1_BY2 As Button
    Friend WithEvents Label68 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents CB_B6_0 As CheckBox
    Friend WithEvents CB_B6_1 As CheckBox
    Friend WithEvents CB_B6_2 As CheckBox
    Friend WithEvents CB_B6_3 As CheckBox
    Friend WithEvents CB_B6_4 As CheckBox
    Friend WithEvents CB_B6_5 As CheckBox
    Friend WithEvents CB_B6_6 As CheckBox
    Friend WithEvents CB_B6_7 As CheckBox
    Friend WithEvents CB_B5_0 As CheckBox
    Friend WithEvents CB_B5_1 As CheckBox
    Friend WithEvents CB_B5_2 As CheckBox
    Friend WithEvents CB_B5_3 As CheckBox
    Friend WithEvents CB_B5_4 As CheckBox
    Friend WithEvents CB_B5_5 As CheckBox
    Friend WithEvents CB_B5_6 As CheckBox
    Friend WithEvents CB_B5_7 As CheckBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label25 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents txt_Command_byte1 As TextBox
    Friend WithEvents txt_Command_byte8 As TextBox
    Friend WithEvents txt_Command_byte7 As TextBox
    Friend WithEvents txt_Command_byte6 As TextBox
    Friend WithEvents txt_Command_byte5 As TextBox
    Friend WithEvents txt_Command_byte4 As TextBox
    Friend WithEvents txt_Command_byte3 As TextBox
    Friend WithEvents txt_Command_byte2 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents btnSend_Command As Button
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape8 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape4 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Button1 As Button
End Class
