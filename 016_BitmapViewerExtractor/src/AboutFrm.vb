''' <summary>The About box: the suite's About form from HexTools.</summary>
Friend Class AboutFrm
    Inherits HexTools.AboutForm
End Class
