Imports TD.SandBar
Imports QUAVEFEN.SandBar
Imports Skybound.VisualStyles
Imports System.Drawing.Printing
Imports HTCLib

Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports XPCommonControls


Namespace DefaultNamespace
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	Friend WithEvents textBox3 As XPCommonControls.XPTextBox
	Friend WithEvents label5 As System.Windows.Forms.Label
	Friend WithEvents label4 As System.Windows.Forms.Label
	Friend WithEvents ButtonItem4 As TD.SandBar.ButtonItem
	Friend WithEvents ButtonItem5 As TD.SandBar.ButtonItem
	Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
	Friend WithEvents XpStatusPanel1 As XPCommonControls.XPStatusPanel
	Friend WithEvents TaskPaneClientPanel1 As QUAVEFEN.SandBar.TaskPaneClientPanel
	Friend WithEvents TaskPage1 As QUAVEFEN.SandBar.TaskPage
	Friend WithEvents TaskPage2 As QUAVEFEN.SandBar.TaskPage
	Friend WithEvents panel2 As System.Windows.Forms.Panel
	Friend WithEvents textBox1 As XPCommonControls.XPTextBox
	Friend WithEvents label2 As System.Windows.Forms.Label
	Friend WithEvents label1 As System.Windows.Forms.Label
	Friend WithEvents textBox2 As XPCommonControls.XPTextBox
	Friend WithEvents ContainerBar1 As QUAVEFEN.SandBar.TaskPane
	Friend WithEvents MenuButtonItem14 As TD.SandBar.MenuButtonItem
	Friend WithEvents MenuButtonItem13 As TD.SandBar.MenuButtonItem
	Friend WithEvents OwnerButton9 As XPCommonControls.OwnerButton
	Friend WithEvents OwnerButton10 As XPCommonControls.OwnerButton
	Friend WithEvents OfficePanel1 As XPCommonControls.OfficePanel
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents XpTextBox1 As XPCommonControls.XPTextBox
	Friend WithEvents XpTextBox2 As XPCommonControls.XPTextBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents OwnerCheckbox1 As XPCommonControls.OwnerCheckbox
	Friend WithEvents ListBox1 As QUAVEFEN.ToolTipListBox
	Friend WithEvents MenuButtonItem17 As TD.SandBar.MenuButtonItem
	Friend WithEvents MenuButtonItem18 As TD.SandBar.MenuButtonItem
	Friend WithEvents OwnerButton11 As XPCommonControls.OwnerButton
	Friend WithEvents OwnerButton12 As XPCommonControls.OwnerButton
	Friend WithEvents ScrollPanel1 As XPCommonControls.ScrollPanel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents MenuButtonItem15 As TD.SandBar.MenuButtonItem
	Friend WithEvents TaskPage3 As QUAVEFEN.SandBar.TaskPage
	Friend WithEvents MenuButtonItem16 As TD.SandBar.MenuButtonItem
	Friend WithEvents RecentFileMenuList As TD.SandBar.MenuButtonItem
	Friend WithEvents ClearRecentFileList As TD.SandBar.MenuButtonItem
	Friend WithEvents FileMenu As TD.SandBar.MenuBarItem
	Friend WithEvents ScrollPanel2 As XPCommonControls.ScrollPanel
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents OfficePanel2 As XPCommonControls.OfficePanel
	Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
	Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
	Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
	Friend WithEvents StringListEditorMenuItem As TD.SandBar.MenuButtonItem
	Friend WithEvents ContextMenuBarItem1 As TD.SandBar.ContextMenuBarItem
	Friend WithEvents OwnerButton13 As XPCommonControls.OwnerButton
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents OfficePanel3 As XPCommonControls.OfficePanel
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
	Friend WithEvents label3 As System.Windows.Forms.Panel
	Friend WithEvents Panel5 As XPCommonControls.ScrollPanel
End Class
End Namespace
