''' <summary>
''' List view subclass that adds no members to the standard ListView.
''' </summary>
Public Class RalderixListView
    Inherits System.Windows.Forms.ListView


End Class
