''' <summary>
''' Menu strip subclass that adds no members to the standard MenuStrip.
''' </summary>
Public Class RalderixMenuStrip
    Inherits System.Windows.Forms.MenuStrip


End Class
