Partial Public Class GARVEVEL_APP
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GARVEVEL_APP))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button_BREO_M = New System.Windows.Forms.Button()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape10 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape12 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape11 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape8 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape7 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape6 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape9 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape5 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape4 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RadioButton_SETTINGS = New System.Windows.Forms.RadioButton()
        Me.RadioButton_REAL_TIME = New System.Windows.Forms.RadioButton()
        Me.RadioButton_DOWNLOAD_MEMORY = New System.Windows.Forms.RadioButton()
        Me.RadioButton_FORMAT_MEMORY = New System.Windows.Forms.RadioButton()
        Me.RadioButton_SAVE = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_READ_SETTINGS = New System.Windows.Forms.Button()
        Me.Button_APLLY_SETTINGS = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_INPUT = New System.Windows.Forms.TextBox()
        Me.Button_CLEAR = New System.Windows.Forms.Button()
        Me.TextBox_SMS_NUMBER = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ComboBox_OUT1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox_ONTIME_OUT1 = New System.Windows.Forms.ComboBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox_SMS_FRQ = New System.Windows.Forms.TextBox()
        Me.TextBox_RADIUS = New System.Windows.Forms.TextBox()
        Me.RadioButton_RT_ALL = New System.Windows.Forms.RadioButton()
        Me.ComboBox_MEM = New System.Windows.Forms.ComboBox()
        Me.CheckBox_SMS_CENTER = New System.Windows.Forms.CheckBox()
        Me.TextBox_SMS_CENTER = New System.Windows.Forms.TextBox()
        Me.TextBox_APN = New System.Windows.Forms.TextBox()
        Me.TextBox_User = New System.Windows.Forms.TextBox()
        Me.TextBox_Pass = New System.Windows.Forms.TextBox()
        Me.TextBox_APN_Port = New System.Windows.Forms.TextBox()
        Me.TextBox_IP = New System.Windows.Forms.TextBox()
        Me.RadioButton_server = New System.Windows.Forms.RadioButton()
        Me.Button_server = New System.Windows.Forms.Button()
        Me.TextBox_TCP_Port = New System.Windows.Forms.TextBox()
        Me.TextBox_net_link = New System.Windows.Forms.TextBox()
        Me.CheckBox_COM = New System.Windows.Forms.CheckBox()
        Me.ComboBox_COM = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Baud = New System.Windows.Forms.ComboBox()
        Me.RadioButton_Open_File = New System.Windows.Forms.RadioButton()
        Me.ComboBox_DATA_MODE = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label_User = New System.Windows.Forms.Label()
        Me.Label_Pass = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Winsock1 = New AxMSWinsockLib.AxWinsock()
        CType(Me.Winsock1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1500
        '
        'Button_BREO_M
        '
        Me.Button_BREO_M.BackColor = System.Drawing.Color.Brown
        Me.Button_BREO_M.Enabled = False
        Me.Button_BREO_M.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_BREO_M.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button_BREO_M.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button_BREO_M.Location = New System.Drawing.Point(8, 6)
        Me.Button_BREO_M.Name = "Button_BREO_M"
        Me.Button_BREO_M.Size = New System.Drawing.Size(88, 50)
        Me.Button_BREO_M.TabIndex = 18
        Me.Button_BREO_M.Text = "GPS-GSM NOT CONNECTED"
        Me.Button_BREO_M.UseVisualStyleBackColor = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape10, Me.RectangleShape12, Me.RectangleShape11, Me.RectangleShape8, Me.RectangleShape7, Me.RectangleShape6, Me.RectangleShape1, Me.RectangleShape9, Me.RectangleShape5, Me.RectangleShape4, Me.RectangleShape3, Me.RectangleShape2})
        Me.ShapeContainer1.Size = New System.Drawing.Size(594, 585)
        Me.ShapeContainer1.TabIndex = 19
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape10
        '
        Me.RectangleShape10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RectangleShape10.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.RectangleShape10.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape10.FillColor = System.Drawing.Color.MediumSeaGreen
        Me.RectangleShape10.FillGradientColor = System.Drawing.Color.Red
        Me.RectangleShape10.FillGradientStyle = Microsoft.VisualBasic.PowerPacks.FillGradientStyle.Vertical
        Me.RectangleShape10.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.RectangleShape10.Location = New System.Drawing.Point(583, 113)
        Me.RectangleShape10.Name = "RectangleShape10"
        Me.RectangleShape10.SelectionColor = System.Drawing.Color.YellowGreen
        Me.RectangleShape10.Size = New System.Drawing.Size(32, 1)
        '
        'RectangleShape12
        '
        Me.RectangleShape12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RectangleShape12.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.RectangleShape12.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape12.FillColor = System.Drawing.Color.MediumSeaGreen
        Me.RectangleShape12.FillGradientColor = System.Drawing.Color.Red
        Me.RectangleShape12.FillGradientStyle = Microsoft.VisualBasic.PowerPacks.FillGradientStyle.Vertical
        Me.RectangleShape12.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.RectangleShape12.Location = New System.Drawing.Point(583, 486)
        Me.RectangleShape12.Name = "RectangleShape12"
        Me.RectangleShape12.SelectionColor = System.Drawing.Color.YellowGreen
        Me.RectangleShape12.Size = New System.Drawing.Size(32, 1)
        '
        'RectangleShape11
        '
        Me.RectangleShape11.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape11.Location = New System.Drawing.Point(583, 221)
        Me.RectangleShape11.Name = "RectangleShape11"
        Me.RectangleShape11.Size = New System.Drawing.Size(32, 363)
        '
        'RectangleShape8
        '
        Me.RectangleShape8.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape8.Location = New System.Drawing.Point(583, 5)
        Me.RectangleShape8.Name = "RectangleShape8"
        Me.RectangleShape8.Size = New System.Drawing.Size(32, 205)
        '
        'RectangleShape7
        '
        Me.RectangleShape7.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape7.Location = New System.Drawing.Point(576, -2)
        Me.RectangleShape7.Name = "RectangleShape7"
        Me.RectangleShape7.Size = New System.Drawing.Size(46, 593)
        '
        'RectangleShape6
        '
        Me.RectangleShape6.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape6.Location = New System.Drawing.Point(292, 315)
        Me.RectangleShape6.Name = "RectangleShape6"
        Me.RectangleShape6.Size = New System.Drawing.Size(284, 242)
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape1.Location = New System.Drawing.Point(-1, 461)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(293, 96)
        '
        'RectangleShape9
        '
        Me.RectangleShape9.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape9.Location = New System.Drawing.Point(-2, 557)
        Me.RectangleShape9.Name = "RectangleShape9"
        Me.RectangleShape9.Size = New System.Drawing.Size(578, 34)
        '
        'RectangleShape5
        '
        Me.RectangleShape5.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape5.Location = New System.Drawing.Point(-4, 316)
        Me.RectangleShape5.Name = "RectangleShape5"
        Me.RectangleShape5.Size = New System.Drawing.Size(296, 145)
        '
        'RectangleShape4
        '
        Me.RectangleShape4.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape4.Location = New System.Drawing.Point(-6, 316)
        Me.RectangleShape4.Name = "RectangleShape4"
        Me.RectangleShape4.Size = New System.Drawing.Size(582, 145)
        '
        'RectangleShape3
        '
        Me.RectangleShape3.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape3.Location = New System.Drawing.Point(-1, 235)
        Me.RectangleShape3.Name = "RectangleShape3"
        Me.RectangleShape3.Size = New System.Drawing.Size(577, 172)
        '
        'RectangleShape2
        '
        Me.RectangleShape2.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.RectangleShape2.Location = New System.Drawing.Point(-1, 79)
        Me.RectangleShape2.Name = "RectangleShape2"
        Me.RectangleShape2.Size = New System.Drawing.Size(229, 237)
        '
        'RadioButton_SETTINGS
        '
        Me.RadioButton_SETTINGS.AutoSize = True
        Me.RadioButton_SETTINGS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton_SETTINGS.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RadioButton_SETTINGS.Location = New System.Drawing.Point(5, 116)
        Me.RadioButton_SETTINGS.Name = "RadioButton_SETTINGS"
        Me.RadioButton_SETTINGS.Size = New System.Drawing.Size(87, 17)
        Me.RadioButton_SETTINGS.TabIndex = 3
        Me.RadioButton_SETTINGS.Text = "SETTINGS"
        Me.ToolTip1.SetToolTip(Me.RadioButton_SETTINGS, "Settings - enables the settings pane")
        Me.RadioButton_SETTINGS.UseVisualStyleBackColor = True
        '
        'RadioButton_REAL_TIME
        '
        Me.RadioButton_REAL_TIME.AutoSize = True
        Me.RadioButton_REAL_TIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton_REAL_TIME.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RadioButton_REAL_TIME.Location = New System.Drawing.Point(5, 162)
        Me.RadioButton_REAL_TIME.Name = "RadioButton_REAL_TIME"
        Me.RadioButton_REAL_TIME.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton_REAL_TIME.TabIndex = 7
        Me.RadioButton_REAL_TIME.Text = "REAL TIME 1"
        Me.ToolTip1.SetToolTip(Me.RadioButton_REAL_TIME, "Real time 1 - the current GPS coordinates are decoded " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and transmitted in r" & _
        "eal time in short format i.e. Latitude, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Longitude and Altitude only")
        Me.RadioButton_REAL_TIME.UseVisualStyleBackColor = True
        '
        'RadioButton_DOWNLOAD_MEMORY
        '
        Me.RadioButton_DOWNLOAD_MEMORY.AutoSize = True
        Me.RadioButton_DOWNLOAD_MEMORY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton_DOWNLOAD_MEMORY.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RadioButton_DOWNLOAD_MEMORY.Location = New System.Drawing.Point(5, 139)
        Me.RadioButton_DOWNLOAD_MEMORY.Name = "RadioButton_DOWNLOAD_MEMORY"
        Me.RadioButton_DOWNLOAD_MEMORY.Size = New System.Drawing.Size(73, 17)
        Me.RadioButton_DOWNLOAD_MEMORY.TabIndex = 5
        Me.RadioButton_DOWNLOAD_MEMORY.Text = "DL MEM"
        Me.ToolTip1.SetToolTip(Me.RadioButton_DOWNLOAD_MEMORY, "DL Mem- Download the trip " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "data from the memory")
        Me.RadioButton_DOWNLOAD_MEMORY.UseVisualStyleBackColor = True
        '
        'RadioButton_FORMAT_MEMORY
        '
        Me.RadioButton_FORMAT_MEMORY.AutoSize = True
        Me.RadioButton_FORMAT_MEMORY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton_FORMAT_MEMORY.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RadioButton_FORMAT_MEMORY.Location = New System.Drawing.Point(114, 139)
        Me.RadioButton_FORMAT_MEMORY.Name = "RadioButton_FORMAT_MEMORY"
        Me.RadioButton_FORMAT_MEMORY.Size = New System.Drawing.Size(108, 17)
        Me.RadioButton_FORMAT_MEMORY.TabIndex = 6
        Me.RadioButton_FORMAT_MEMORY.Text = "FORMAT MEM"
        Me.ToolTip1.SetToolTip(Me.RadioButton_FORMAT_MEMORY, "Format Mem - Clear the memory. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "There’s no real need to clear it before " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "each trip as old da" & _
        "ta will be overwritten.")
        Me.RadioButton_FORMAT_MEMORY.UseVisualStyleBackColor = True
        '
        'RadioButton_SAVE
        '
        Me.RadioButton_SAVE.AutoSize = True
        Me.RadioButton_SAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton_SAVE.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RadioButton_SAVE.Location = New System.Drawing.Point(5, 185)
        Me.RadioButton_SAVE.Name = "RadioButton_SAVE"
        Me.RadioButton_SAVE.Size = New System.Drawing.Size(87, 17)
        Me.RadioButton_SAVE.TabIndex = 9
        Me.RadioButton_SAVE.Text = "SAVE FILE"
        Me.ToolTip1.SetToolTip(Me.RadioButton_SAVE, "Save - save data from the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "text box into a text file")
        Me.RadioButton_SAVE.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(51, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 20)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "MAIN MENU"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label2.Location = New System.Drawing.Point(68, 237)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 18)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "SETTINGS"
        '
        'Button_READ_SETTINGS
        '
        Me.Button_READ_SETTINGS.Location = New System.Drawing.Point(12, 266)
        Me.Button_READ_SETTINGS.Name = "Button_READ_SETTINGS"
        Me.Button_READ_SETTINGS.Size = New System.Drawing.Size(88, 23)
        Me.Button_READ_SETTINGS.TabIndex = 11
        Me.Button_READ_SETTINGS.Text = "READ"
        Me.ToolTip1.SetToolTip(Me.Button_READ_SETTINGS, "Click to read the settings")
        Me.Button_READ_SETTINGS.UseVisualStyleBackColor = True
        '
        'Button_APLLY_SETTINGS
        '
        Me.Button_APLLY_SETTINGS.Location = New System.Drawing.Point(114, 266)
        Me.Button_APLLY_SETTINGS.Name = "Button_APLLY_SETTINGS"
        Me.Button_APLLY_SETTINGS.Size = New System.Drawing.Size(88, 23)
        Me.Button_APLLY_SETTINGS.TabIndex = 12
        Me.Button_APLLY_SETTINGS.Text = "APPLY"
        Me.ToolTip1.SetToolTip(Me.Button_APLLY_SETTINGS, "Click to apply the settings")
        Me.Button_APLLY_SETTINGS.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label3.Location = New System.Drawing.Point(109, 320)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 16)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "OUTPUT"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label4.Location = New System.Drawing.Point(32, 347)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 16)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "OUTPUT MODE"
        '
        'TextBox_INPUT
        '
        Me.TextBox_INPUT.BackColor = System.Drawing.Color.Navy
        Me.TextBox_INPUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TextBox_INPUT.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.TextBox_INPUT.Location = New System.Drawing.Point(226, -4)
        Me.TextBox_INPUT.Multiline = True
        Me.TextBox_INPUT.Name = "TextBox_INPUT"
        Me.TextBox_INPUT.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_INPUT.Size = New System.Drawing.Size(351, 321)
        Me.TextBox_INPUT.TabIndex = 34
        Me.TextBox_INPUT.WordWrap = False
        '
        'Button_CLEAR
        '
        Me.Button_CLEAR.Location = New System.Drawing.Point(120, 20)
        Me.Button_CLEAR.Name = "Button_CLEAR"
        Me.Button_CLEAR.Size = New System.Drawing.Size(88, 23)
        Me.Button_CLEAR.TabIndex = 1
        Me.Button_CLEAR.Text = "CLEAR"
        Me.ToolTip1.SetToolTip(Me.Button_CLEAR, "Reset application")
        Me.Button_CLEAR.UseVisualStyleBackColor = True
        '
        'TextBox_SMS_NUMBER
        '
        Me.TextBox_SMS_NUMBER.Location = New System.Drawing.Point(6, 431)
        Me.TextBox_SMS_NUMBER.MaxLength = 20
        Me.TextBox_SMS_NUMBER.Name = "TextBox_SMS_NUMBER"
        Me.TextBox_SMS_NUMBER.Size = New System.Drawing.Size(160, 20)
        Me.TextBox_SMS_NUMBER.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.TextBox_SMS_NUMBER, "The SMS destination phone number. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The" & _
        " format is:  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<+><country code><area code><number>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "example: " & _
        "+11234567890 ")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label13.Location = New System.Drawing.Point(191, 347)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 16)
        Me.Label13.TabIndex = 106
        Me.Label13.Text = "ON TIME"
        '
        'ComboBox_OUT1
        '
        Me.ComboBox_OUT1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_OUT1.FormattingEnabled = True
        Me.ComboBox_OUT1.Items.AddRange(New Object() {"DISABLED", "ONE TIME", "EVERY 15 SEC", "EVERY 30 SEC", "EVERY 60 SEC", "EVERY 120 SEC", "CONTINUOUS"})
        Me.ComboBox_OUT1.Location = New System.Drawing.Point(6, 365)
        Me.ComboBox_OUT1.Name = "ComboBox_OUT1"
        Me.ComboBox_OUT1.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox_OUT1.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.ComboBox_OUT1, resources.GetString("ComboBox_OUT1.ToolTip"))
        '
        'ComboBox_ONTIME_OUT1
        '
        Me.ComboBox_ONTIME_OUT1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_ONTIME_OUT1.FormattingEnabled = True
        Me.ComboBox_ONTIME_OUT1.Items.AddRange(New Object() {"0.1 sec", "0.2 sec", "0.5 sec", "0.8 sec", "1.0 sec", "1.5 sec", "2.0 sec", "2.5 sec", "3.0 sec", "3.5 sec", "4.0 sec", "4.5 sec", "5.0 sec"})
        Me.ComboBox_ONTIME_OUT1.Location = New System.Drawing.Point(175, 365)
        Me.ComboBox_ONTIME_OUT1.Name = "ComboBox_ONTIME_OUT1"
        Me.ComboBox_ONTIME_OUT1.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox_ONTIME_OUT1.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.ComboBox_ONTIME_OUT1, "How long the output will stay enabled" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*This field" & _
        " is ignored if continuous " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "fire mode was selected ")
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(5, 84)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadioButton1, "Idle - check to disable any active menu")
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'TextBox_SMS_FRQ
        '
        Me.TextBox_SMS_FRQ.Location = New System.Drawing.Point(175, 431)
        Me.TextBox_SMS_FRQ.Name = "TextBox_SMS_FRQ"
        Me.TextBox_SMS_FRQ.Size = New System.Drawing.Size(94, 20)
        Me.TextBox_SMS_FRQ.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.TextBox_SMS_FRQ, "How often (in seconds) the system " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will send status messages" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Min 10" & _
        " / Max 65000")
        '
        'TextBox_RADIUS
        '
        Me.TextBox_RADIUS.Location = New System.Drawing.Point(473, 324)
        Me.TextBox_RADIUS.Name = "TextBox_RADIUS"
        Me.TextBox_RADIUS.Size = New System.Drawing.Size(94, 20)
        Me.TextBox_RADIUS.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.TextBox_RADIUS, "The distance in meters in any direction from " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the starting point, that wi" & _
        "ll trigger an automatic " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "message if it was reached.")
        '
        'RadioButton_RT_ALL
        '
        Me.RadioButton_RT_ALL.AutoSize = True
        Me.RadioButton_RT_ALL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton_RT_ALL.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RadioButton_RT_ALL.Location = New System.Drawing.Point(114, 162)
        Me.RadioButton_RT_ALL.Name = "RadioButton_RT_ALL"
        Me.RadioButton_RT_ALL.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton_RT_ALL.TabIndex = 8
        Me.RadioButton_RT_ALL.Text = "REAL TIME 2"
        Me.ToolTip1.SetToolTip(Me.RadioButton_RT_ALL, "Real time 2 - the current GPS information is " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "transferred in r" & _
        "eal time without any post processing " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "i.e. all NMEA messages are shown")
        Me.RadioButton_RT_ALL.UseVisualStyleBackColor = True
        '
        'ComboBox_MEM
        '
        Me.ComboBox_MEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_MEM.FormattingEnabled = True
        Me.ComboBox_MEM.Items.AddRange(New Object() {"1 sec", "2 sec", "5 sec", "10 sec", "15 sec", "30 sec", "45 sec", "60 sec", "90 sec", "120 sec", "150 sec", "180 sec", "240 sec"})
        Me.ComboBox_MEM.Location = New System.Drawing.Point(473, 352)
        Me.ComboBox_MEM.Name = "ComboBox_MEM"
        Me.ComboBox_MEM.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox_MEM.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.ComboBox_MEM, "How often to write the current " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "coordinates in the memory. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "At 1 second, the" & _
        " maximum recording " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "time is about an hour.")
        '
        'CheckBox_SMS_CENTER
        '
        Me.CheckBox_SMS_CENTER.AutoSize = True
        Me.CheckBox_SMS_CENTER.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.CheckBox_SMS_CENTER.Location = New System.Drawing.Point(502, 431)
        Me.CheckBox_SMS_CENTER.Name = "CheckBox_SMS_CENTER"
        Me.CheckBox_SMS_CENTER.Size = New System.Drawing.Size(68, 17)
        Me.CheckBox_SMS_CENTER.TabIndex = 28
        Me.CheckBox_SMS_CENTER.Text = "ENABLE"
        Me.ToolTip1.SetToolTip(Me.CheckBox_SMS_CENTER, "Enable/disable the SMS center phone number." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*This" & _
        " is rarely needed nowadays.")
        Me.CheckBox_SMS_CENTER.UseVisualStyleBackColor = True
        '
        'TextBox_SMS_CENTER
        '
        Me.TextBox_SMS_CENTER.Location = New System.Drawing.Point(304, 431)
        Me.TextBox_SMS_CENTER.MaxLength = 20
        Me.TextBox_SMS_CENTER.Name = "TextBox_SMS_CENTER"
        Me.TextBox_SMS_CENTER.Size = New System.Drawing.Size(160, 20)
        Me.TextBox_SMS_CENTER.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.TextBox_SMS_CENTER, "The SMS center phone number. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The" & _
        " format is:  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<+><country code><area code><number>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "example: " & _
        "+11234567890 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*This is rarely needed n" & _
        "owadays.")
        '
        'TextBox_APN
        '
        Me.TextBox_APN.Location = New System.Drawing.Point(6, 485)
        Me.TextBox_APN.MaxLength = 64
        Me.TextBox_APN.Name = "TextBox_APN"
        Me.TextBox_APN.Size = New System.Drawing.Size(182, 20)
        Me.TextBox_APN.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.TextBox_APN, "GPRS APN address" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Max 64 cha" & _
        "racters")
        '
        'TextBox_User
        '
        Me.TextBox_User.Location = New System.Drawing.Point(6, 527)
        Me.TextBox_User.MaxLength = 16
        Me.TextBox_User.Name = "TextBox_User"
        Me.TextBox_User.Size = New System.Drawing.Size(81, 20)
        Me.TextBox_User.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.TextBox_User, "GPRS APN user ID" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Max 15 ch" & _
        "aracters")
        '
        'TextBox_Pass
        '
        Me.TextBox_Pass.Location = New System.Drawing.Point(103, 527)
        Me.TextBox_Pass.MaxLength = 16
        Me.TextBox_Pass.Name = "TextBox_Pass"
        Me.TextBox_Pass.Size = New System.Drawing.Size(81, 20)
        Me.TextBox_Pass.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.TextBox_Pass, "GPRS APN password" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Max 15 c" & _
        "haracters")
        '
        'TextBox_APN_Port
        '
        Me.TextBox_APN_Port.Location = New System.Drawing.Point(201, 527)
        Me.TextBox_APN_Port.MaxLength = 5
        Me.TextBox_APN_Port.Name = "TextBox_APN_Port"
        Me.TextBox_APN_Port.Size = New System.Drawing.Size(81, 20)
        Me.TextBox_APN_Port.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.TextBox_APN_Port, "Destination TCP listening port" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
                "Min 1 / Max 65000")
        '
        'TextBox_IP
        '
        Me.TextBox_IP.Location = New System.Drawing.Point(196, 485)
        Me.TextBox_IP.MaxLength = 16
        Me.TextBox_IP.Name = "TextBox_IP"
        Me.TextBox_IP.Size = New System.Drawing.Size(86, 20)
        Me.TextBox_IP.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.TextBox_IP, "Destination IP address" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Max 15 ch" & _
        "aracters")
        '
        'RadioButton_server
        '
        Me.RadioButton_server.AutoSize = True
        Me.RadioButton_server.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton_server.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RadioButton_server.Location = New System.Drawing.Point(114, 116)
        Me.RadioButton_server.Name = "RadioButton_server"
        Me.RadioButton_server.Size = New System.Drawing.Size(75, 17)
        Me.RadioButton_server.TabIndex = 4
        Me.RadioButton_server.Text = "SERVER"
        Me.ToolTip1.SetToolTip(Me.RadioButton_server, "Server - start a TCP/IP server to receive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "data through the GPRS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.RadioButton_server.UseVisualStyleBackColor = True
        '
        'Button_server
        '
        Me.Button_server.Location = New System.Drawing.Point(446, 526)
        Me.Button_server.Name = "Button_server"
        Me.Button_server.Size = New System.Drawing.Size(84, 23)
        Me.Button_server.TabIndex = 30
        Me.Button_server.Text = "START"
        Me.ToolTip1.SetToolTip(Me.Button_server, "Start listening on a TCP/IP server to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "receive data through the GPRS")
        Me.Button_server.UseVisualStyleBackColor = True
        '
        'TextBox_TCP_Port
        '
        Me.TextBox_TCP_Port.Location = New System.Drawing.Point(304, 526)
        Me.TextBox_TCP_Port.MaxLength = 5
        Me.TextBox_TCP_Port.Name = "TextBox_TCP_Port"
        Me.TextBox_TCP_Port.Size = New System.Drawing.Size(76, 20)
        Me.TextBox_TCP_Port.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.TextBox_TCP_Port, "Enter the TCP listening port." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Min 1 " & _
        "/ Max 65000")
        '
        'TextBox_net_link
        '
        Me.TextBox_net_link.Location = New System.Drawing.Point(304, 485)
        Me.TextBox_net_link.MaxLength = 20
        Me.TextBox_net_link.Name = "TextBox_net_link"
        Me.TextBox_net_link.Size = New System.Drawing.Size(263, 20)
        Me.TextBox_net_link.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.TextBox_net_link, "A ""kml"" file where the new coordinates are written." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Can be used for real time tracking in GoogleEa" & _
        "rth.")
        '
        'CheckBox_COM
        '
        Me.CheckBox_COM.AutoSize = True
        Me.CheckBox_COM.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.CheckBox_COM.Location = New System.Drawing.Point(492, 566)
        Me.CheckBox_COM.Name = "CheckBox_COM"
        Me.CheckBox_COM.Size = New System.Drawing.Size(68, 17)
        Me.CheckBox_COM.TabIndex = 33
        Me.CheckBox_COM.Text = "ENABLE"
        Me.ToolTip1.SetToolTip(Me.CheckBox_COM, "Open/Close COM port for data forwarding" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Works with SASPlanet and Real Time2 mode")
        Me.CheckBox_COM.UseVisualStyleBackColor = True
        '
        'ComboBox_COM
        '
        Me.ComboBox_COM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_COM.FormattingEnabled = True
        Me.ComboBox_COM.Location = New System.Drawing.Point(158, 564)
        Me.ComboBox_COM.Name = "ComboBox_COM"
        Me.ComboBox_COM.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox_COM.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.ComboBox_COM, "COM port for data forwarding" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Works with SASPlanet and Real Time2 mode")
        '
        'ComboBox_Baud
        '
        Me.ComboBox_Baud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Baud.FormattingEnabled = True
        Me.ComboBox_Baud.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "14400", "19200", "38400", "57600", "115200"})
        Me.ComboBox_Baud.Location = New System.Drawing.Point(385, 564)
        Me.ComboBox_Baud.Name = "ComboBox_Baud"
        Me.ComboBox_Baud.Size = New System.Drawing.Size(90, 21)
        Me.ComboBox_Baud.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.ComboBox_Baud, "COM port Baud rate for data forwarding" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Works with SASPlanet and Real Time2 mode")
        '
        'RadioButton_Open_File
        '
        Me.RadioButton_Open_File.AutoSize = True
        Me.RadioButton_Open_File.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton_Open_File.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RadioButton_Open_File.Location = New System.Drawing.Point(114, 185)
        Me.RadioButton_Open_File.Name = "RadioButton_Open_File"
        Me.RadioButton_Open_File.Size = New System.Drawing.Size(89, 17)
        Me.RadioButton_Open_File.TabIndex = 10
        Me.RadioButton_Open_File.Text = "OPEN FILE"
        Me.ToolTip1.SetToolTip(Me.RadioButton_Open_File, "Open - open data file to display trip information")
        Me.RadioButton_Open_File.UseVisualStyleBackColor = True
        '
        'ComboBox_DATA_MODE
        '
        Me.ComboBox_DATA_MODE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_DATA_MODE.FormattingEnabled = True
        Me.ComboBox_DATA_MODE.Items.AddRange(New Object() {"SMS", "GPRS"})
        Me.ComboBox_DATA_MODE.Location = New System.Drawing.Point(473, 379)
        Me.ComboBox_DATA_MODE.Name = "ComboBox_DATA_MODE"
        Me.ComboBox_DATA_MODE.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox_DATA_MODE.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.ComboBox_DATA_MODE, "SMS or GPRS mode" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SMS – coor" & _
        "dinates will be sent as SMS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "GPRS – coor" & _
        "dinates will be sent via GPRS " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "data link to TCP server. In this mode you " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "need to start " & _
        "the TCP server.")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(11, 412)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 16)
        Me.Label7.TabIndex = 128
        Me.Label7.Text = "SMS PHONE NUMBER"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label10.Location = New System.Drawing.Point(188, 412)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 16)
        Me.Label10.TabIndex = 132
        Me.Label10.Text = "SMS FRQ"
        '
        'Timer2
        '
        Me.Timer2.Interval = 2000
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label11.Location = New System.Drawing.Point(304, 354)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 16)
        Me.Label11.TabIndex = 137
        Me.Label11.Text = "MEMORY REC INTERVAL"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label12.Location = New System.Drawing.Point(304, 326)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(142, 16)
        Me.Label12.TabIndex = 138
        Me.Label12.Text = "BORDER RADIUS (m)"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9.Location = New System.Drawing.Point(305, 412)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(158, 16)
        Me.Label9.TabIndex = 129
        Me.Label9.Text = "SMS CENTER NUMBER"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Location = New System.Drawing.Point(59, 466)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 16)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "GPRS APN"
        '
        'Label_User
        '
        Me.Label_User.AutoSize = True
        Me.Label_User.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_User.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label_User.Location = New System.Drawing.Point(15, 508)
        Me.Label_User.Name = "Label_User"
        Me.Label_User.Size = New System.Drawing.Size(62, 16)
        Me.Label_User.TabIndex = 143
        Me.Label_User.Text = "USER ID"
        '
        'Label_Pass
        '
        Me.Label_Pass.AutoSize = True
        Me.Label_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label_Pass.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label_Pass.Location = New System.Drawing.Point(121, 508)
        Me.Label_Pass.Name = "Label_Pass"
        Me.Label_Pass.Size = New System.Drawing.Size(44, 16)
        Me.Label_Pass.TabIndex = 145
        Me.Label_Pass.Text = "PASS"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label6.Location = New System.Drawing.Point(218, 508)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 16)
        Me.Label6.TabIndex = 148
        Me.Label6.Text = "PORT"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8.Location = New System.Drawing.Point(195, 466)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 16)
        Me.Label8.TabIndex = 150
        Me.Label8.Text = "IP ADDRESS"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label14.Location = New System.Drawing.Point(304, 508)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 16)
        Me.Label14.TabIndex = 154
        Me.Label14.Text = "TCP PORT"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label16.Location = New System.Drawing.Point(381, 466)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(108, 16)
        Me.Label16.TabIndex = 156
        Me.Label16.Text = "NETWORK LINK"
        '
        'Timer3
        '
        Me.Timer3.Interval = 1000
        '
        'SerialPort1
        '
        Me.SerialPort1.WriteBufferSize = 4096
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label17.Location = New System.Drawing.Point(295, 566)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 16)
        Me.Label17.TabIndex = 162
        Me.Label17.Text = "BAUD RATE"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label18.Location = New System.Drawing.Point(14, 566)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(126, 16)
        Me.Label18.TabIndex = 163
        Me.Label18.Text = "COM PORT 8 / N / 1"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label19.Location = New System.Drawing.Point(304, 381)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(88, 16)
        Me.Label19.TabIndex = 166
        Me.Label19.Text = "DATA MODE"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label15.Location = New System.Drawing.Point(441, 508)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 16)
        Me.Label15.TabIndex = 167
        Me.Label15.Text = "TCP SERVER"
        '
        'Winsock1
        '
        Me.Winsock1.Enabled = True
        Me.Winsock1.Location = New System.Drawing.Point(7, 4)
        Me.Winsock1.Name = "Winsock1"
        Me.Winsock1.OcxState = CType(resources.GetObject("Winsock1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Winsock1.Size = New System.Drawing.Size(28, 28)
        Me.Winsock1.TabIndex = 158
        '
        'GARVEVEL_APP
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Navy
        Me.ClientSize = New System.Drawing.Size(611, 582)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.ComboBox_DATA_MODE)
        Me.Controls.Add(Me.RadioButton_Open_File)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.ComboBox_Baud)
        Me.Controls.Add(Me.ComboBox_COM)
        Me.Controls.Add(Me.CheckBox_COM)
        Me.Controls.Add(Me.Winsock1)
        Me.Controls.Add(Me.TextBox_net_link)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox_TCP_Port)
        Me.Controls.Add(Me.Button_server)
        Me.Controls.Add(Me.RadioButton_server)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox_IP)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox_APN_Port)
        Me.Controls.Add(Me.Label_Pass)
        Me.Controls.Add(Me.TextBox_Pass)
        Me.Controls.Add(Me.Label_User)
        Me.Controls.Add(Me.TextBox_User)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox_APN)
        Me.Controls.Add(Me.TextBox_RADIUS)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ComboBox_MEM)
        Me.Controls.Add(Me.RadioButton_RT_ALL)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBox_SMS_FRQ)
        Me.Controls.Add(Me.CheckBox_SMS_CENTER)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.ComboBox_ONTIME_OUT1)
        Me.Controls.Add(Me.ComboBox_OUT1)
        Me.Controls.Add(Me.TextBox_SMS_CENTER)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Button_CLEAR)
        Me.Controls.Add(Me.TextBox_INPUT)
        Me.Controls.Add(Me.TextBox_SMS_NUMBER)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button_APLLY_SETTINGS)
        Me.Controls.Add(Me.Button_READ_SETTINGS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioButton_SAVE)
        Me.Controls.Add(Me.RadioButton_FORMAT_MEMORY)
        Me.Controls.Add(Me.RadioButton_DOWNLOAD_MEMORY)
        Me.Controls.Add(Me.RadioButton_REAL_TIME)
        Me.Controls.Add(Me.RadioButton_SETTINGS)
        Me.Controls.Add(Me.Button_BREO_M)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(627, 620)
        Me.MinimumSize = New System.Drawing.Size(627, 620)
        Me.Name = "GARVEVEL_APP"
        Me.Text = "GARVEVEL  GPS-GSM TRACKING 4.1 (Sample Author ©) "
        CType(Me.Winsock1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
