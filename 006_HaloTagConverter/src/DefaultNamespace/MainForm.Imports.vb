#Region "Imports"

Imports HTCLib.Conversion
Imports HTCLib.Tags


Imports XPCommonControls

Imports Microsoft.Win32

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

#End Region


Namespace DefaultNamespace


Public Partial Class MainForm
    Inherits Form

End Class
End Namespace
