''' <summary>
''' Subclasses the Windows Forms StatusStrip without adding or overriding any behavior.
''' </summary>
Public Class RalderixStatusStrip
    Inherits StatusStrip

End Class
