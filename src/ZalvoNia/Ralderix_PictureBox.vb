''' <summary>
''' Two PictureBox subclasses, neither adding members to the base control.
''' </summary>
Public Class RalderixPictureBox
    Inherits System.Windows.Forms.PictureBox


End Class

Public Class RalderixAdvancedPictureBox
    Inherits System.Windows.Forms.PictureBox

End Class
