''' <summary>
''' List box subclass that adds no members to the standard ListBox.
''' </summary>
Public Class RalderixListBox
    Inherits System.Windows.Forms.ListBox

End Class
