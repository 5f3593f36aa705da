Partial Class Form1
	Inherits System.Windows.Forms.Form

    Friend WithEvents FSCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents FSCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents FSCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents DownlinkIOSpeechCalButton As System.Windows.Forms.Button
    Friend WithEvents NetworkLoopSpeechCalButton As System.Windows.Forms.Button
    Friend WithEvents MobileLoopSpeechCalButton As System.Windows.Forms.Button
End Class
