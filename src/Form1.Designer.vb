Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.DecoderCalButton1 = New System.Windows.Forms.Button()
        Me.EncoderCalButton1 = New System.Windows.Forms.Button()
        Me.UplinkIOCalButton = New System.Windows.Forms.Button()
        Me.DecoderCalButton2 = New System.Windows.Forms.Button()
        Me.DownlinkIOCalButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.NetworkLoopIOCalButton = New System.Windows.Forms.Button()
        Me.MobileLoopIOCalButton = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MobileInCalButton = New System.Windows.Forms.Button()
        Me.DecoderCalBrowseButton1 = New System.Windows.Forms.Button()
        Me.MobileInCalBrowseButton1 = New System.Windows.Forms.Button()
        Me.DecoderCalBrowseButton2 = New System.Windows.Forms.Button()
        Me.EncoderCalBrowseButton1 = New System.Windows.Forms.Button()
        Me.MobileInCalBrowseButton2 = New System.Windows.Forms.Button()
        Me.MobileOutCalBrowseButton2 = New System.Windows.Forms.Button()
        Me.MobileOutCalBrowseButton1 = New System.Windows.Forms.Button()
        Me.EncoderCalBrowseButton2 = New System.Windows.Forms.Button()
        Me.DecoderCalBrowseButton3 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UplinkSetupLoadButton = New System.Windows.Forms.Button()
        Me.DownlinkSetupLoadButton = New System.Windows.Forms.Button()
        Me.NetworkLoopSetupLoadButton = New System.Windows.Forms.Button()
        Me.MobileLoopSetupLoadButton = New System.Windows.Forms.Button()
        Me.UplinkSetupBrowseButton = New System.Windows.Forms.Button()
        Me.DownlinkSetupBrowseButton = New System.Windows.Forms.Button()
        Me.NetworkLoopBrowseButton = New System.Windows.Forms.Button()
        Me.MobileLoopBrowseButton = New System.Windows.Forms.Button()
        Me.ShowUplinkSchematicButton = New System.Windows.Forms.Button()
        Me.ShowUplinkInstructionsButton = New System.Windows.Forms.Button()
        Me.ShowDownlinkInstructionsButton = New System.Windows.Forms.Button()
        Me.ShowDownlinkSchematicButton = New System.Windows.Forms.Button()
        Me.ShowNetworkLoopInstructionsButton = New System.Windows.Forms.Button()
        Me.ShowNetworkLoopSchematicButton = New System.Windows.Forms.Button()
        Me.ShowMobileLoopInstructionsButton = New System.Windows.Forms.Button()
        Me.ShowMobileLoopSchematicButton = New System.Windows.Forms.Button()
        Me.WavFileClearButton1 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.WavFileBrowseButton1 = New System.Windows.Forms.Button()
        Me.WavFileTextBox1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dBFSUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DecoderCalValueTextBox1 = New System.Windows.Forms.TextBox()
        Me.MobileInCalValueTextBox1 = New System.Windows.Forms.TextBox()
        Me.WavFileClearButton2 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.WavFileBrowseButton2 = New System.Windows.Forms.Button()
        Me.WavFileTextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dBFSUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DecoderCalValueTextBox2 = New System.Windows.Forms.TextBox()
        Me.MobileOutCalFileTextBox1 = New System.Windows.Forms.TextBox()
        Me.MobileOutCalValueTextBox1 = New System.Windows.Forms.TextBox()
        Me.EncoderCalValueTextBox1 = New System.Windows.Forms.TextBox()
        Me.EncoderCalFileTextBox1 = New System.Windows.Forms.TextBox()
        Me.DecoderCalFileTextBox2 = New System.Windows.Forms.TextBox()
        Me.WavFileClearButton3 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.WavFileBrowseButton3 = New System.Windows.Forms.Button()
        Me.WavFileTextBox3 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dBFSUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MobileInCalValueTextBox2 = New System.Windows.Forms.TextBox()
        Me.MobileOutCalValueTextBox2 = New System.Windows.Forms.TextBox()
        Me.EncoderCalButton2 = New System.Windows.Forms.Button()
        Me.DecoderCalButton3 = New System.Windows.Forms.Button()
        Me.WavFileClearButton4 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.WavFileBrowseButton4 = New System.Windows.Forms.Button()
        Me.WavFileTextBox4 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.dBFSUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.EncoderCalValueTextBox2 = New System.Windows.Forms.TextBox()
        Me.DecoderCalValueTextBox3 = New System.Windows.Forms.TextBox()
        Me.MISpeechCalButton = New System.Windows.Forms.Button()
        Me.GenFiltBrowseButton = New System.Windows.Forms.Button()
        Me.GenFiltBrowseButton1 = New System.Windows.Forms.Button()
        Me.AnFiltBrowseButton1 = New System.Windows.Forms.Button()
        Me.AnFiltBrowseButton2 = New System.Windows.Forms.Button()
        Me.UplinkIOSpeechCalButton = New System.Windows.Forms.Button()
        Me.MobileOutCalButton = New System.Windows.Forms.Button()
        Me.DownlinkIOSpeechCalButton = New System.Windows.Forms.Button()
        Me.NetworkLoopSpeechCalButton = New System.Windows.Forms.Button()
        Me.MobileLoopSpeechCalButton = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.FSCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton26 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.GenFiltTextBox = New System.Windows.Forms.TextBox()
        Me.GenFiltCheckBox = New System.Windows.Forms.CheckBox()
        Me.MobileInCalFileTextBox1 = New System.Windows.Forms.TextBox()
        Me.DecoderCalFileTextBox1 = New System.Windows.Forms.TextBox()
        Me.UplinkSetupTextBox = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.FSCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.AnFiltTextBox2 = New System.Windows.Forms.TextBox()
        Me.AnFiltCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.DownlinkSetupTextBox = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.FSCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.AnFiltTextBox1 = New System.Windows.Forms.TextBox()
        Me.AnFiltCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GenFiltTextBox1 = New System.Windows.Forms.TextBox()
        Me.GenFiltCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.MobileInCalFileTextBox2 = New System.Windows.Forms.TextBox()
        Me.NetworkLoopSetupTextBox = New System.Windows.Forms.TextBox()
        Me.MobileOutCalFileTextBox2 = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.FSCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.MobileLoopSetupTextBox = New System.Windows.Forms.TextBox()
        Me.EncoderCalFileTextBox2 = New System.Windows.Forms.TextBox()
        Me.DecoderCalFileTextBox3 = New System.Windows.Forms.TextBox()
        Me.MinimizeCheckBox = New System.Windows.Forms.CheckBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.StartCheckBox = New System.Windows.Forms.CheckBox()
        Me.ClearButton = New System.Windows.Forms.Button()
        CType(Me.dBFSUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBFSUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBFSUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBFSUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        'DecoderCalButton1
        Me.DecoderCalButton1.Location = New System.Drawing.Point(16, 56)
        Me.DecoderCalButton1.Name = "DecoderCalButton1"
        Me.DecoderCalButton1.Size = New System.Drawing.Size(128, 23)
        Me.DecoderCalButton1.TabIndex = 2
        Me.DecoderCalButton1.Text = "Decoder Cal."
        Me.ToolTip1.SetToolTip(Me.DecoderCalButton1, "Measures FS output voltage of system simulator")
        'EncoderCalButton1
        Me.EncoderCalButton1.Location = New System.Drawing.Point(16, 96)
        Me.EncoderCalButton1.Name = "EncoderCalButton1"
        Me.EncoderCalButton1.Size = New System.Drawing.Size(128, 23)
        Me.EncoderCalButton1.TabIndex = 4
        Me.EncoderCalButton1.Text = "Encoder Cal."
        Me.ToolTip1.SetToolTip(Me.EncoderCalButton1, "Determines FS input voltage of system simulator and mobile output voltage")
        'UplinkIOCalButton
        Me.UplinkIOCalButton.Location = New System.Drawing.Point(16, 176)
        Me.UplinkIOCalButton.Name = "UplinkIOCalButton"
        Me.UplinkIOCalButton.Size = New System.Drawing.Size(128, 23)
        Me.UplinkIOCalButton.TabIndex = 6
        Me.UplinkIOCalButton.Text = "In/Out Cal."
        Me.ToolTip1.SetToolTip(Me.UplinkIOCalButton, "Alternative method using the input/output-curve")
        'DecoderCalButton2
        Me.DecoderCalButton2.Location = New System.Drawing.Point(16, 56)
        Me.DecoderCalButton2.Name = "DecoderCalButton2"
        Me.DecoderCalButton2.Size = New System.Drawing.Size(128, 23)
        Me.DecoderCalButton2.TabIndex = 2
        Me.DecoderCalButton2.Text = "Decoder Cal."
        Me.ToolTip1.SetToolTip(Me.DecoderCalButton2, "Measures FS output voltage of system simulator")
        'DownlinkIOCalButton
        Me.DownlinkIOCalButton.Location = New System.Drawing.Point(16, 176)
        Me.DownlinkIOCalButton.Name = "DownlinkIOCalButton"
        Me.DownlinkIOCalButton.Size = New System.Drawing.Size(128, 23)
        Me.DownlinkIOCalButton.TabIndex = 7
        Me.DownlinkIOCalButton.Text = "In/Out Cal."
        Me.ToolTip1.SetToolTip(Me.DownlinkIOCalButton, "Alternative method using the input/output-curve")
        'CloseButton
        Me.CloseButton.Location = New System.Drawing.Point(568, 464)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(104, 23)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Close"
        'NetworkLoopIOCalButton
        Me.NetworkLoopIOCalButton.Location = New System.Drawing.Point(16, 136)
        Me.NetworkLoopIOCalButton.Name = "NetworkLoopIOCalButton"
        Me.NetworkLoopIOCalButton.Size = New System.Drawing.Size(128, 23)
        Me.NetworkLoopIOCalButton.TabIndex = 4
        Me.NetworkLoopIOCalButton.Text = "In/Out Cal."
        Me.ToolTip1.SetToolTip(Me.NetworkLoopIOCalButton, "Alternative method using the input/output-curve")
        'MobileLoopIOCalButton
        Me.MobileLoopIOCalButton.Location = New System.Drawing.Point(16, 136)
        Me.MobileLoopIOCalButton.Name = "MobileLoopIOCalButton"
        Me.MobileLoopIOCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileLoopIOCalButton.TabIndex = 4
        Me.MobileLoopIOCalButton.Text = "In/Out Cal."
        Me.ToolTip1.SetToolTip(Me.MobileLoopIOCalButton, "Alternative method using the input/output-curve")
        'MobileInCalButton
        Me.MobileInCalButton.Location = New System.Drawing.Point(16, 96)
        Me.MobileInCalButton.Name = "MobileInCalButton"
        Me.MobileInCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileInCalButton.TabIndex = 4
        Me.MobileInCalButton.Text = "Mobile Input Cal."
        Me.ToolTip1.SetToolTip(Me.MobileInCalButton, "Measures FS decoder output voltage")
        'DecoderCalBrowseButton1
        Me.DecoderCalBrowseButton1.Location = New System.Drawing.Point(448, 56)
        Me.DecoderCalBrowseButton1.Name = "DecoderCalBrowseButton1"
        Me.DecoderCalBrowseButton1.Size = New System.Drawing.Size(80, 23)
        Me.DecoderCalBrowseButton1.TabIndex = 3
        Me.DecoderCalBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.DecoderCalBrowseButton1, "Load decoder calibration from file")
        'MobileInCalBrowseButton1
        Me.MobileInCalBrowseButton1.Location = New System.Drawing.Point(448, 96)
        Me.MobileInCalBrowseButton1.Name = "MobileInCalBrowseButton1"
        Me.MobileInCalBrowseButton1.Size = New System.Drawing.Size(80, 23)
        Me.MobileInCalBrowseButton1.TabIndex = 5
        Me.MobileInCalBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.MobileInCalBrowseButton1, "Load mobile input calibration from file")
        'DecoderCalBrowseButton2
        Me.DecoderCalBrowseButton2.Location = New System.Drawing.Point(448, 56)
        Me.DecoderCalBrowseButton2.Name = "DecoderCalBrowseButton2"
        Me.DecoderCalBrowseButton2.Size = New System.Drawing.Size(80, 23)
        Me.DecoderCalBrowseButton2.TabIndex = 3
        Me.DecoderCalBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.DecoderCalBrowseButton2, "Load decoder calibration from file")
        'EncoderCalBrowseButton1
        Me.EncoderCalBrowseButton1.Location = New System.Drawing.Point(448, 96)
        Me.EncoderCalBrowseButton1.Name = "EncoderCalBrowseButton1"
        Me.EncoderCalBrowseButton1.Size = New System.Drawing.Size(80, 23)
        Me.EncoderCalBrowseButton1.TabIndex = 5
        Me.EncoderCalBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.EncoderCalBrowseButton1, "Load encoder calibration from file")
        'MobileInCalBrowseButton2
        Me.MobileInCalBrowseButton2.Location = New System.Drawing.Point(448, 56)
        Me.MobileInCalBrowseButton2.Name = "MobileInCalBrowseButton2"
        Me.MobileInCalBrowseButton2.Size = New System.Drawing.Size(80, 23)
        Me.MobileInCalBrowseButton2.TabIndex = 2
        Me.MobileInCalBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.MobileInCalBrowseButton2, "Load mobile input calibration from file")
        'MobileOutCalBrowseButton2
        Me.MobileOutCalBrowseButton2.Location = New System.Drawing.Point(448, 96)
        Me.MobileOutCalBrowseButton2.Name = "MobileOutCalBrowseButton2"
        Me.MobileOutCalBrowseButton2.Size = New System.Drawing.Size(80, 23)
        Me.MobileOutCalBrowseButton2.TabIndex = 3
        Me.MobileOutCalBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.MobileOutCalBrowseButton2, "Load mobile output calibration from file")
        'MobileOutCalBrowseButton1
        Me.MobileOutCalBrowseButton1.Location = New System.Drawing.Point(448, 136)
        Me.MobileOutCalBrowseButton1.Name = "MobileOutCalBrowseButton1"
        Me.MobileOutCalBrowseButton1.Size = New System.Drawing.Size(80, 23)
        Me.MobileOutCalBrowseButton1.TabIndex = 6
        Me.MobileOutCalBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.MobileOutCalBrowseButton1, "Load mobile output calibration from file")
        'EncoderCalBrowseButton2
        Me.EncoderCalBrowseButton2.Location = New System.Drawing.Point(448, 96)
        Me.EncoderCalBrowseButton2.Name = "EncoderCalBrowseButton2"
        Me.EncoderCalBrowseButton2.Size = New System.Drawing.Size(80, 23)
        Me.EncoderCalBrowseButton2.TabIndex = 3
        Me.EncoderCalBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.EncoderCalBrowseButton2, "Load encoder calibration")
        'DecoderCalBrowseButton3
        Me.DecoderCalBrowseButton3.Location = New System.Drawing.Point(448, 56)
        Me.DecoderCalBrowseButton3.Name = "DecoderCalBrowseButton3"
        Me.DecoderCalBrowseButton3.Size = New System.Drawing.Size(80, 23)
        Me.DecoderCalBrowseButton3.TabIndex = 2
        Me.DecoderCalBrowseButton3.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.DecoderCalBrowseButton3, "Load decoder calibration")
        'Label2
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 23)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Mobile Input Cal."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "FS input voltage of mobile phone")
        'Label3
        Me.Label3.Location = New System.Drawing.Point(16, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 23)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Mobile Output Cal."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label3, "FS output voltage of mobile phone")
        'UplinkSetupLoadButton
        Me.UplinkSetupLoadButton.Location = New System.Drawing.Point(16, 296)
        Me.UplinkSetupLoadButton.Name = "UplinkSetupLoadButton"
        Me.UplinkSetupLoadButton.Size = New System.Drawing.Size(128, 23)
        Me.UplinkSetupLoadButton.TabIndex = 7
        Me.UplinkSetupLoadButton.Text = "Load Setup"
        Me.ToolTip1.SetToolTip(Me.UplinkSetupLoadButton, "Loads setup for uplink and enters calibration values")
        'DownlinkSetupLoadButton
        Me.DownlinkSetupLoadButton.Location = New System.Drawing.Point(16, 296)
        Me.DownlinkSetupLoadButton.Name = "DownlinkSetupLoadButton"
        Me.DownlinkSetupLoadButton.Size = New System.Drawing.Size(128, 23)
        Me.DownlinkSetupLoadButton.TabIndex = 8
        Me.DownlinkSetupLoadButton.Text = "Load Setup"
        Me.ToolTip1.SetToolTip(Me.DownlinkSetupLoadButton, "Loads setup for downlink and enters calibration values")
        'NetworkLoopSetupLoadButton
        Me.NetworkLoopSetupLoadButton.Location = New System.Drawing.Point(16, 296)
        Me.NetworkLoopSetupLoadButton.Name = "NetworkLoopSetupLoadButton"
        Me.NetworkLoopSetupLoadButton.Size = New System.Drawing.Size(128, 23)
        Me.NetworkLoopSetupLoadButton.TabIndex = 5
        Me.NetworkLoopSetupLoadButton.Text = "Load Setup"
        Me.ToolTip1.SetToolTip(Me.NetworkLoopSetupLoadButton, "Loads setup for network loopback and enters calibration values")
        'MobileLoopSetupLoadButton
        Me.MobileLoopSetupLoadButton.Location = New System.Drawing.Point(16, 296)
        Me.MobileLoopSetupLoadButton.Name = "MobileLoopSetupLoadButton"
        Me.MobileLoopSetupLoadButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileLoopSetupLoadButton.TabIndex = 5
        Me.MobileLoopSetupLoadButton.Text = "Load Setup"
        Me.ToolTip1.SetToolTip(Me.MobileLoopSetupLoadButton, "d setup for mobile loopback and enters calibration values")
        'UplinkSetupBrowseButton
        Me.UplinkSetupBrowseButton.Location = New System.Drawing.Point(448, 296)
        Me.UplinkSetupBrowseButton.Name = "UplinkSetupBrowseButton"
        Me.UplinkSetupBrowseButton.Size = New System.Drawing.Size(192, 23)
        Me.UplinkSetupBrowseButton.TabIndex = 8
        Me.UplinkSetupBrowseButton.Text = "Browse and Load Setup"
        Me.ToolTip1.SetToolTip(Me.UplinkSetupBrowseButton, "Measures FS decoder output voltage")
        'DownlinkSetupBrowseButton
        Me.DownlinkSetupBrowseButton.Location = New System.Drawing.Point(448, 296)
        Me.DownlinkSetupBrowseButton.Name = "DownlinkSetupBrowseButton"
        Me.DownlinkSetupBrowseButton.Size = New System.Drawing.Size(192, 23)
        Me.DownlinkSetupBrowseButton.TabIndex = 9
        Me.DownlinkSetupBrowseButton.Text = "Browse and Load Setup"
        Me.ToolTip1.SetToolTip(Me.DownlinkSetupBrowseButton, "Measures FS decoder output voltage")
        'NetworkLoopBrowseButton
        Me.NetworkLoopBrowseButton.Location = New System.Drawing.Point(448, 296)
        Me.NetworkLoopBrowseButton.Name = "NetworkLoopBrowseButton"
        Me.NetworkLoopBrowseButton.Size = New System.Drawing.Size(192, 23)
        Me.NetworkLoopBrowseButton.TabIndex = 6
        Me.NetworkLoopBrowseButton.Text = "Browse and Load Setup"
        Me.ToolTip1.SetToolTip(Me.NetworkLoopBrowseButton, "Measures FS decoder output voltage")
        'MobileLoopBrowseButton
        Me.MobileLoopBrowseButton.Location = New System.Drawing.Point(448, 296)
        Me.MobileLoopBrowseButton.Name = "MobileLoopBrowseButton"
        Me.MobileLoopBrowseButton.Size = New System.Drawing.Size(192, 23)
        Me.MobileLoopBrowseButton.TabIndex = 6
        Me.MobileLoopBrowseButton.Text = "Browse and Load Setup"
        Me.ToolTip1.SetToolTip(Me.MobileLoopBrowseButton, "Measures FS decoder output voltage")
        'ShowUplinkSchematicButton
        Me.ShowUplinkSchematicButton.Location = New System.Drawing.Point(16, 16)
        Me.ShowUplinkSchematicButton.Name = "ShowUplinkSchematicButton"
        Me.ShowUplinkSchematicButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowUplinkSchematicButton.TabIndex = 0
        Me.ShowUplinkSchematicButton.Text = "Show Schematic"
        Me.ToolTip1.SetToolTip(Me.ShowUplinkSchematicButton, "Schematic for uplink test")
        'ShowUplinkInstructionsButton
        Me.ShowUplinkInstructionsButton.Location = New System.Drawing.Point(152, 16)
        Me.ShowUplinkInstructionsButton.Name = "ShowUplinkInstructionsButton"
        Me.ShowUplinkInstructionsButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowUplinkInstructionsButton.TabIndex = 1
        Me.ShowUplinkInstructionsButton.Text = "Show Instructions"
        Me.ToolTip1.SetToolTip(Me.ShowUplinkInstructionsButton, "Instructions for uplink calibration and test")
        'ShowDownlinkInstructionsButton
        Me.ShowDownlinkInstructionsButton.Location = New System.Drawing.Point(152, 16)
        Me.ShowDownlinkInstructionsButton.Name = "ShowDownlinkInstructionsButton"
        Me.ShowDownlinkInstructionsButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowDownlinkInstructionsButton.TabIndex = 1
        Me.ShowDownlinkInstructionsButton.Text = "Show Instructions"
        Me.ToolTip1.SetToolTip(Me.ShowDownlinkInstructionsButton, "Instructions for downlink calibration and test")
        'ShowDownlinkSchematicButton
        Me.ShowDownlinkSchematicButton.Location = New System.Drawing.Point(16, 16)
        Me.ShowDownlinkSchematicButton.Name = "ShowDownlinkSchematicButton"
        Me.ShowDownlinkSchematicButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowDownlinkSchematicButton.TabIndex = 0
        Me.ShowDownlinkSchematicButton.Text = "Show Schematic"
        Me.ToolTip1.SetToolTip(Me.ShowDownlinkSchematicButton, "Schematic for downlink")
        'ShowNetworkLoopInstructionsButton
        Me.ShowNetworkLoopInstructionsButton.Location = New System.Drawing.Point(152, 16)
        Me.ShowNetworkLoopInstructionsButton.Name = "ShowNetworkLoopInstructionsButton"
        Me.ShowNetworkLoopInstructionsButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowNetworkLoopInstructionsButton.TabIndex = 1
        Me.ShowNetworkLoopInstructionsButton.Text = "Show Instructions"
        Me.ToolTip1.SetToolTip(Me.ShowNetworkLoopInstructionsButton, "Instructions for measurement with loopback on the network side")
        'ShowNetworkLoopSchematicButton
        Me.ShowNetworkLoopSchematicButton.Location = New System.Drawing.Point(16, 16)
        Me.ShowNetworkLoopSchematicButton.Name = "ShowNetworkLoopSchematicButton"
        Me.ShowNetworkLoopSchematicButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowNetworkLoopSchematicButton.TabIndex = 0
        Me.ShowNetworkLoopSchematicButton.Text = "Show Schematic"
        Me.ToolTip1.SetToolTip(Me.ShowNetworkLoopSchematicButton, "Measures FS output voltage of system simulator")
        'ShowMobileLoopInstructionsButton
        Me.ShowMobileLoopInstructionsButton.Location = New System.Drawing.Point(152, 16)
        Me.ShowMobileLoopInstructionsButton.Name = "ShowMobileLoopInstructionsButton"
        Me.ShowMobileLoopInstructionsButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowMobileLoopInstructionsButton.TabIndex = 1
        Me.ShowMobileLoopInstructionsButton.Text = "Show Instructions"
        Me.ToolTip1.SetToolTip(Me.ShowMobileLoopInstructionsButton, "Instructions for measurement with loopback on the mobile side")
        'ShowMobileLoopSchematicButton
        Me.ShowMobileLoopSchematicButton.Location = New System.Drawing.Point(16, 16)
        Me.ShowMobileLoopSchematicButton.Name = "ShowMobileLoopSchematicButton"
        Me.ShowMobileLoopSchematicButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowMobileLoopSchematicButton.TabIndex = 0
        Me.ShowMobileLoopSchematicButton.Text = "Show Schematic"
        Me.ToolTip1.SetToolTip(Me.ShowMobileLoopSchematicButton, "Schematic for loopback on the mobile side")
        'WavFileClearButton1
        Me.WavFileClearButton1.Location = New System.Drawing.Point(536, 216)
        Me.WavFileClearButton1.Name = "WavFileClearButton1"
        Me.WavFileClearButton1.Size = New System.Drawing.Size(80, 23)
        Me.WavFileClearButton1.TabIndex = 27
        Me.WavFileClearButton1.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.WavFileClearButton1, "Load mobile input calibration from file")
        'Label14
        Me.Label14.Location = New System.Drawing.Point(16, 216)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 23)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Test Signal wav File"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label14, "FS output voltage of mobile phone")
        'WavFileBrowseButton1
        Me.WavFileBrowseButton1.Location = New System.Drawing.Point(448, 216)
        Me.WavFileBrowseButton1.Name = "WavFileBrowseButton1"
        Me.WavFileBrowseButton1.Size = New System.Drawing.Size(80, 23)
        Me.WavFileBrowseButton1.TabIndex = 24
        Me.WavFileBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.WavFileBrowseButton1, "Load mobile input calibration from file")
        'WavFileTextBox1
        Me.WavFileTextBox1.Location = New System.Drawing.Point(152, 216)
        Me.WavFileTextBox1.Name = "WavFileTextBox1"
        Me.WavFileTextBox1.ReadOnly = True
        Me.WavFileTextBox1.Size = New System.Drawing.Size(288, 21)
        Me.WavFileTextBox1.TabIndex = 25
        Me.WavFileTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.WavFileTextBox1, "Path name of test signal file")
        'Label8
        Me.Label8.Location = New System.Drawing.Point(224, 256)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(376, 23)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "dBFs (peak) of mobile input"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label8, "FS output voltage of mobile phone")
        'dBFSUpDown1
        Me.dBFSUpDown1.DecimalPlaces = 1
        Me.dBFSUpDown1.Location = New System.Drawing.Point(152, 256)
        Me.dBFSUpDown1.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.dBFSUpDown1.Name = "dBFSUpDown1"
        Me.dBFSUpDown1.Size = New System.Drawing.Size(64, 21)
        Me.dBFSUpDown1.TabIndex = 22
        Me.dBFSUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.dBFSUpDown1, "FS peak voltage of signal in terms of dBFS at the mobile input")
        'Label9
        Me.Label9.Location = New System.Drawing.Point(16, 256)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(136, 23)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Set Fs of wav file to"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "FS output voltage of mobile phone")
        'DecoderCalValueTextBox1
        Me.DecoderCalValueTextBox1.Location = New System.Drawing.Point(536, 56)
        Me.DecoderCalValueTextBox1.Name = "DecoderCalValueTextBox1"
        Me.DecoderCalValueTextBox1.ReadOnly = True
        Me.DecoderCalValueTextBox1.Size = New System.Drawing.Size(104, 21)
        Me.DecoderCalValueTextBox1.TabIndex = 10
        Me.DecoderCalValueTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.DecoderCalValueTextBox1, "FS peak decoder output voltage")
        'MobileInCalValueTextBox1
        Me.MobileInCalValueTextBox1.Location = New System.Drawing.Point(536, 96)
        Me.MobileInCalValueTextBox1.Name = "MobileInCalValueTextBox1"
        Me.MobileInCalValueTextBox1.ReadOnly = True
        Me.MobileInCalValueTextBox1.Size = New System.Drawing.Size(104, 21)
        Me.MobileInCalValueTextBox1.TabIndex = 12
        Me.MobileInCalValueTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileInCalValueTextBox1, "FS peak mobile input voltage")
        'WavFileClearButton2
        Me.WavFileClearButton2.Location = New System.Drawing.Point(536, 216)
        Me.WavFileClearButton2.Name = "WavFileClearButton2"
        Me.WavFileClearButton2.Size = New System.Drawing.Size(80, 23)
        Me.WavFileClearButton2.TabIndex = 30
        Me.WavFileClearButton2.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.WavFileClearButton2, "Load mobile input calibration from file")
        'Label15
        Me.Label15.Location = New System.Drawing.Point(16, 216)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(128, 23)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Test Signal wav File"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label15, "FS output voltage of mobile phone")
        'WavFileBrowseButton2
        Me.WavFileBrowseButton2.Location = New System.Drawing.Point(448, 216)
        Me.WavFileBrowseButton2.Name = "WavFileBrowseButton2"
        Me.WavFileBrowseButton2.Size = New System.Drawing.Size(80, 23)
        Me.WavFileBrowseButton2.TabIndex = 27
        Me.WavFileBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.WavFileBrowseButton2, "Load mobile input calibration from file")
        'WavFileTextBox2
        Me.WavFileTextBox2.Location = New System.Drawing.Point(152, 216)
        Me.WavFileTextBox2.Name = "WavFileTextBox2"
        Me.WavFileTextBox2.ReadOnly = True
        Me.WavFileTextBox2.Size = New System.Drawing.Size(288, 21)
        Me.WavFileTextBox2.TabIndex = 28
        Me.WavFileTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.WavFileTextBox2, "Path name of test signal file")
        'Label7
        Me.Label7.Location = New System.Drawing.Point(224, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(200, 23)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "dBFs (peak) of encoder input"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "FS output voltage of mobile phone")
        'dBFSUpDown2
        Me.dBFSUpDown2.DecimalPlaces = 1
        Me.dBFSUpDown2.Location = New System.Drawing.Point(152, 256)
        Me.dBFSUpDown2.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.dBFSUpDown2.Name = "dBFSUpDown2"
        Me.dBFSUpDown2.Size = New System.Drawing.Size(64, 21)
        Me.dBFSUpDown2.TabIndex = 19
        Me.dBFSUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.dBFSUpDown2, "FS peak voltage of signal in terms of dBFS at the encoder input")
        'Label6
        Me.Label6.Location = New System.Drawing.Point(16, 256)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 23)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Set Fs of wav file to"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label6, "FS output voltage of mobile phone")
        'DecoderCalValueTextBox2
        Me.DecoderCalValueTextBox2.Location = New System.Drawing.Point(536, 56)
        Me.DecoderCalValueTextBox2.Name = "DecoderCalValueTextBox2"
        Me.DecoderCalValueTextBox2.ReadOnly = True
        Me.DecoderCalValueTextBox2.Size = New System.Drawing.Size(104, 21)
        Me.DecoderCalValueTextBox2.TabIndex = 11
        Me.DecoderCalValueTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.DecoderCalValueTextBox2, "FS peak decoder output voltage")
        'MobileOutCalFileTextBox1
        Me.MobileOutCalFileTextBox1.Location = New System.Drawing.Point(152, 136)
        Me.MobileOutCalFileTextBox1.Name = "MobileOutCalFileTextBox1"
        Me.MobileOutCalFileTextBox1.ReadOnly = True
        Me.MobileOutCalFileTextBox1.Size = New System.Drawing.Size(288, 21)
        Me.MobileOutCalFileTextBox1.TabIndex = 15
        Me.MobileOutCalFileTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileOutCalFileTextBox1, "Path name for mobile output calibration file")
        'MobileOutCalValueTextBox1
        Me.MobileOutCalValueTextBox1.Location = New System.Drawing.Point(536, 136)
        Me.MobileOutCalValueTextBox1.Name = "MobileOutCalValueTextBox1"
        Me.MobileOutCalValueTextBox1.ReadOnly = True
        Me.MobileOutCalValueTextBox1.Size = New System.Drawing.Size(104, 21)
        Me.MobileOutCalValueTextBox1.TabIndex = 16
        Me.MobileOutCalValueTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileOutCalValueTextBox1, "FS peak mobile output voltage")
        'EncoderCalValueTextBox1
        Me.EncoderCalValueTextBox1.Location = New System.Drawing.Point(536, 96)
        Me.EncoderCalValueTextBox1.Name = "EncoderCalValueTextBox1"
        Me.EncoderCalValueTextBox1.ReadOnly = True
        Me.EncoderCalValueTextBox1.Size = New System.Drawing.Size(104, 21)
        Me.EncoderCalValueTextBox1.TabIndex = 13
        Me.EncoderCalValueTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.EncoderCalValueTextBox1, "FS peak encoder input voltage")
        'EncoderCalFileTextBox1
        Me.EncoderCalFileTextBox1.Location = New System.Drawing.Point(152, 96)
        Me.EncoderCalFileTextBox1.Name = "EncoderCalFileTextBox1"
        Me.EncoderCalFileTextBox1.ReadOnly = True
        Me.EncoderCalFileTextBox1.Size = New System.Drawing.Size(288, 21)
        Me.EncoderCalFileTextBox1.TabIndex = 12
        Me.EncoderCalFileTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.EncoderCalFileTextBox1, "Path name for encoder calibration file")
        'DecoderCalFileTextBox2
        Me.DecoderCalFileTextBox2.Location = New System.Drawing.Point(152, 56)
        Me.DecoderCalFileTextBox2.Name = "DecoderCalFileTextBox2"
        Me.DecoderCalFileTextBox2.ReadOnly = True
        Me.DecoderCalFileTextBox2.Size = New System.Drawing.Size(288, 21)
        Me.DecoderCalFileTextBox2.TabIndex = 10
        Me.DecoderCalFileTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.DecoderCalFileTextBox2, "Path name for decoder calibration file")
        'WavFileClearButton3
        Me.WavFileClearButton3.Location = New System.Drawing.Point(536, 216)
        Me.WavFileClearButton3.Name = "WavFileClearButton3"
        Me.WavFileClearButton3.Size = New System.Drawing.Size(80, 23)
        Me.WavFileClearButton3.TabIndex = 30
        Me.WavFileClearButton3.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.WavFileClearButton3, "Load mobile input calibration from file")
        'Label16
        Me.Label16.Location = New System.Drawing.Point(16, 216)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(128, 23)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Test Signal wav File"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label16, "FS output voltage of mobile phone")
        'WavFileBrowseButton3
        Me.WavFileBrowseButton3.Location = New System.Drawing.Point(448, 216)
        Me.WavFileBrowseButton3.Name = "WavFileBrowseButton3"
        Me.WavFileBrowseButton3.Size = New System.Drawing.Size(80, 23)
        Me.WavFileBrowseButton3.TabIndex = 27
        Me.WavFileBrowseButton3.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.WavFileBrowseButton3, "Load mobile input calibration from file")
        'WavFileTextBox3
        Me.WavFileTextBox3.Location = New System.Drawing.Point(152, 216)
        Me.WavFileTextBox3.Name = "WavFileTextBox3"
        Me.WavFileTextBox3.ReadOnly = True
        Me.WavFileTextBox3.Size = New System.Drawing.Size(288, 21)
        Me.WavFileTextBox3.TabIndex = 28
        Me.WavFileTextBox3.Text = ""
        Me.ToolTip1.SetToolTip(Me.WavFileTextBox3, "Path name of test signal file")
        'Label10
        Me.Label10.Location = New System.Drawing.Point(224, 256)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(208, 23)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "dBFs (peak) of mobile input"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label10, "FS output voltage of mobile phone")
        'dBFSUpDown3
        Me.dBFSUpDown3.DecimalPlaces = 1
        Me.dBFSUpDown3.Location = New System.Drawing.Point(152, 256)
        Me.dBFSUpDown3.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.dBFSUpDown3.Name = "dBFSUpDown3"
        Me.dBFSUpDown3.Size = New System.Drawing.Size(64, 21)
        Me.dBFSUpDown3.TabIndex = 22
        Me.dBFSUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.dBFSUpDown3, "FS peak voltage of signal in terms of dBFS at the mobile input")
        'Label11
        Me.Label11.Location = New System.Drawing.Point(16, 256)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 23)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Set Fs of wav file to"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label11, "FS output voltage of mobile phone")
        'MobileInCalValueTextBox2
        Me.MobileInCalValueTextBox2.Location = New System.Drawing.Point(536, 56)
        Me.MobileInCalValueTextBox2.Name = "MobileInCalValueTextBox2"
        Me.MobileInCalValueTextBox2.ReadOnly = True
        Me.MobileInCalValueTextBox2.Size = New System.Drawing.Size(104, 21)
        Me.MobileInCalValueTextBox2.TabIndex = 9
        Me.MobileInCalValueTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileInCalValueTextBox2, "FS peak mobile input voltage")
        'MobileOutCalValueTextBox2
        Me.MobileOutCalValueTextBox2.Location = New System.Drawing.Point(536, 96)
        Me.MobileOutCalValueTextBox2.Name = "MobileOutCalValueTextBox2"
        Me.MobileOutCalValueTextBox2.ReadOnly = True
        Me.MobileOutCalValueTextBox2.Size = New System.Drawing.Size(104, 21)
        Me.MobileOutCalValueTextBox2.TabIndex = 12
        Me.MobileOutCalValueTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileOutCalValueTextBox2, "FS peak mobile output voltage")
        'EncoderCalButton2
        Me.EncoderCalButton2.Location = New System.Drawing.Point(16, 96)
        Me.EncoderCalButton2.Name = "EncoderCalButton2"
        Me.EncoderCalButton2.Size = New System.Drawing.Size(128, 23)
        Me.EncoderCalButton2.TabIndex = 32
        Me.EncoderCalButton2.Text = "Encoder Cal."
        Me.ToolTip1.SetToolTip(Me.EncoderCalButton2, "Determines FS input voltage of system simulator and mobile output voltage")
        'DecoderCalButton3
        Me.DecoderCalButton3.Location = New System.Drawing.Point(16, 56)
        Me.DecoderCalButton3.Name = "DecoderCalButton3"
        Me.DecoderCalButton3.Size = New System.Drawing.Size(128, 23)
        Me.DecoderCalButton3.TabIndex = 31
        Me.DecoderCalButton3.Text = "Decoder Cal."
        Me.ToolTip1.SetToolTip(Me.DecoderCalButton3, "Measures FS output voltage of system simulator")
        'WavFileClearButton4
        Me.WavFileClearButton4.Location = New System.Drawing.Point(536, 216)
        Me.WavFileClearButton4.Name = "WavFileClearButton4"
        Me.WavFileClearButton4.Size = New System.Drawing.Size(80, 23)
        Me.WavFileClearButton4.TabIndex = 30
        Me.WavFileClearButton4.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.WavFileClearButton4, "Load mobile input calibration from file")
        'Label17
        Me.Label17.Location = New System.Drawing.Point(16, 216)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 23)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Test Signal wav File"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label17, "FS output voltage of mobile phone")
        'WavFileBrowseButton4
        Me.WavFileBrowseButton4.Location = New System.Drawing.Point(448, 216)
        Me.WavFileBrowseButton4.Name = "WavFileBrowseButton4"
        Me.WavFileBrowseButton4.Size = New System.Drawing.Size(80, 23)
        Me.WavFileBrowseButton4.TabIndex = 27
        Me.WavFileBrowseButton4.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.WavFileBrowseButton4, "Load mobile input calibration from file")
        'WavFileTextBox4
        Me.WavFileTextBox4.Location = New System.Drawing.Point(152, 216)
        Me.WavFileTextBox4.Name = "WavFileTextBox4"
        Me.WavFileTextBox4.ReadOnly = True
        Me.WavFileTextBox4.Size = New System.Drawing.Size(288, 21)
        Me.WavFileTextBox4.TabIndex = 28
        Me.WavFileTextBox4.Text = ""
        Me.ToolTip1.SetToolTip(Me.WavFileTextBox4, "Path name of test signal file")
        'Label12
        Me.Label12.Location = New System.Drawing.Point(224, 256)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(208, 23)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "dBFs (peak) of encoder input"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label12, "FS output voltage of mobile phone")
        'dBFSUpDown4
        Me.dBFSUpDown4.DecimalPlaces = 1
        Me.dBFSUpDown4.Location = New System.Drawing.Point(152, 256)
        Me.dBFSUpDown4.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.dBFSUpDown4.Name = "dBFSUpDown4"
        Me.dBFSUpDown4.Size = New System.Drawing.Size(64, 21)
        Me.dBFSUpDown4.TabIndex = 22
        Me.dBFSUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.dBFSUpDown4, "FS peak voltage of signal in terms of dBFS at the encoder input")
        'Label13
        Me.Label13.Location = New System.Drawing.Point(16, 256)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(136, 23)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "Set Fs of wav file to"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label13, "FS output voltage of mobile phone")
        'EncoderCalValueTextBox2
        Me.EncoderCalValueTextBox2.Location = New System.Drawing.Point(536, 96)
        Me.EncoderCalValueTextBox2.Name = "EncoderCalValueTextBox2"
        Me.EncoderCalValueTextBox2.ReadOnly = True
        Me.EncoderCalValueTextBox2.Size = New System.Drawing.Size(104, 21)
        Me.EncoderCalValueTextBox2.TabIndex = 12
        Me.EncoderCalValueTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.EncoderCalValueTextBox2, "FS peak encoder input voltage")
        'DecoderCalValueTextBox3
        Me.DecoderCalValueTextBox3.Location = New System.Drawing.Point(536, 56)
        Me.DecoderCalValueTextBox3.Name = "DecoderCalValueTextBox3"
        Me.DecoderCalValueTextBox3.ReadOnly = True
        Me.DecoderCalValueTextBox3.Size = New System.Drawing.Size(104, 21)
        Me.DecoderCalValueTextBox3.TabIndex = 9
        Me.DecoderCalValueTextBox3.Text = ""
        Me.ToolTip1.SetToolTip(Me.DecoderCalValueTextBox3, "FS peak decoder output voltage")
        'MISpeechCalButton
        Me.MISpeechCalButton.Location = New System.Drawing.Point(16, 136)
        Me.MISpeechCalButton.Name = "MISpeechCalButton"
        Me.MISpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MISpeechCalButton.TabIndex = 28
        Me.MISpeechCalButton.Text = "M. I.  Speech Cal."
        Me.ToolTip1.SetToolTip(Me.MISpeechCalButton, "Measures FS decoder output voltage")
        'GenFiltBrowseButton
        Me.GenFiltBrowseButton.Location = New System.Drawing.Point(448, 336)
        Me.GenFiltBrowseButton.Name = "GenFiltBrowseButton"
        Me.GenFiltBrowseButton.Size = New System.Drawing.Size(80, 23)
        Me.GenFiltBrowseButton.TabIndex = 31
        Me.GenFiltBrowseButton.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.GenFiltBrowseButton, "Load mobile input calibration from file")
        'GenFiltBrowseButton1
        Me.GenFiltBrowseButton1.Location = New System.Drawing.Point(448, 336)
        Me.GenFiltBrowseButton1.Name = "GenFiltBrowseButton1"
        Me.GenFiltBrowseButton1.Size = New System.Drawing.Size(80, 23)
        Me.GenFiltBrowseButton1.TabIndex = 34
        Me.GenFiltBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.GenFiltBrowseButton1, "Load mobile input calibration from file")
        'AnFiltBrowseButton1
        Me.AnFiltBrowseButton1.Location = New System.Drawing.Point(448, 376)
        Me.AnFiltBrowseButton1.Name = "AnFiltBrowseButton1"
        Me.AnFiltBrowseButton1.Size = New System.Drawing.Size(80, 23)
        Me.AnFiltBrowseButton1.TabIndex = 37
        Me.AnFiltBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.AnFiltBrowseButton1, "Load mobile input calibration from file")
        'AnFiltBrowseButton2
        Me.AnFiltBrowseButton2.Location = New System.Drawing.Point(448, 376)
        Me.AnFiltBrowseButton2.Name = "AnFiltBrowseButton2"
        Me.AnFiltBrowseButton2.Size = New System.Drawing.Size(80, 23)
        Me.AnFiltBrowseButton2.TabIndex = 40
        Me.AnFiltBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.AnFiltBrowseButton2, "Load mobile input calibration from file")
        'UplinkIOSpeechCalButton
        Me.UplinkIOSpeechCalButton.Location = New System.Drawing.Point(152, 176)
        Me.UplinkIOSpeechCalButton.Name = "UplinkIOSpeechCalButton"
        Me.UplinkIOSpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.UplinkIOSpeechCalButton.TabIndex = 32
        Me.UplinkIOSpeechCalButton.Text = "In/Out Speech Cal."
        Me.ToolTip1.SetToolTip(Me.UplinkIOSpeechCalButton, "Alternative method using the input/output-curve")
        'MobileOutCalButton
        Me.MobileOutCalButton.Location = New System.Drawing.Point(16, 136)
        Me.MobileOutCalButton.Name = "MobileOutCalButton"
        Me.MobileOutCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileOutCalButton.TabIndex = 41
        Me.MobileOutCalButton.Text = "Mobile Outp. Cal."
        Me.ToolTip1.SetToolTip(Me.MobileOutCalButton, "Determines FS input voltage of system simulator and mobile output voltage")
        'DownlinkIOSpeechCalButton
        Me.DownlinkIOSpeechCalButton.Location = New System.Drawing.Point(152, 176)
        Me.DownlinkIOSpeechCalButton.Name = "DownlinkIOSpeechCalButton"
        Me.DownlinkIOSpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.DownlinkIOSpeechCalButton.TabIndex = 43
        Me.DownlinkIOSpeechCalButton.Text = "In/Out Speech Cal."
        Me.ToolTip1.SetToolTip(Me.DownlinkIOSpeechCalButton, "Alternative method using the input/output-curve")
        'NetworkLoopSpeechCalButton
        Me.NetworkLoopSpeechCalButton.Location = New System.Drawing.Point(152, 136)
        Me.NetworkLoopSpeechCalButton.Name = "NetworkLoopSpeechCalButton"
        Me.NetworkLoopSpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.NetworkLoopSpeechCalButton.TabIndex = 39
        Me.NetworkLoopSpeechCalButton.Text = "In/Out Speech Cal."
        Me.ToolTip1.SetToolTip(Me.NetworkLoopSpeechCalButton, "Alternative method using the input/output-curve")
        'MobileLoopSpeechCalButton
        Me.MobileLoopSpeechCalButton.Location = New System.Drawing.Point(152, 136)
        Me.MobileLoopSpeechCalButton.Name = "MobileLoopSpeechCalButton"
        Me.MobileLoopSpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileLoopSpeechCalButton.TabIndex = 37
        Me.MobileLoopSpeechCalButton.Text = "In/Out Speech Cal."
        Me.ToolTip1.SetToolTip(Me.MobileLoopSpeechCalButton, "Alternative method using the input/output-curve")
        'TabControl1
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(664, 440)
        Me.TabControl1.TabIndex = 0
        'TabPage1
        Me.TabPage1.Controls.Add(Me.FSCheckBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.UplinkIOSpeechCalButton)
        Me.TabPage1.Controls.Add(Me.GenFiltBrowseButton)
        Me.TabPage1.Controls.Add(Me.GenFiltTextBox)
        Me.TabPage1.Controls.Add(Me.GenFiltCheckBox)
        Me.TabPage1.Controls.Add(Me.MISpeechCalButton)
        Me.TabPage1.Controls.Add(Me.WavFileClearButton1)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.WavFileBrowseButton1)
        Me.TabPage1.Controls.Add(Me.WavFileTextBox1)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.dBFSUpDown1)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.ShowUplinkInstructionsButton)
        Me.TabPage1.Controls.Add(Me.ShowUplinkSchematicButton)
        Me.TabPage1.Controls.Add(Me.UplinkSetupBrowseButton)
        Me.TabPage1.Controls.Add(Me.MobileInCalBrowseButton1)
        Me.TabPage1.Controls.Add(Me.DecoderCalButton1)
        Me.TabPage1.Controls.Add(Me.UplinkIOCalButton)
        Me.TabPage1.Controls.Add(Me.MobileInCalFileTextBox1)
        Me.TabPage1.Controls.Add(Me.DecoderCalValueTextBox1)
        Me.TabPage1.Controls.Add(Me.DecoderCalFileTextBox1)
        Me.TabPage1.Controls.Add(Me.DecoderCalBrowseButton1)
        Me.TabPage1.Controls.Add(Me.UplinkSetupTextBox)
        Me.TabPage1.Controls.Add(Me.MobileInCalValueTextBox1)
        Me.TabPage1.Controls.Add(Me.MobileInCalButton)
        Me.TabPage1.Controls.Add(Me.UplinkSetupLoadButton)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(656, 414)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Uplink"
        'FSCheckBox1
        Me.FSCheckBox1.Location = New System.Drawing.Point(448, 256)
        Me.FSCheckBox1.Name = "FSCheckBox1"
        Me.FSCheckBox1.Size = New System.Drawing.Size(168, 24)
        Me.FSCheckBox1.TabIndex = 35
        Me.FSCheckBox1.Text = "Scale Peak to Full Scale"
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.RadioButton26)
        Me.GroupBox1.Controls.Add(Me.RadioButton16)
        Me.GroupBox1.Location = New System.Drawing.Point(152, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(288, 48)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calibration Level"
        'RadioButton26
        Me.RadioButton26.Location = New System.Drawing.Point(168, 16)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.TabIndex = 1
        Me.RadioButton26.Text = "-26 dBm0"
        'RadioButton16
        Me.RadioButton16.Checked = True
        Me.RadioButton16.Location = New System.Drawing.Point(32, 16)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.TabIndex = 0
        Me.RadioButton16.TabStop = True
        Me.RadioButton16.Text = "-16 dBm0"
        'GenFiltTextBox
        Me.GenFiltTextBox.Location = New System.Drawing.Point(152, 336)
        Me.GenFiltTextBox.Name = "GenFiltTextBox"
        Me.GenFiltTextBox.ReadOnly = True
        Me.GenFiltTextBox.Size = New System.Drawing.Size(288, 21)
        Me.GenFiltTextBox.TabIndex = 30
        Me.GenFiltTextBox.Text = ""
        'GenFiltCheckBox
        Me.GenFiltCheckBox.Location = New System.Drawing.Point(16, 336)
        Me.GenFiltCheckBox.Name = "GenFiltCheckBox"
        Me.GenFiltCheckBox.Size = New System.Drawing.Size(144, 24)
        Me.GenFiltCheckBox.TabIndex = 29
        Me.GenFiltCheckBox.Text = "Use Generator Filter"
        'MobileInCalFileTextBox1
        Me.MobileInCalFileTextBox1.Location = New System.Drawing.Point(152, 96)
        Me.MobileInCalFileTextBox1.Name = "MobileInCalFileTextBox1"
        Me.MobileInCalFileTextBox1.ReadOnly = True
        Me.MobileInCalFileTextBox1.Size = New System.Drawing.Size(288, 21)
        Me.MobileInCalFileTextBox1.TabIndex = 11
        Me.MobileInCalFileTextBox1.Text = ""
        'DecoderCalFileTextBox1
        Me.DecoderCalFileTextBox1.Location = New System.Drawing.Point(152, 56)
        Me.DecoderCalFileTextBox1.Name = "DecoderCalFileTextBox1"
        Me.DecoderCalFileTextBox1.ReadOnly = True
        Me.DecoderCalFileTextBox1.Size = New System.Drawing.Size(288, 21)
        Me.DecoderCalFileTextBox1.TabIndex = 9
        Me.DecoderCalFileTextBox1.Text = ""
        'UplinkSetupTextBox
        Me.UplinkSetupTextBox.Location = New System.Drawing.Point(152, 296)
        Me.UplinkSetupTextBox.Name = "UplinkSetupTextBox"
        Me.UplinkSetupTextBox.ReadOnly = True
        Me.UplinkSetupTextBox.Size = New System.Drawing.Size(288, 21)
        Me.UplinkSetupTextBox.TabIndex = 13
        Me.UplinkSetupTextBox.Text = ""
        'TabPage2
        Me.TabPage2.Controls.Add(Me.DownlinkIOSpeechCalButton)
        Me.TabPage2.Controls.Add(Me.FSCheckBox2)
        Me.TabPage2.Controls.Add(Me.MobileOutCalButton)
        Me.TabPage2.Controls.Add(Me.AnFiltBrowseButton2)
        Me.TabPage2.Controls.Add(Me.AnFiltTextBox2)
        Me.TabPage2.Controls.Add(Me.AnFiltCheckBox2)
        Me.TabPage2.Controls.Add(Me.WavFileClearButton2)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.WavFileBrowseButton2)
        Me.TabPage2.Controls.Add(Me.WavFileTextBox2)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.dBFSUpDown2)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.ShowDownlinkInstructionsButton)
        Me.TabPage2.Controls.Add(Me.ShowDownlinkSchematicButton)
        Me.TabPage2.Controls.Add(Me.DownlinkSetupBrowseButton)
        Me.TabPage2.Controls.Add(Me.DecoderCalValueTextBox2)
        Me.TabPage2.Controls.Add(Me.DownlinkSetupTextBox)
        Me.TabPage2.Controls.Add(Me.MobileOutCalFileTextBox1)
        Me.TabPage2.Controls.Add(Me.DownlinkSetupLoadButton)
        Me.TabPage2.Controls.Add(Me.MobileOutCalValueTextBox1)
        Me.TabPage2.Controls.Add(Me.DecoderCalButton2)
        Me.TabPage2.Controls.Add(Me.EncoderCalButton1)
        Me.TabPage2.Controls.Add(Me.EncoderCalValueTextBox1)
        Me.TabPage2.Controls.Add(Me.DecoderCalBrowseButton2)
        Me.TabPage2.Controls.Add(Me.DownlinkIOCalButton)
        Me.TabPage2.Controls.Add(Me.MobileOutCalBrowseButton1)
        Me.TabPage2.Controls.Add(Me.EncoderCalBrowseButton1)
        Me.TabPage2.Controls.Add(Me.EncoderCalFileTextBox1)
        Me.TabPage2.Controls.Add(Me.DecoderCalFileTextBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(656, 414)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Downlink"
        'FSCheckBox2
        Me.FSCheckBox2.Location = New System.Drawing.Point(448, 256)
        Me.FSCheckBox2.Name = "FSCheckBox2"
        Me.FSCheckBox2.Size = New System.Drawing.Size(168, 24)
        Me.FSCheckBox2.TabIndex = 42
        Me.FSCheckBox2.Text = "Scale Peak to Full Scale"
        'AnFiltTextBox2
        Me.AnFiltTextBox2.Location = New System.Drawing.Point(152, 376)
        Me.AnFiltTextBox2.Name = "AnFiltTextBox2"
        Me.AnFiltTextBox2.ReadOnly = True
        Me.AnFiltTextBox2.Size = New System.Drawing.Size(288, 21)
        Me.AnFiltTextBox2.TabIndex = 39
        Me.AnFiltTextBox2.Text = ""
        'AnFiltCheckBox2
        Me.AnFiltCheckBox2.Location = New System.Drawing.Point(16, 376)
        Me.AnFiltCheckBox2.Name = "AnFiltCheckBox2"
        Me.AnFiltCheckBox2.Size = New System.Drawing.Size(144, 24)
        Me.AnFiltCheckBox2.TabIndex = 38
        Me.AnFiltCheckBox2.Text = "Use Analyzer Filter"
        'DownlinkSetupTextBox
        Me.DownlinkSetupTextBox.Location = New System.Drawing.Point(152, 296)
        Me.DownlinkSetupTextBox.Name = "DownlinkSetupTextBox"
        Me.DownlinkSetupTextBox.ReadOnly = True
        Me.DownlinkSetupTextBox.Size = New System.Drawing.Size(288, 21)
        Me.DownlinkSetupTextBox.TabIndex = 17
        Me.DownlinkSetupTextBox.Text = ""
        'TabPage3
        Me.TabPage3.Controls.Add(Me.NetworkLoopSpeechCalButton)
        Me.TabPage3.Controls.Add(Me.FSCheckBox3)
        Me.TabPage3.Controls.Add(Me.AnFiltBrowseButton1)
        Me.TabPage3.Controls.Add(Me.AnFiltTextBox1)
        Me.TabPage3.Controls.Add(Me.AnFiltCheckBox1)
        Me.TabPage3.Controls.Add(Me.GenFiltBrowseButton1)
        Me.TabPage3.Controls.Add(Me.GenFiltTextBox1)
        Me.TabPage3.Controls.Add(Me.GenFiltCheckBox1)
        Me.TabPage3.Controls.Add(Me.WavFileClearButton3)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.WavFileBrowseButton3)
        Me.TabPage3.Controls.Add(Me.WavFileTextBox3)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.dBFSUpDown3)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.ShowNetworkLoopInstructionsButton)
        Me.TabPage3.Controls.Add(Me.ShowNetworkLoopSchematicButton)
        Me.TabPage3.Controls.Add(Me.NetworkLoopBrowseButton)
        Me.TabPage3.Controls.Add(Me.MobileInCalFileTextBox2)
        Me.TabPage3.Controls.Add(Me.MobileInCalValueTextBox2)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.MobileOutCalValueTextBox2)
        Me.TabPage3.Controls.Add(Me.NetworkLoopSetupTextBox)
        Me.TabPage3.Controls.Add(Me.NetworkLoopSetupLoadButton)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.MobileInCalBrowseButton2)
        Me.TabPage3.Controls.Add(Me.MobileOutCalFileTextBox2)
        Me.TabPage3.Controls.Add(Me.NetworkLoopIOCalButton)
        Me.TabPage3.Controls.Add(Me.MobileOutCalBrowseButton2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(656, 414)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Loopback on Network Side"
        'FSCheckBox3
        Me.FSCheckBox3.Location = New System.Drawing.Point(448, 256)
        Me.FSCheckBox3.Name = "FSCheckBox3"
        Me.FSCheckBox3.Size = New System.Drawing.Size(168, 24)
        Me.FSCheckBox3.TabIndex = 38
        Me.FSCheckBox3.Text = "Scale Peak to Full Scale"
        'AnFiltTextBox1
        Me.AnFiltTextBox1.Location = New System.Drawing.Point(152, 376)
        Me.AnFiltTextBox1.Name = "AnFiltTextBox1"
        Me.AnFiltTextBox1.ReadOnly = True
        Me.AnFiltTextBox1.Size = New System.Drawing.Size(288, 21)
        Me.AnFiltTextBox1.TabIndex = 36
        Me.AnFiltTextBox1.Text = ""
        'AnFiltCheckBox1
        Me.AnFiltCheckBox1.Location = New System.Drawing.Point(16, 376)
        Me.AnFiltCheckBox1.Name = "AnFiltCheckBox1"
        Me.AnFiltCheckBox1.Size = New System.Drawing.Size(144, 24)
        Me.AnFiltCheckBox1.TabIndex = 35
        Me.AnFiltCheckBox1.Text = "Use Analyzer Filter"
        'GenFiltTextBox1
        Me.GenFiltTextBox1.Location = New System.Drawing.Point(152, 336)
        Me.GenFiltTextBox1.Name = "GenFiltTextBox1"
        Me.GenFiltTextBox1.ReadOnly = True
        Me.GenFiltTextBox1.Size = New System.Drawing.Size(288, 21)
        Me.GenFiltTextBox1.TabIndex = 33
        Me.GenFiltTextBox1.Text = ""
        'GenFiltCheckBox1
        Me.GenFiltCheckBox1.Location = New System.Drawing.Point(16, 336)
        Me.GenFiltCheckBox1.Name = "GenFiltCheckBox1"
        Me.GenFiltCheckBox1.Size = New System.Drawing.Size(144, 24)
        Me.GenFiltCheckBox1.TabIndex = 32
        Me.GenFiltCheckBox1.Text = "Use Generator Filter"
        'MobileInCalFileTextBox2
        Me.MobileInCalFileTextBox2.Location = New System.Drawing.Point(152, 56)
        Me.MobileInCalFileTextBox2.Name = "MobileInCalFileTextBox2"
        Me.MobileInCalFileTextBox2.ReadOnly = True
        Me.MobileInCalFileTextBox2.Size = New System.Drawing.Size(288, 21)
        Me.MobileInCalFileTextBox2.TabIndex = 8
        Me.MobileInCalFileTextBox2.Text = ""
        'NetworkLoopSetupTextBox
        Me.NetworkLoopSetupTextBox.Location = New System.Drawing.Point(152, 296)
        Me.NetworkLoopSetupTextBox.Name = "NetworkLoopSetupTextBox"
        Me.NetworkLoopSetupTextBox.ReadOnly = True
        Me.NetworkLoopSetupTextBox.Size = New System.Drawing.Size(288, 21)
        Me.NetworkLoopSetupTextBox.TabIndex = 13
        Me.NetworkLoopSetupTextBox.Text = ""
        'MobileOutCalFileTextBox2
        Me.MobileOutCalFileTextBox2.Location = New System.Drawing.Point(152, 96)
        Me.MobileOutCalFileTextBox2.Name = "MobileOutCalFileTextBox2"
        Me.MobileOutCalFileTextBox2.ReadOnly = True
        Me.MobileOutCalFileTextBox2.Size = New System.Drawing.Size(288, 21)
        Me.MobileOutCalFileTextBox2.TabIndex = 11
        Me.MobileOutCalFileTextBox2.Text = ""
        'TabPage4
        Me.TabPage4.Controls.Add(Me.MobileLoopSpeechCalButton)
        Me.TabPage4.Controls.Add(Me.FSCheckBox4)
        Me.TabPage4.Controls.Add(Me.EncoderCalButton2)
        Me.TabPage4.Controls.Add(Me.DecoderCalButton3)
        Me.TabPage4.Controls.Add(Me.WavFileClearButton4)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.WavFileBrowseButton4)
        Me.TabPage4.Controls.Add(Me.WavFileTextBox4)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.dBFSUpDown4)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Controls.Add(Me.ShowMobileLoopInstructionsButton)
        Me.TabPage4.Controls.Add(Me.ShowMobileLoopSchematicButton)
        Me.TabPage4.Controls.Add(Me.MobileLoopBrowseButton)
        Me.TabPage4.Controls.Add(Me.EncoderCalValueTextBox2)
        Me.TabPage4.Controls.Add(Me.MobileLoopSetupLoadButton)
        Me.TabPage4.Controls.Add(Me.DecoderCalValueTextBox3)
        Me.TabPage4.Controls.Add(Me.MobileLoopSetupTextBox)
        Me.TabPage4.Controls.Add(Me.MobileLoopIOCalButton)
        Me.TabPage4.Controls.Add(Me.EncoderCalFileTextBox2)
        Me.TabPage4.Controls.Add(Me.DecoderCalBrowseButton3)
        Me.TabPage4.Controls.Add(Me.DecoderCalFileTextBox3)
        Me.TabPage4.Controls.Add(Me.EncoderCalBrowseButton2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(656, 414)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Loopback on Mobile Side"
        'FSCheckBox4
        Me.FSCheckBox4.Location = New System.Drawing.Point(448, 256)
        Me.FSCheckBox4.Name = "FSCheckBox4"
        Me.FSCheckBox4.Size = New System.Drawing.Size(168, 24)
        Me.FSCheckBox4.TabIndex = 36
        Me.FSCheckBox4.Text = "Scale Peak to Full Scale"
        'MobileLoopSetupTextBox
        Me.MobileLoopSetupTextBox.Location = New System.Drawing.Point(152, 296)
        Me.MobileLoopSetupTextBox.Name = "MobileLoopSetupTextBox"
        Me.MobileLoopSetupTextBox.ReadOnly = True
        Me.MobileLoopSetupTextBox.Size = New System.Drawing.Size(288, 21)
        Me.MobileLoopSetupTextBox.TabIndex = 13
        Me.MobileLoopSetupTextBox.Text = ""
        'EncoderCalFileTextBox2
        Me.EncoderCalFileTextBox2.Location = New System.Drawing.Point(152, 96)
        Me.EncoderCalFileTextBox2.Name = "EncoderCalFileTextBox2"
        Me.EncoderCalFileTextBox2.ReadOnly = True
        Me.EncoderCalFileTextBox2.Size = New System.Drawing.Size(288, 21)
        Me.EncoderCalFileTextBox2.TabIndex = 8
        Me.EncoderCalFileTextBox2.Text = ""
        'DecoderCalFileTextBox3
        Me.DecoderCalFileTextBox3.Location = New System.Drawing.Point(152, 56)
        Me.DecoderCalFileTextBox3.Name = "DecoderCalFileTextBox3"
        Me.DecoderCalFileTextBox3.ReadOnly = True
        Me.DecoderCalFileTextBox3.Size = New System.Drawing.Size(288, 21)
        Me.DecoderCalFileTextBox3.TabIndex = 11
        Me.DecoderCalFileTextBox3.Text = ""
        'MinimizeCheckBox
        Me.MinimizeCheckBox.Checked = True
        Me.MinimizeCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MinimizeCheckBox.Location = New System.Drawing.Point(16, 456)
        Me.MinimizeCheckBox.Name = "MinimizeCheckBox"
        Me.MinimizeCheckBox.Size = New System.Drawing.Size(192, 24)
        Me.MinimizeCheckBox.TabIndex = 1
        Me.MinimizeCheckBox.Text = "Minimize After Loading Setup"
        'StartCheckBox
        Me.StartCheckBox.Checked = True
        Me.StartCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StartCheckBox.Location = New System.Drawing.Point(16, 480)
        Me.StartCheckBox.Name = "StartCheckBox"
        Me.StartCheckBox.Size = New System.Drawing.Size(256, 24)
        Me.StartCheckBox.TabIndex = 3
        Me.StartCheckBox.Text = "Start Measurement After Loading Setup"
        'ClearButton
        Me.ClearButton.Location = New System.Drawing.Point(448, 464)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(104, 23)
        Me.ClearButton.TabIndex = 4
        Me.ClearButton.Text = "Clear All Values"
        'Form1
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(680, 509)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.StartCheckBox)
        Me.Controls.Add(Me.MinimizeCheckBox)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.CloseButton)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Input and output calibration for PESQ"
        CType(Me.dBFSUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBFSUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBFSUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBFSUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents DecoderCalBrowseButton3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UplinkSetupLoadButton As System.Windows.Forms.Button
    Friend WithEvents DownlinkSetupLoadButton As System.Windows.Forms.Button
    Friend WithEvents NetworkLoopSetupLoadButton As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents UplinkSetupBrowseButton As System.Windows.Forms.Button
    Friend WithEvents DownlinkSetupBrowseButton As System.Windows.Forms.Button
    Friend WithEvents MinimizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NetworkLoopBrowseButton As System.Windows.Forms.Button
    Friend WithEvents MobileLoopBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ShowUplinkSchematicButton As System.Windows.Forms.Button
    Friend WithEvents ShowUplinkInstructionsButton As System.Windows.Forms.Button
    Friend WithEvents ShowDownlinkInstructionsButton As System.Windows.Forms.Button
    Friend WithEvents ShowDownlinkSchematicButton As System.Windows.Forms.Button
    Friend WithEvents ShowNetworkLoopInstructionsButton As System.Windows.Forms.Button
    Friend WithEvents ShowNetworkLoopSchematicButton As System.Windows.Forms.Button
    Friend WithEvents ShowMobileLoopInstructionsButton As System.Windows.Forms.Button
    Friend WithEvents ShowMobileLoopSchematicButton As System.Windows.Forms.Button
    Friend WithEvents DecoderCalFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalValueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents UplinkSetupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents EncoderCalFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MobileOutCalFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MobileOutCalFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalFileTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents EncoderCalFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents EncoderCalValueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MobileOutCalValueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MobileOutCalValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DownlinkSetupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NetworkLoopSetupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MobileLoopSetupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MobileLoopSetupLoadButton As System.Windows.Forms.Button
    Friend WithEvents MobileInCalFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MobileInCalFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MobileInCalValueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MobileInCalValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MobileInCalBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents MobileInCalBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents MobileOutCalBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents MobileOutCalBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dBFSUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dBFSUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents dBFSUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents dBFSUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents WavFileBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents WavFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents WavFileBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents WavFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents WavFileBrowseButton3 As System.Windows.Forms.Button
    Friend WithEvents WavFileTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents WavFileBrowseButton4 As System.Windows.Forms.Button
    Friend WithEvents WavFileTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents WavFileClearButton1 As System.Windows.Forms.Button
    Friend WithEvents WavFileClearButton2 As System.Windows.Forms.Button
    Friend WithEvents WavFileClearButton3 As System.Windows.Forms.Button
    Friend WithEvents WavFileClearButton4 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalButton1 As System.Windows.Forms.Button
    Friend WithEvents DecoderCalButton2 As System.Windows.Forms.Button
    Friend WithEvents DecoderCalButton3 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalButton2 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalValueTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents StartCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents MobileInCalButton As System.Windows.Forms.Button
    Friend WithEvents MISpeechCalButton As System.Windows.Forms.Button
    Friend WithEvents GenFiltCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GenFiltTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GenFiltBrowseButton As System.Windows.Forms.Button
    Friend WithEvents GenFiltBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents GenFiltTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GenFiltCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents AnFiltBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents AnFiltTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents AnFiltCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents AnFiltBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents AnFiltTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents AnFiltCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents UplinkIOSpeechCalButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26 As System.Windows.Forms.RadioButton
    Friend WithEvents MobileOutCalButton As System.Windows.Forms.Button
    Friend WithEvents FSCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents FSCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents FSCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents FSCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents DownlinkIOSpeechCalButton As System.Windows.Forms.Button
    Friend WithEvents NetworkLoopSpeechCalButton As System.Windows.Forms.Button
    Friend WithEvents MobileLoopSpeechCalButton As System.Windows.Forms.Button

End Class
