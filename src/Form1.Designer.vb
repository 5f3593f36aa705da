Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents EncoderCalBrowseButton2 As System.Windows.Forms.Button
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

End Class
