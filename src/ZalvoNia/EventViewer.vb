''' <summary>
''' Keeps a running, timestamped log of events in a list box for display and saving. AddNewEvent
''' adds a new timestamped entry, updates the count label, selects the newest line and enables the
''' save button. AddToLastEvent extends the newest entry instead of adding one, so it needs
''' AddNewEvent to have run at least once. The save button asks for a file and writes one line per
''' entry. The hide button hides the window and raises HideClick so the owner can react.
''' </summary>
Public Class EventViewer

    Public Event HideClick()

    Private Sub RalderixButton1_Click(sender As System.Object, e As System.EventArgs) Handles RalderixButton1.Click
        SaveData()
    End Sub

    Sub AddNewEvent(ByVal text As String)
        ' own event
        RalderixListBox1.Items.Add(My.Computer.Clock.LocalTime.ToString + ": " + text)

        ' ralderix label
        RalderixLabel2.Text = RalderixListBox1.Items.Count.ToString("# ##0")

        ' scroll the listbox down
        ScrollListboxDown()

        ' enable the savebutton
        RalderixButton1.Enabled = True

    End Sub

    Sub AddToLastEvent(ByVal Text As String)
        ' Items.Count - 1 is the newest entry, so the list must not be empty. For example, "…:
        ' Load" becomes "…: Load; done", and the count label stays the same.
        RalderixListBox1.Items(RalderixListBox1.Items.Count - 1) &= "; " & Text

        ScrollListboxDown()
    End Sub

    Private Sub ScrollListboxDown()
        ' Selecting the last index brings it into view.
        RalderixListBox1.SelectedIndex = RalderixListBox1.Items.Count - 1
    End Sub

    Private Sub RalderixButton2_Click(sender As System.Object, e As System.EventArgs) Handles RalderixButton2.Click
        ' The form is hidden rather than closed, so its entries stay for the next time it is
        ' shown.
        Me.Visible = False
        RaiseEvent HideClick()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"


    End Sub


    Private Sub SaveData()

        Dim FName As String
        Dim ValidFileName As Boolean = False

        FName = ""

        If Not SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then



        Else
            ' Remembers the chosen folder so the next save dialog opens there.
            SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.GetFileInfo(SaveFileDialog1.FileName).DirectoryName
            FName = SaveFileDialog1.FileName
            ValidFileName = True
        End If

        ' A cancelled dialog ends here without touching any file.
        If ValidFileName = False Then Exit Sub

        ' Using disposes the writer when the block ends, which flushes and closes the file.
        Using writer As New System.IO.StreamWriter(FName)

            Dim cnt As Long

            For cnt = 0 To RalderixListBox1.Items.Count - 1

                writer.WriteLine(RalderixListBox1.Items(CInt(cnt)).ToString)

            Next
            MsgBox("File has been saved successfully.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
        End Using

    End Sub


End Class
