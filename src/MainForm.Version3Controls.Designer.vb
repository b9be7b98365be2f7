Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkVersion3Ant1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVersion3Ant4 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdVersion3SetMultiplex8 As System.Windows.Forms.Button
    Friend WithEvents groupVersion3SetEAS As System.Windows.Forms.GroupBox
    Friend WithEvents groupVersion3GetEAS As System.Windows.Forms.GroupBox
    Friend WithEvents cmdVersion3GetEAS As System.Windows.Forms.Button
    Friend WithEvents panVersion3EAS As System.Windows.Forms.Panel
    Friend WithEvents lblVersionGetEAS As System.Windows.Forms.Label
    Friend WithEvents txtVersion3SelectedTag As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cmdVersion3ArmEAS As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtVersion3SetEASPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdVersion3DisarmEAS As System.Windows.Forms.Button
    Friend WithEvents groupVersion3WriteEPC As System.Windows.Forms.GroupBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtVersion3WriteEPCData As System.Windows.Forms.TextBox
    Friend WithEvents cmdVersion3WriteEPC As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtVersion3WriteData As System.Windows.Forms.TextBox
    Friend WithEvents cmdVersion3WriteData As System.Windows.Forms.Button
    Friend WithEvents udVersion3WritePosition As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cmbVersion3WriteMemory As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents cmdVersion3ReadData As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents udVersion3ReadPosition As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents udVersion3ReadLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtVersion3ReadResult As System.Windows.Forms.TextBox
    Friend WithEvents cmbVersion3ReadMemory As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cmdVersion3FastSwitch As System.Windows.Forms.Button
    Friend WithEvents chkVersion3Ant8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVersion3Ant6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVersion3Ant7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVersion3Ant5 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdVersion3SetMultiplex As System.Windows.Forms.Button

End Class
