<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Set_graphics_colours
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.RB_BM_brown = New System.Windows.Forms.RadioButton()
        Me.RB_BM_black = New System.Windows.Forms.RadioButton()
        Me.RB_BM_blue = New System.Windows.Forms.RadioButton()
        Me.RB_BM_green = New System.Windows.Forms.RadioButton()
        Me.RB_BM_yellow = New System.Windows.Forms.RadioButton()
        Me.RB_BM_Orange = New System.Windows.Forms.RadioButton()
        Me.RB_BM_red = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.RB_BM_BR_brown = New System.Windows.Forms.RadioButton()
        Me.RB_BM_BR_Black = New System.Windows.Forms.RadioButton()
        Me.RB_BM_BR_Blue = New System.Windows.Forms.RadioButton()
        Me.RB_BM_BR_Green = New System.Windows.Forms.RadioButton()
        Me.RB_BM_BR_Yellow = New System.Windows.Forms.RadioButton()
        Me.RB_BM_BR_Orange = New System.Windows.Forms.RadioButton()
        Me.RB_BM_BR_RED = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.RB_BM_Blk_brown = New System.Windows.Forms.RadioButton()
        Me.RB_BM_Blk_black = New System.Windows.Forms.RadioButton()
        Me.RB_BM_Blk_blue = New System.Windows.Forms.RadioButton()
        Me.RB_BM_Blk_green = New System.Windows.Forms.RadioButton()
        Me.RB_BM_Blk_yellow = New System.Windows.Forms.RadioButton()
        Me.RB_BM_Blk_orange = New System.Windows.Forms.RadioButton()
        Me.RB_BM_Blk_red = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_set_colour_close_form = New System.Windows.Forms.Button()
        Me.BTN_default_colours = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(444, 275)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.RB_BM_brown, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.RB_BM_black, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.RB_BM_blue, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.RB_BM_green, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.RB_BM_yellow, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.RB_BM_Orange, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.RB_BM_red, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 8
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(141, 269)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'RB_BM_brown
        '
        Me.RB_BM_brown.AutoSize = True
        Me.RB_BM_brown.ForeColor = System.Drawing.Color.Brown
        Me.RB_BM_brown.Location = New System.Drawing.Point(3, 234)
        Me.RB_BM_brown.Name = "RB_BM_brown"
        Me.RB_BM_brown.Size = New System.Drawing.Size(55, 17)
        Me.RB_BM_brown.TabIndex = 7
        Me.RB_BM_brown.TabStop = True
        Me.RB_BM_brown.Text = "Brown"
        Me.RB_BM_brown.UseVisualStyleBackColor = True
        '
        'RB_BM_black
        '
        Me.RB_BM_black.AutoSize = True
        Me.RB_BM_black.ForeColor = System.Drawing.Color.Black
        Me.RB_BM_black.Location = New System.Drawing.Point(3, 201)
        Me.RB_BM_black.Name = "RB_BM_black"
        Me.RB_BM_black.Size = New System.Drawing.Size(52, 17)
        Me.RB_BM_black.TabIndex = 6
        Me.RB_BM_black.TabStop = True
        Me.RB_BM_black.Text = "Black"
        Me.RB_BM_black.UseVisualStyleBackColor = True
        '
        'RB_BM_blue
        '
        Me.RB_BM_blue.AutoSize = True
        Me.RB_BM_blue.ForeColor = System.Drawing.Color.Blue
        Me.RB_BM_blue.Location = New System.Drawing.Point(3, 168)
        Me.RB_BM_blue.Name = "RB_BM_blue"
        Me.RB_BM_blue.Size = New System.Drawing.Size(46, 17)
        Me.RB_BM_blue.TabIndex = 5
        Me.RB_BM_blue.TabStop = True
        Me.RB_BM_blue.Text = "Blue"
        Me.RB_BM_blue.UseVisualStyleBackColor = True
        '
        'RB_BM_green
        '
        Me.RB_BM_green.AutoSize = True
        Me.RB_BM_green.ForeColor = System.Drawing.Color.Green
        Me.RB_BM_green.Location = New System.Drawing.Point(3, 135)
        Me.RB_BM_green.Name = "RB_BM_green"
        Me.RB_BM_green.Size = New System.Drawing.Size(54, 17)
        Me.RB_BM_green.TabIndex = 4
        Me.RB_BM_green.TabStop = True
        Me.RB_BM_green.Text = "Green"
        Me.RB_BM_green.UseVisualStyleBackColor = True
        '
        'RB_BM_yellow
        '
        Me.RB_BM_yellow.AutoSize = True
        Me.RB_BM_yellow.ForeColor = System.Drawing.Color.Yellow
        Me.RB_BM_yellow.Location = New System.Drawing.Point(3, 102)
        Me.RB_BM_yellow.Name = "RB_BM_yellow"
        Me.RB_BM_yellow.Size = New System.Drawing.Size(56, 17)
        Me.RB_BM_yellow.TabIndex = 3
        Me.RB_BM_yellow.TabStop = True
        Me.RB_BM_yellow.Text = "Yellow"
        Me.RB_BM_yellow.UseVisualStyleBackColor = True
        '
        'RB_BM_Orange
        '
        Me.RB_BM_Orange.AutoSize = True
        Me.RB_BM_Orange.ForeColor = System.Drawing.Color.Orange
        Me.RB_BM_Orange.Location = New System.Drawing.Point(3, 69)
        Me.RB_BM_Orange.Name = "RB_BM_Orange"
        Me.RB_BM_Orange.Size = New System.Drawing.Size(60, 17)
        Me.RB_BM_Orange.TabIndex = 2
        Me.RB_BM_Orange.TabStop = True
        Me.RB_BM_Orange.Text = "Orange"
        Me.RB_BM_Orange.UseVisualStyleBackColor = True
        '
        'RB_BM_red
        '
        Me.RB_BM_red.AutoSize = True
        Me.RB_BM_red.ForeColor = System.Drawing.Color.Red
        Me.RB_BM_red.Location = New System.Drawing.Point(3, 36)
        Me.RB_BM_red.Name = "RB_BM_red"
        Me.RB_BM_red.Size = New System.Drawing.Size(45, 17)
        Me.RB_BM_red.TabIndex = 1
        Me.RB_BM_red.TabStop = True
        Me.RB_BM_red.Text = "Red"
        Me.RB_BM_red.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Beams Made Colour"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.RB_BM_BR_brown, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.RB_BM_BR_Black, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.RB_BM_BR_Blue, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.RB_BM_BR_Green, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.RB_BM_BR_Yellow, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.RB_BM_BR_Orange, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.RB_BM_BR_RED, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(150, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 8
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(142, 269)
        Me.TableLayoutPanel3.TabIndex = 8
        '
        'RB_BM_BR_brown
        '
        Me.RB_BM_BR_brown.AutoSize = True
        Me.RB_BM_BR_brown.ForeColor = System.Drawing.Color.Brown
        Me.RB_BM_BR_brown.Location = New System.Drawing.Point(3, 234)
        Me.RB_BM_BR_brown.Name = "RB_BM_BR_brown"
        Me.RB_BM_BR_brown.Size = New System.Drawing.Size(55, 17)
        Me.RB_BM_BR_brown.TabIndex = 7
        Me.RB_BM_BR_brown.TabStop = True
        Me.RB_BM_BR_brown.Text = "Brown"
        Me.RB_BM_BR_brown.UseVisualStyleBackColor = True
        '
        'RB_BM_BR_Black
        '
        Me.RB_BM_BR_Black.AutoSize = True
        Me.RB_BM_BR_Black.ForeColor = System.Drawing.Color.Black
        Me.RB_BM_BR_Black.Location = New System.Drawing.Point(3, 201)
        Me.RB_BM_BR_Black.Name = "RB_BM_BR_Black"
        Me.RB_BM_BR_Black.Size = New System.Drawing.Size(52, 17)
        Me.RB_BM_BR_Black.TabIndex = 6
        Me.RB_BM_BR_Black.TabStop = True
        Me.RB_BM_BR_Black.Text = "Black"
        Me.RB_BM_BR_Black.UseVisualStyleBackColor = True
        '
        'RB_BM_BR_Blue
        '
        Me.RB_BM_BR_Blue.AutoSize = True
        Me.RB_BM_BR_Blue.ForeColor = System.Drawing.Color.Blue
        Me.RB_BM_BR_Blue.Location = New System.Drawing.Point(3, 168)
        Me.RB_BM_BR_Blue.Name = "RB_BM_BR_Blue"
        Me.RB_BM_BR_Blue.Size = New System.Drawing.Size(46, 17)
        Me.RB_BM_BR_Blue.TabIndex = 5
        Me.RB_BM_BR_Blue.TabStop = True
        Me.RB_BM_BR_Blue.Text = "Blue"
        Me.RB_BM_BR_Blue.UseVisualStyleBackColor = True
        '
        'RB_BM_BR_Green
        '
        Me.RB_BM_BR_Green.AutoSize = True
        Me.RB_BM_BR_Green.ForeColor = System.Drawing.Color.Green
        Me.RB_BM_BR_Green.Location = New System.Drawing.Point(3, 135)
        Me.RB_BM_BR_Green.Name = "RB_BM_BR_Green"
        Me.RB_BM_BR_Green.Size = New System.Drawing.Size(54, 17)
        Me.RB_BM_BR_Green.TabIndex = 4
        Me.RB_BM_BR_Green.TabStop = True
        Me.RB_BM_BR_Green.Text = "Green"
        Me.RB_BM_BR_Green.UseVisualStyleBackColor = True
        '
        'RB_BM_BR_Yellow
        '
        Me.RB_BM_BR_Yellow.AutoSize = True
        Me.RB_BM_BR_Yellow.ForeColor = System.Drawing.Color.Yellow
        Me.RB_BM_BR_Yellow.Location = New System.Drawing.Point(3, 102)
        Me.RB_BM_BR_Yellow.Name = "RB_BM_BR_Yellow"
        Me.RB_BM_BR_Yellow.Size = New System.Drawing.Size(56, 17)
        Me.RB_BM_BR_Yellow.TabIndex = 3
        Me.RB_BM_BR_Yellow.TabStop = True
        Me.RB_BM_BR_Yellow.Text = "Yellow"
        Me.RB_BM_BR_Yellow.UseVisualStyleBackColor = True
        '
        'RB_BM_BR_Orange
        '
        Me.RB_BM_BR_Orange.AutoSize = True
        Me.RB_BM_BR_Orange.ForeColor = System.Drawing.Color.Orange
        Me.RB_BM_BR_Orange.Location = New System.Drawing.Point(3, 69)
        Me.RB_BM_BR_Orange.Name = "RB_BM_BR_Orange"
        Me.RB_BM_BR_Orange.Size = New System.Drawing.Size(60, 17)
        Me.RB_BM_BR_Orange.TabIndex = 2
        Me.RB_BM_BR_Orange.TabStop = True
        Me.RB_BM_BR_Orange.Text = "Orange"
        Me.RB_BM_BR_Orange.UseVisualStyleBackColor = True
        '
        'RB_BM_BR_RED
        '
        Me.RB_BM_BR_RED.AutoSize = True
        Me.RB_BM_BR_RED.ForeColor = System.Drawing.Color.Red
        Me.RB_BM_BR_RED.Location = New System.Drawing.Point(3, 36)
        Me.RB_BM_BR_RED.Name = "RB_BM_BR_RED"
        Me.RB_BM_BR_RED.Size = New System.Drawing.Size(45, 17)
        Me.RB_BM_BR_RED.TabIndex = 1
        Me.RB_BM_BR_RED.TabStop = True
        Me.RB_BM_BR_RED.Text = "Red"
        Me.RB_BM_BR_RED.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Beams Broken Colour"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.RB_BM_Blk_brown, 0, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.RB_BM_Blk_black, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.RB_BM_Blk_blue, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.RB_BM_Blk_green, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.RB_BM_Blk_yellow, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.RB_BM_Blk_orange, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.RB_BM_Blk_red, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(298, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 8
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(143, 269)
        Me.TableLayoutPanel4.TabIndex = 9
        '
        'RB_BM_Blk_brown
        '
        Me.RB_BM_Blk_brown.AutoSize = True
        Me.RB_BM_Blk_brown.ForeColor = System.Drawing.Color.Brown
        Me.RB_BM_Blk_brown.Location = New System.Drawing.Point(3, 234)
        Me.RB_BM_Blk_brown.Name = "RB_BM_Blk_brown"
        Me.RB_BM_Blk_brown.Size = New System.Drawing.Size(55, 17)
        Me.RB_BM_Blk_brown.TabIndex = 7
        Me.RB_BM_Blk_brown.TabStop = True
        Me.RB_BM_Blk_brown.Text = "Brown"
        Me.RB_BM_Blk_brown.UseVisualStyleBackColor = True
        '
        'RB_BM_Blk_black
        '
        Me.RB_BM_Blk_black.AutoSize = True
        Me.RB_BM_Blk_black.ForeColor = System.Drawing.Color.Black
        Me.RB_BM_Blk_black.Location = New System.Drawing.Point(3, 201)
        Me.RB_BM_Blk_black.Name = "RB_BM_Blk_black"
        Me.RB_BM_Blk_black.Size = New System.Drawing.Size(52, 17)
        Me.RB_BM_Blk_black.TabIndex = 6
        Me.RB_BM_Blk_black.TabStop = True
        Me.RB_BM_Blk_black.Text = "Black"
        Me.RB_BM_Blk_black.UseVisualStyleBackColor = True
        '
        'RB_BM_Blk_blue
        '
        Me.RB_BM_Blk_blue.AutoSize = True
        Me.RB_BM_Blk_blue.ForeColor = System.Drawing.Color.Blue
        Me.RB_BM_Blk_blue.Location = New System.Drawing.Point(3, 168)
        Me.RB_BM_Blk_blue.Name = "RB_BM_Blk_blue"
        Me.RB_BM_Blk_blue.Size = New System.Drawing.Size(46, 17)
        Me.RB_BM_Blk_blue.TabIndex = 5
        Me.RB_BM_Blk_blue.TabStop = True
        Me.RB_BM_Blk_blue.Text = "Blue"
        Me.RB_BM_Blk_blue.UseVisualStyleBackColor = True
        '
        'RB_BM_Blk_green
        '
        Me.RB_BM_Blk_green.AutoSize = True
        Me.RB_BM_Blk_green.ForeColor = System.Drawing.Color.Green
        Me.RB_BM_Blk_green.Location = New System.Drawing.Point(3, 135)
        Me.RB_BM_Blk_green.Name = "RB_BM_Blk_green"
        Me.RB_BM_Blk_green.Size = New System.Drawing.Size(54, 17)
        Me.RB_BM_Blk_green.TabIndex = 4
        Me.RB_BM_Blk_green.TabStop = True
        Me.RB_BM_Blk_green.Text = "Green"
        Me.RB_BM_Blk_green.UseVisualStyleBackColor = True
        '
        'RB_BM_Blk_yellow
        '
        Me.RB_BM_Blk_yellow.AutoSize = True
        Me.RB_BM_Blk_yellow.ForeColor = System.Drawing.Color.Yellow
        Me.RB_BM_Blk_yellow.Location = New System.Drawing.Point(3, 102)
        Me.RB_BM_Blk_yellow.Name = "RB_BM_Blk_yellow"
        Me.RB_BM_Blk_yellow.Size = New System.Drawing.Size(56, 17)
        Me.RB_BM_Blk_yellow.TabIndex = 3
        Me.RB_BM_Blk_yellow.TabStop = True
        Me.RB_BM_Blk_yellow.Text = "Yellow"
        Me.RB_BM_Blk_yellow.UseVisualStyleBackColor = True
        '
        'RB_BM_Blk_orange
        '
        Me.RB_BM_Blk_orange.AutoSize = True
        Me.RB_BM_Blk_orange.ForeColor = System.Drawing.Color.Orange
        Me.RB_BM_Blk_orange.Location = New System.Drawing.Point(3, 69)
        Me.RB_BM_Blk_orange.Name = "RB_BM_Blk_orange"
        Me.RB_BM_Blk_orange.Size = New System.Drawing.Size(60, 17)
        Me.RB_BM_Blk_orange.TabIndex = 2
        Me.RB_BM_Blk_orange.TabStop = True
        Me.RB_BM_Blk_orange.Text = "Orange"
        Me.RB_BM_Blk_orange.UseVisualStyleBackColor = True
        '
        'RB_BM_Blk_red
        '
        Me.RB_BM_Blk_red.AutoSize = True
        Me.RB_BM_Blk_red.ForeColor = System.Drawing.Color.Red
        Me.RB_BM_Blk_red.Location = New System.Drawing.Point(3, 36)
        Me.RB_BM_Blk_red.Name = "RB_BM_Blk_red"
        Me.RB_BM_Blk_red.Size = New System.Drawing.Size(45, 17)
        Me.RB_BM_Blk_red.TabIndex = 1
        Me.RB_BM_Blk_red.TabStop = True
        Me.RB_BM_Blk_red.Text = "Red"
        Me.RB_BM_Blk_red.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Beams Blanked Colour"
        '
        'BTN_set_colour_close_form
        '
        Me.BTN_set_colour_close_form.Location = New System.Drawing.Point(409, 308)
        Me.BTN_set_colour_close_form.Name = "BTN_set_colour_close_form"
        Me.BTN_set_colour_close_form.Size = New System.Drawing.Size(82, 26)
        Me.BTN_set_colour_close_form.TabIndex = 1
        Me.BTN_set_colour_close_form.Text = "OK"
        Me.BTN_set_colour_close_form.UseVisualStyleBackColor = True
        '
        'BTN_default_colours
        '
        Me.BTN_default_colours.Location = New System.Drawing.Point(263, 308)
        Me.BTN_default_colours.Name = "BTN_default_colours"
        Me.BTN_default_colours.Size = New System.Drawing.Size(119, 26)
        Me.BTN_default_colours.TabIndex = 2
        Me.BTN_default_colours.Text = "Default Colours"
        Me.BTN_default_colours.UseVisualStyleBackColor = True
        '
        'Set_graphics_colours
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(529, 363)
        Me.Controls.Add(Me.BTN_default_colours)
        Me.Controls.Add(Me.BTN_set_colour_close_form)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(537, 390)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(537, 390)
        Me.Name = "Set_graphics_colours"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Setup Graphical Display Colours"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents RB_BM_red As RadioButton
    Friend WithEvents RB_BM_Orange As RadioButton
    Friend WithEvents RB_BM_yellow As RadioButton
    Friend WithEvents RB_BM_green As RadioButton
    Friend WithEvents RB_BM_blue As RadioButton
    Friend WithEvents RB_BM_black As RadioButton
    Friend WithEvents RB_BM_brown As RadioButton
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents RB_BM_BR_brown As RadioButton
    Friend WithEvents RB_BM_BR_Black As RadioButton
    Friend WithEvents RB_BM_BR_Blue As RadioButton
    Friend WithEvents RB_BM_BR_Green As RadioButton
    Friend WithEvents RB_BM_BR_Yellow As RadioButton
    Friend WithEvents RB_BM_BR_Orange As RadioButton
    Friend WithEvents RB_BM_BR_RED As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents RB_BM_Blk_brown As RadioButton
    Friend WithEvents RB_BM_Blk_black As RadioButton
    Friend WithEvents RB_BM_Blk_blue As RadioButton
    Friend WithEvents RB_BM_Blk_green As RadioButton
    Friend WithEvents RB_BM_Blk_yellow As RadioButton
    Friend WithEvents RB_BM_Blk_orange As RadioButton
    Friend WithEvents RB_BM_Blk_red As RadioButton
    Friend WithEvents Label3 As Label
    Friend WithEvents BTN_set_colour_close_form As Button
    Friend WithEvents BTN_default_colours As Button
End Class
