Public Class frmWebUpdateCheckingSignal

    ''' <summary>
    ''' Holds no logic; it only shows the wait message.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

End Class
