' A ToolStripContainer subclass adding nothing beyond the base constructor.
Imports System.Windows.Forms

Public Class RalderixToolStripContainer
    Inherits ToolStripContainer

    Public Sub New()
        MyBase.New()
    End Sub

End Class
