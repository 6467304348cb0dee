' A ToolStrip subclass whose constructors only forward to the base ones.
Imports System.Windows.Forms

Public Class RalderixToolStrip
    Inherits ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal ParamArray items() As ToolStripItem)
        MyBase.New(items)
    End Sub

End Class
