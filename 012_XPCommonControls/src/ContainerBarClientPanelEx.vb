''' <summary>
''' Subclass of the SandBar container bar client panel that adds no members of its own.
''' </summary>
Public Class ContainerBarClientPanelEx
    Inherits TD.SandBar.ContainerBarClientPanel

End Class
