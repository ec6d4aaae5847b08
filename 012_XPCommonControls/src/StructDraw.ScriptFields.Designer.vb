Partial Class StructDraw
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBox8 As XPCommonControls.XPTextBox
    Friend WithEvents TextBox7 As XPCommonControls.XPTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As TD.SandBar.ContainerBarClientPanel
    Friend WithEvents AlternativeScriptPanel As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As TD.SandBar.FlatComboBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents TextBox15 As XPCommonControls.XPTextBox
    Friend WithEvents TextBox16 As XPCommonControls.XPTextBox
    Friend WithEvents ButtonItem4 As TD.SandBar.ButtonItem
    Friend WithEvents TextBox17 As XPCommonControls.XPTextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As TD.SandBar.FlatComboBox
    Friend WithEvents ComboBox2 As TD.SandBar.FlatComboBox
End Class
