Imports TD.SandBar
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports HTCLib

Partial Public Class StructDraw
	Inherits System.Windows.Forms.UserControl

End Class
