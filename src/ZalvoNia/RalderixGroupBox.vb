''' <summary>
''' Group box subclass that adds no members to the standard GroupBox.
''' </summary>
Public Class RalderixGroupBox

    Inherits System.Windows.Forms.GroupBox

End Class
