''' <summary>
''' Label subclass that adds no members to the standard Label.
''' </summary>
Public Class RalderixLabel
    Inherits System.Windows.Forms.Label


End Class
