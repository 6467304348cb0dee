''' <summary>
''' Shows the results of a floor vibration check held in an FVSMain object: summary labels,
''' pass/fail icons and an interactive floor plan of the bay grid, plus report preview, printing and
''' saving. DrawFloorPlan lays out the grid from the column and row spans. It stores each bay's
''' pixel rectangle in Bays, together with the scale and edge fields. MouseMove reads those to
''' highlight the bay under the cursor and show its values. Every report path first calls
''' FloorPlanRtf, which redraws the plan onto a bitmap and turns it into an RTF fragment through the
''' clipboard, then passes that fragment to RTFReportGenerator and loads the result into RTB.
''' Printing and preview both run through PrintDocument1, whose page handler pages RTB out with
''' RichTextBoxPrinter, and the window position and size are restored on load and stored on close.
''' </summary>
Public Class Form_Outputs

    'Structure to keep data for each bay drawn on screen
    Private Structure Bay
        ''' <summary>
        ''' IndexX counts columns from the left (0 is letter A) and IndexY counts rows from the
        ''' bottom (0 is the lowest row), matching the indices of FVS.FVSBay.
        ''' </summary>
        Dim IndexX As Long
        Dim IndexY As Long
        ''' <summary>
        ''' Pixel rectangle of the bay from the most recent DrawFloorPlan pass, used for hit testing
        ''' and highlighting.
        ''' </summary>
        Dim LeftX As Single
        Dim TopY As Single
        Dim Width As Single
        Dim Height As Single
        ''' <summary>
        ''' Taken from FVS.FVSBay for the same indices and shown in the cursor labels while the bay
        ''' is hovered.
        ''' </summary>
        Dim FundamentalFrequency As Double
        Dim ModalMass As Double
    End Structure

    ''' <summary>
    ''' Analysis results the form displays; also passed to DrawFloorPlan and to the report
    ''' generator.
    ''' </summary>
    Dim FVS As FVSMain
    ''' <summary>
    ''' Only holds the Graphics of the current Paint event; DrawFloorPlan draws through its own
    ''' parameter of the same name.
    ''' </summary>
    Dim gr As Graphics
    ''' <summary>
    ''' Character position handed to RichTextBoxPrinter.Print on each page; set back to 0 when a
    ''' print job begins.
    ''' </summary>
    Dim mCharFrom As Integer
    Dim Project As ProjectDetails
    ''' <summary>
    ''' RTF fragment of the floor plan picture, rebuilt by FloorPlanRtf before every report.
    ''' </summary>
    Dim FloorPlanRtfString As String
    ''' <summary>
    ''' One entry per bay, indexed by OneInd; Nothing until the first paint, which is why MouseMove
    ''' checks it.
    ''' </summary>
    Dim Bays() As Bay
    ''' <summary>
    ''' -1 in all three means no bay is highlighted; HighlitedBayIndex is the Bays index, the other
    ''' two are that bay's column and row.
    ''' </summary>
    Dim HighlitedBayIndex As Long = -1
    Dim HighlitedBayIndexX As Long = -1
    Dim HighlitedBayIndexY As Long = -1
    ''' <summary>
    ''' Pixels per metre along X and Y, set by DrawFloorPlan and used to turn cursor pixels back
    ''' into plan coordinates.
    ''' </summary>
    Dim RatioX As Single
    Dim RatioY As Single
    ''' <summary>
    ''' Left, top and bottom pixel edges of the drawn grid. Every DrawFloorPlan pass overwrites
    ''' them, including the pass on the report bitmap, so they then hold that pass's values until
    ''' the picture box repaints.
    ''' </summary>
    Dim LeftX As Single
    Dim TopY As Single
    Dim BottomY As Single
    ''' <summary>
    ''' Project file name shown in the window title and passed to every report.
    ''' </summary>
    Dim FileName As String

    Public Sub New(ByVal FVEng As FVSMain, ByVal LastFileName As String, ByVal Prj As ProjectDetails)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FileName = LastFileName
        ' Save dialogs start in the user's Documents folder; each confirmed save then moves this
        ' to the folder chosen.
        SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
        
        If LastFileName = "" Then
            Me.Text = "Dalrezo Cell-Vibe – Output Form"
        Else
            Me.Text = LastFileName & " - Dalrezo Cell-Vibe – Output Form"
        End If

        'Add links between the FVSMain object and this Form
        FVS = FVEng
        Project = Prj

        ' Chr(65 + index) turns the zero-based column index into its letter, so column index 2 and
        ' row 4 read as bay C4, the same labels DrawFloorPlan puts on the plan axes.
        lblCriticalBay.Text = "Critical Bay (" & "Bay: " & Chr(65 + FVS.FVSCriticalBayIndexX) & Convert.ToString(FVS.FVSCriticalBayIndexY) & ")"
        lblCriticalFundamentalFrequency.Text = "Critical Fundamental Frequency, f0: " & Convert.ToString(Math.Round(FVS.FVSCriticalFundamentalFrequency, 2)) & " Hz"
        lblCriticalModalMass.Text = "Critical Modal Mass, M: " & Convert.ToString(Math.Round(FVS.FVSCriticalModalMass, 1)) & " kg"
        ' These two append to the caption text set in the designer rather than replace it.
        lblResponseAcceleration.Text &= Convert.ToString(Math.Round(FVS.FVSResponseAcceleration, 3)) & " m/s2"
        lblResponseFactor.Text &= Convert.ToString(Math.Round(FVS.FVSResponseFactor, 2))

        ' Each icon shows a tick when the response factor is strictly below its threshold and a
        ' cross otherwise, so a factor equal to the threshold gets a cross. For a factor of 3.0,
        ' PB1 to PB4 get crosses (limits 1, 2 and 1.4) while PB5 onward all get ticks (limits from
        ' 4 up to 65).
        If FVS.FVSResponseFactor < 1 Then
            PB1.Image = PBTICK.Image
            PB2.Image = PBTICK.Image
        Else
            PB1.Image = PBDelete.Image
            PB2.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 2 Then
            PB3.Image = PBTICK.Image
        Else
            PB3.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 1.4 Then
            PB4.Image = PBTICK.Image
        Else
            PB4.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 4 Then
            'tick
            PB5.Image = PBTICK.Image
            PB6.Image = PBTICK.Image
        Else
            'Cross
            PB5.Image = PBDelete.Image
            PB6.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 8 Then
            'tick
            PB7.Image = PBTICK.Image
            PB8.Image = PBTICK.Image
        Else
            'Cross
            PB7.Image = PBDelete.Image
            PB8.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 8 Then
            'tick
            PB21.Image = PBTICK.Image
        Else
            'Cross
            PB21.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 4 Then
            'tick
            PB22.Image = PBTICK.Image
            PB23.Image = PBTICK.Image
        Else
            'Cross
            PB22.Image = PBDelete.Image
            PB23.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 32 Then
            'tick
            PB24.Image = PBTICK.Image
        Else
            'Cross
            PB24.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 24 Then
            'tick
            PB25.Image = PBTICK.Image
        Else
            'Cross
            PB25.Image = PBDelete.Image
        End If

        If FVS.FVSResponseFactor < 65 Then
            'tick
            PB26.Image = PBTICK.Image
        Else
            'Cross
            PB26.Image = PBDelete.Image
        End If

        ' Previewing renders PrintDocument1, so the preview dialog goes through the same
        ' BeginPrint and PrintPage handlers as a real print.
        PrintPreviewDialog1.Document = PrintDocument1


    End Sub

    ''' <summary>
    ''' Clearing all three indices and repainting removes the highlight once the cursor leaves the
    ''' plan.
    ''' </summary>
    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        HighlitedBayIndexX = -1
        HighlitedBayIndexY = -1
        HighlitedBayIndex = -1
        PictureBox1.Refresh()
        ToolStripStatusLabel1.Text = ""

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        ' Bays is only filled by the first paint, so moves before that are ignored.
        If Bays IsNot Nothing Then
            Dim aBayfound As Long = -1
            Dim aBay As Long
            Dim TempIndexX As Long = -1
            Dim TempIndexY As Long = -1

            'Cycle through bay array to find the selected bay
            For aBay = 0 To Bays.GetLength(0) - 1
                With Bays(aBay)
                    ' Each rectangle is widened by 0.1 pixel on every side; on a shared edge the
                    ' first matching bay in array order wins because of Exit For.
                    If e.Location.X >= .LeftX - 0.1 And e.Location.X <= .LeftX + .Width + 0.1 And
                    e.Location.Y >= .TopY - 0.1 And e.Location.Y <= .TopY + .Height + 0.1 Then
                        aBayfound = aBay
                        TempIndexX = .IndexX
                        TempIndexY = .IndexY
                        Exit For
                    End If
                End With
            Next

            'Check if this is a new bay
            If aBayfound <> HighlitedBayIndex Then
                ' Reached only when the hovered bay changed, so moving inside one bay never
                ' triggers a redraw.
                HighlitedBayIndex = aBayfound
                HighlitedBayIndexX = TempIndexX
                HighlitedBayIndexY = TempIndexY

                PictureBox1.Refresh()
            End If

            ' Off every bay, the cursor labels and their green markers are hidden.
            If aBayfound = -1 Then
                ToolStripStatusLabel1.Text = ""
                lblCursorFundamentalFrequency.Visible = False
                lblCursorModalMass.Visible = False
                lblGreen1.Visible = False
                lblGreen2.Visible = False

            Else
                ' Offsets are measured rightward from the grid's left edge and upward from its
                ' bottom edge, then divided by the ratios; with RatioX of 20, a cursor 110 pixels
                ' right of LeftX reads X = 5.5 m.
                Dim dx As Single = e.Location.X - LeftX
                Dim dy As Single = BottomY - e.Location.Y
                ToolStripStatusLabel1.Text = "Position of mouse: " & " X = " & Convert.ToString(Math.Round(dx / RatioX, 3)) & " m" & " -  Y = " & Convert.ToString(Math.Round(dy / RatioY, 3)) & " m"

                ' HighlitedBayIndex was set to aBayfound above, so it indexes the bay under the
                ' cursor.
                lblCursorFundamentalFrequency.Text = "Bay: " & Chr(65 + HighlitedBayIndexX) & HighlitedBayIndexY & " - Fundamental Frequency, f0: " & Convert.ToString(Math.Round(Bays(HighlitedBayIndex).FundamentalFrequency, 2)) & " Hz"
                lblCursorModalMass.Text = "Bay: " & Chr(65 + HighlitedBayIndexX) & HighlitedBayIndexY & " - Modal Mass, M: " & Convert.ToString(Math.Round(Bays(HighlitedBayIndex).ModalMass, 1)) & " kg"

                lblCursorFundamentalFrequency.Visible = True
                lblCursorModalMass.Visible = True
                lblGreen1.Visible = True
                lblGreen2.Visible = True
            End If

        End If


    End Sub

    ''' <summary>
    ''' Every repaint rebuilds the layout, the Bays array and the scale fields for the current
    ''' picture box size, with the critical bay filled.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        'This is the event of drawing, everything drawn in here will refresh automatically

        'Drawing Floor Plan
        gr = e.Graphics

        'Draw Floor Plan
        DrawFloorPlan(FVS, gr, PictureBox1.BackColor, True)

    End Sub

    ''' <summary>
    ''' Flattens a column and row index into the Bays index row by row: with 3 bays in X, column 1
    ''' of row 2 gives 2 * 3 + 1 = 7.
    ''' </summary>
    Private Function OneInd(ByVal IndexX As Long, ByVal IndexY As Long) As Long
        OneInd = IndexY * FVS.FVSNumberofBaysX + IndexX
    End Function

    ''' <summary>
    ''' Repainting on resize makes DrawFloorPlan rescale the plan to the new size.
    ''' </summary>
    Private Sub PictureBox1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Resize
        sender.refresh()
    End Sub


    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close ends the dialog (Mono keeps a hidden modal dialog running) and saves the window position.
        Me.Close()

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        FrmAbout.ShowDialog()
    End Sub

    Private Sub FullReportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullReportToolStripMenuItem1.Click
        ViewFullReport()
    End Sub

    Private Sub SummaryReportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummaryReportToolStripMenuItem1.Click
        ViewSummaryReport()
    End Sub
    ''' <summary>
    ''' Builds the full report (first argument 1) with a form-feed character as page separator,
    ''' loads it into RTB and opens the preview on its first page.
    ''' </summary>
    Private Sub ViewFullReport()
        If FloorPlanRtf() Then
            RTB.Rtf = RTFReportGenerator.GenerateReport(1, FVS, Project, FloorPlanRtfString, ChrW(12), FileName)
            PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
            PrintPreviewDialog1.Height = 700
            PrintPreviewDialog1.Width = 1000

            PrintPreviewDialog1.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Same as ViewFullReport but passes 0, the value every summary path uses.
    ''' </summary>
    Private Sub ViewSummaryReport()
        If FloorPlanRtf() Then
            RTB.Rtf = RTFReportGenerator.GenerateReport(0, FVS, Project, FloorPlanRtfString, ChrW(12), FileName)
            PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
            PrintPreviewDialog1.Height = 700
            PrintPreviewDialog1.Width = 1000

            PrintPreviewDialog1.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Prints without showing a print dialog, using whatever printer settings PrintDocument1
    ''' currently holds.
    ''' </summary>
    Private Sub PrintFullReport()
        If FloorPlanRtf() Then
            RTB.Rtf = RTFReportGenerator.GenerateReport(1, FVS, Project, FloorPlanRtfString, ChrW(12), FileName)
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintSummaryReport()
        If FloorPlanRtf() Then
            RTB.Rtf = RTFReportGenerator.GenerateReport(0, FVS, Project, FloorPlanRtfString, ChrW(12), FileName)
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Saved files use the RTF \page control word as page separator instead of the form-feed
    ''' character used for preview and print. If the dialog is cancelled nothing is generated or
    ''' written, though FloorPlanRtf has already run.
    ''' </summary>
    Private Sub SaveFullReport()
        If FloorPlanRtf() Then
            SaveFileDialog1.FileName = "FullReport.rtf"

            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Remembers the chosen folder so the next save dialog opens there.
                SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.GetFileInfo(SaveFileDialog1.FileName).DirectoryName
                RTB.Rtf = RTFReportGenerator.GenerateReport(1, FVS, Project, FloorPlanRtfString, "\page ", FileName)
                ' RichTextBox.SaveFile with only a path writes the content as RTF.
                RTB.SaveFile(SaveFileDialog1.FileName)
                MsgBox("Report has been saved successfully", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            End If
        End If

    End Sub

    Private Sub SaveSummaryReport()
        If FloorPlanRtf() Then
            SaveFileDialog1.FileName = "SummaryReport.rtf"

            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.GetFileInfo(SaveFileDialog1.FileName).DirectoryName
                RTB.Rtf = RTFReportGenerator.GenerateReport(0, FVS, Project, FloorPlanRtfString, "\page ", FileName)
                RTB.SaveFile(SaveFileDialog1.FileName)
                MsgBox("Report has been saved successfully", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resetting the start position lets each print or preview begin at the first character of RTB.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        mCharFrom = 0
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            ' RTB is paged out starting at mCharFrom, and the return value tells the print system
            ' whether to request another page.
            e.HasMorePages = RichTextBoxPrinter.Print(RTB, mCharFrom, e)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Printing failed", System.Windows.Forms.MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Error)
            ' Any exception ends the job after the message instead of asking for further pages.
            e.Cancel = True
        End Try
    End Sub

    Private Sub FullReportToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullReportToolStripMenuItem2.Click
        SaveFullReport()
    End Sub

    Private Sub SummaryReportToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummaryReportToolStripMenuItem2.Click
        SaveSummaryReport()
    End Sub

    Private Sub SaveFullReportMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFullReportMenuItem.Click
        SaveFullReport()
    End Sub

    Private Sub SaveSummaryReportMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSummaryReportMenuItem.Click
        SaveSummaryReport()
    End Sub

    Private Sub FullReportToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullReportToolStripMenuItem4.Click
        ViewFullReport()
    End Sub

    Private Sub SummaryReportToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummaryReportToolStripMenuItem4.Click
        ViewSummaryReport()
    End Sub

    Private Sub FullReportToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullReportToolStripMenuItem3.Click
        PrintDialog1.ShowHelp = True
        ' Unlike PrintFullReport, the user picks the printer first; cancelling leaves the new
        ' report loaded in RTB but prints nothing.
        If FloorPlanRtf() Then
            RTB.Rtf = RTFReportGenerator.GenerateReport(1, FVS, Project, FloorPlanRtfString, ChrW(12), FileName)
            PrintDialog1.Document = PrintDocument1
            If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                PrintDocument1.Print()
            End If
        End If
        
    End Sub

    Private Sub SummaryReportToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummaryReportToolStripMenuItem3.Click
        PrintDialog1.ShowHelp = True
        If FloorPlanRtf() Then
            RTB.Rtf = RTFReportGenerator.GenerateReport(0, FVS, Project, FloorPlanRtfString, ChrW(12), FileName)
            PrintDialog1.Document = PrintDocument1
            If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                PrintDocument1.Print()
            End If
        End If

    End Sub

    Private Sub FullReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullReportToolStripMenuItem.Click
        PrintFullReport()
    End Sub

    Private Sub SummaryReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummaryReportToolStripMenuItem.Click
        PrintSummaryReport()
    End Sub

    Private Sub ToolStripButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonClose.Click
        Me.Close()
    End Sub


    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        ' Opens the help file at the same topic as the toolbar button and the F1 key.
        System.Windows.Forms.Help.ShowHelp(Me.ActiveControl, "file://" + My.Application.Info.DirectoryPath + "\Help\Vibrationhelp.chm", HelpNavigator.TopicId, "11")
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        System.Windows.Forms.Help.ShowHelp(Me.ActiveControl, "file://" + My.Application.Info.DirectoryPath + "\Help\Vibrationhelp.chm", HelpNavigator.TopicId, "11")
    End Sub

    Private Sub Form_Outputs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A negative position is not stored, so a window left partly past the top or left
            ' screen edge is not restored there; any error while saving is ignored.
            If Me.Left >= 0 And Me.Top >= 0 Then
                ' SaveSetting writes to the Visual Basic per-user settings store under the
                ' application title, where Form_Outputs_Load reads it back.
                SaveSetting(My.Application.Info.Title, "Settings", "FormOutputsLeft", Me.Left)
                SaveSetting(My.Application.Info.Title, "Settings", "FormOutputsTop", Me.Top)
                SaveSetting(My.Application.Info.Title, "Settings", "FormOutputsHeight", Me.Height)
                SaveSetting(My.Application.Info.Title, "Settings", "FormOutputsWidth", Me.Width)
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Form_Outputs_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            System.Windows.Forms.Help.ShowHelp(Me.ActiveControl, "file://" + My.Application.Info.DirectoryPath + "\Help\Vibrationhelp.chm", HelpNavigator.TopicId, "11")
        End If
    End Sub

    Private Sub Form_Outputs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Each value falls back to the current size or position when nothing is stored. All
            ' four share one Try, so a failure on one skips the rest.
            Me.Left = GetSetting(My.Application.Info.Title, "Settings", "FormOutputsLeft", Me.Left)
            Me.Top = GetSetting(My.Application.Info.Title, "Settings", "FormOutputsTop", Me.Top)
            Me.Height = GetSetting(My.Application.Info.Title, "Settings", "FormOutputsHeight", Me.Height)
            Me.Width = GetSetting(My.Application.Info.Title, "Settings", "FormOutputsWidth", Me.Width)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Draws the bay grid scaled to the picture box. It sums the spans in each direction and
    ''' shrinks one drawing dimension by the ratio of the two totals. It then turns spans into pixel
    ''' positions in ColX and RowY, draws lines, labels, beams and column dots, and records every
    ''' bay rectangle in Bays. DrawFillRectangles is True on screen, where the critical bay is
    ''' filled red, and False for the report bitmap.
    ''' </summary>
    Private Sub DrawFloorPlan(ByVal FVS As FVSMain, ByVal gr As Graphics, ByVal BackColor As Color, ByVal DrawFillRectangles As Boolean)
        'Preparing Pens
        Dim PenPlan As New Pen(Color.Black)
        Dim PenBeams As New Pen(Color.Black)
        PenBeams.DashStyle = Drawing2D.DashStyle.Dash
        PenBeams.DashCap = Drawing2D.DashCap.Flat
        ' Dash pattern lengths are multiples of the pen width: long dash, gap, short dash, gap.
        Dim Pattern As Single() = {8.0F, 3.0F, 1.0F, 3.0F}
        PenBeams.DashPattern = Pattern

        'SolidBrushes
        Dim aBrush As New SolidBrush(Color.Red)
        Dim bBrush As New SolidBrush(Color.Blue)

        'Font and drawing distances from screen original point
        Dim afont As New Font("Arial", 12, FontStyle.Regular)
        Dim brushcolour As New SolidBrush(Color.Black)
        Dim brushcolouryellow As New SolidBrush(Color.GreenYellow)
        Dim offset As Single = 10
        Dim TopMargin As Single = 10
        Dim BottomMargin As Single = 10
        Dim LeftMargin As Single = 10
        Dim RightMargin As Single = 10

        Dim i As Long
        Dim TempX As Single
        Dim TempY As Single
        Dim FontWidth As Single
        Dim FontHeight As Single
        Dim DrawingWidth As Single
        Dim DrawingHeight As Single
        Dim Width As Single

        Dim TotalLengthCol As Double
        Dim TotalLengthRow As Double
        Dim ColX() As Single
        Dim RowY() As Single
        Dim dx As Single
        Dim IndexBay As Long
        Dim j As Long


        'First clear everything
        gr.Clear(BackColor)

        'Defining maximum area for the floor plan drawing

        Dim stringWidth As SizeF = gr.MeasureString("6", afont)
        ' The left edge leaves room for one character of the row labels; Width then holds the x
        ' coordinate of the grid's right edge, not a width, and is taken from PictureBox1 even
        ' when drawing on the bitmap.
        LeftX = stringWidth.Width + LeftMargin
        Width = PictureBox1.Width - stringWidth.Width - RightMargin

        Dim charHeight As SizeF = gr.MeasureString("A", afont)
        FontWidth = charHeight.Width
        FontHeight = charHeight.Height
        ' One text height is reserved above the grid and one below it, where the column letters
        ' are drawn.
        TopY = charHeight.Height + TopMargin
        BottomY = PictureBox1.Height - charHeight.Height - BottomMargin

        DrawingWidth = Width - LeftX
        DrawingHeight = BottomY - TopY


        TotalLengthCol = 0
        ' FVS(i) is FVSMain's default indexer; the Y spans add up to TotalLengthCol and the
        ' FVSColumn spans along X to TotalLengthRow.
        For i = 0 To FVS.FVSNumberofBaysY - 1
            TotalLengthCol += FVS(i).Span
        Next

        TotalLengthRow = 0
        For i = 0 To FVS.FVSNumberofBaysX - 1
            TotalLengthRow += FVS.FVSColumn(i).Span
        Next

        ' Only the dimension with the shorter total is shrunk: with a drawing height of 400, a row
        ' total of 20 and a column total of 10, TempY = 400 - 400 * 10 / 20 = 200, so the height
        ' becomes 200 and BottomY moves up by 200. Equal totals take the Else branch with TempX =
        ' 0.
        If TotalLengthRow > TotalLengthCol Then
            TempY = DrawingHeight - DrawingHeight * TotalLengthCol / TotalLengthRow
            DrawingHeight = DrawingHeight - TempY
            BottomY = BottomY - TempY
        Else
            TempX = DrawingWidth - DrawingWidth * TotalLengthRow / TotalLengthCol
            DrawingWidth = DrawingWidth - TempX
            Width = Width - TempX
        End If

        'Ratio Between Screen area and Drawing area
        RatioX = DrawingWidth / TotalLengthRow
        RatioY = DrawingHeight / TotalLengthCol


        ' Both arrays hold one more boundary than there are bays in that direction.
        ReDim ColX(FVS.FVSNumberofBaysX)
        ReDim RowY(FVS.FVSNumberofBaysY)

        ColX(0) = LeftX
        For i = 1 To FVS.FVSNumberofBaysX
            ColX(i) = ColX(i - 1) + FVS.FVSColumn(i - 1).Span * RatioX
        Next

        RowY(0) = TopY
        For i = 1 To FVS.FVSNumberofBaysY
            ' Rows are stacked from the top starting with the last Y bay, so Y index 0 ends up at
            ' the bottom of the plan.
            RowY(i) = RowY(i - 1) + FVS(FVS.FVSNumberofBaysY - i).Span * RatioY
        Next


        'Draw vertical lines in plan
        For i = 0 To FVS.FVSNumberofBaysX
            gr.DrawLine(PenPlan, ColX(i), TopY, ColX(i), BottomY)
            If i < FVS.FVSNumberofBaysX Then
                ' Each column letter is centred under its bay, using the measured width of one
                ' character.
                gr.DrawString(Chr(65 + i), afont, brushcolour, ColX(i) + (ColX(i + 1) - ColX(i) - FontWidth) / 2, BottomY + 5)
            End If
        Next

        'Draw horizontal lines in plan
        For i = 0 To FVS.FVSNumberofBaysY
            gr.DrawLine(PenPlan, LeftX, RowY(i), Width, RowY(i))
            If i < FVS.FVSNumberofBaysY Then
                ' Row labels count down from the top, so with 3 rows the top band reads 2 and the
                ' bottom band reads 0, matching IndexY.
                gr.DrawString(Convert.ToString(FVS.FVSNumberofBaysY - i - 1), afont, brushcolour, 5, RowY(i) + (RowY(i + 1) - RowY(i) - FontHeight) / 2)
            End If
        Next


        'Save bays details
        ReDim Bays(FVS.FVSNumberofBaysX * FVS.FVSNumberofBaysY - 1)
        ' Bays is rebuilt on every pass. The bay j rows from the bottom spans RowY(NY - j - 1) to
        ' RowY(NY - j): with 3 rows, j = 0 uses RowY(2) to RowY(3), the lowest band.
        For IndexBay = 0 To FVS.FVSNumberofBaysX - 1
            For j = 0 To FVS.FVSNumberofBaysY - 1
                Bays(OneInd(IndexBay, j)).IndexX = IndexBay
                Bays(OneInd(IndexBay, j)).IndexY = j
                Bays(OneInd(IndexBay, j)).LeftX = ColX(IndexBay)
                Bays(OneInd(IndexBay, j)).Width = ColX(IndexBay + 1) - ColX(IndexBay)
                Bays(OneInd(IndexBay, j)).TopY = RowY(FVS.FVSNumberofBaysY - j - 1)
                Bays(OneInd(IndexBay, j)).Height = RowY(FVS.FVSNumberofBaysY - j) - RowY(FVS.FVSNumberofBaysY - j - 1)
                Bays(OneInd(IndexBay, j)).FundamentalFrequency = FVS.FVSBay(IndexBay, j).FundamentalFrequency
                Bays(OneInd(IndexBay, j)).ModalMass = FVS.FVSBay(IndexBay, j).ModalMass
            Next
        Next

        If DrawFillRectangles Then
            'Fill Critical Bay 
            With Bays(OneInd(FVS.FVSCriticalBayIndexX, FVS.FVSCriticalBayIndexY))
                gr.FillRectangle(aBrush, .LeftX, .TopY, .Width, .Height)
                gr.DrawRectangle(PenPlan, .LeftX, .TopY, .Width, .Height)
            End With

        End If

        'Highlight highlited bay in Output form
        If HighlitedBayIndex >= 0 Then
            ' The hover highlight is painted after the critical fill, so it covers the red when
            ' the cursor is over the critical bay; it is also drawn on the report bitmap whenever
            ' an index is set.
            With Bays(HighlitedBayIndex)
                gr.FillRectangle(brushcolouryellow, .LeftX, .TopY, .Width, .Height)
                gr.DrawRectangle(PenPlan, .LeftX, .TopY, .Width, .Height)
            End With

        End If

        'Drawing beams

        If FVS.FVSBeamArrangements.SecondaryBeamArrangement = FVSMain.SecondaryBeamArrangements.One_secondary_beam Then
            ' One secondary beam runs at mid-span of each X bay through the full plan height, and
            ' two beams sit at the third points; any other arrangement draws no beams.
            For i = 0 To FVS.FVSNumberofBaysX - 1
                gr.DrawLine(PenBeams, ColX(i) + (ColX(i + 1) - ColX(i)) / 2, TopY, ColX(i) + (ColX(i + 1) - ColX(i)) / 2, BottomY)
            Next

        ElseIf FVS.FVSBeamArrangements.SecondaryBeamArrangement = FVSMain.SecondaryBeamArrangements.Two_secondary_beams Then
            For i = 0 To FVS.FVSNumberofBaysX - 1
                dx = (ColX(i + 1) - ColX(i)) / 3
                gr.DrawLine(PenBeams, ColX(i) + dx, TopY, ColX(i) + dx, BottomY)
                gr.DrawLine(PenBeams, ColX(i) + 2 * dx, TopY, ColX(i) + 2 * dx, BottomY)
            Next
        End If


        'Drawing circles to mark column positions
        Dim DotRadius As Single = 10

        'Drawing edges
        For i = 0 To FVS.FVSNumberofBaysX
            For j = 0 To FVS.FVSNumberofBaysY
                ' A dot is centred on every grid intersection, outer edges included.
                gr.FillEllipse(Brushes.Black, ColX(i) - DotRadius / 2, RowY(j) - DotRadius / 2, DotRadius, DotRadius)
            Next
        Next

        'Dispose all free references
        PenPlan.Dispose()
        PenBeams.Dispose()
        aBrush.Dispose()
        bBrush.Dispose()
        afont.Dispose()
        brushcolour.Dispose()
        brushcolouryellow.Dispose()


    End Sub

    ''' <summary>
    ''' Returns False without drawing when the base bitmap is missing, and every report path then
    ''' stops. Otherwise it draws the plan onto that bitmap without the critical fill and pastes the
    ''' bitmap into RTFB through the clipboard. The trimmed RTF ends up in FloorPlanRtfString.
    ''' </summary>
    Private Function FloorPlanRtf() As Boolean
        'This function generates two outputs: Report in RTFB  and Floorplan as an RTF string
        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\Data\Base.bmp") = False Then
            MsgBox("Base.bmp file is missing. Please reinstall software.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
            Return False
        End If

        ' The bitmap from the Data folder is the canvas, but DrawFloorPlan still sizes the grid
        ' from PictureBox1's dimensions.
        Dim FloorPlanBitMap As New Bitmap(IO.Path.Combine(My.Application.Info.DirectoryPath, "Data", "Base.bmp"))
        Dim gr As Graphics = Graphics.FromImage(FloorPlanBitMap)

        'Draw Floor Plan from FVS object on the BMP
        DrawFloorPlan(FVS, gr, Color.White, False)

        'Mapping BMP in an RTF String
        Dim BM As IDataObject = Clipboard.GetDataObject() 'This is to hold what is in the clipboard to recover at the end
        RTFB.Paste()
        ' RTFB is emptied so that its RTF holds only the picture pasted next.
        RTFB.Clear()
        ' The clipboard is borrowed to insert the bitmap; the earlier contents saved in BM are put
        ' back afterwards.
        Clipboard.SetDataObject(FloorPlanBitMap) 'Paste BMP into Clipboard
        RTFB.Paste() 'Paste BMP into RTF
        Clipboard.Clear() ' Clear clipboard to recover what is in there
        If BM IsNot Nothing Then Clipboard.SetDataObject(BM) ' Is to recover what was in the clipboard (Mono gives Nothing for an empty one)

        'Remove first lines of RTFB output to have a smaller string
        FloorPlanRtfString = Microsoft.VisualBasic.Mid(RTFB.Rtf.ToString, 110)
        ' Mid is one-based, so the line above drops the first 109 characters; this one drops the
        ' last 4, leaving the fragment GenerateReport embeds.
        FloorPlanRtfString = Microsoft.VisualBasic.Mid(FloorPlanRtfString, 1, FloorPlanRtfString.Length - 4)

        ' The Graphics is released before the bitmap it draws on.
        gr.Dispose()
        FloorPlanBitMap.Dispose()

        Return True
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the help file at a different topic from the menu, toolbar and F1 paths.
        System.Windows.Forms.Help.ShowHelp(Me.ActiveControl, "file://" + My.Application.Info.DirectoryPath + "\Help\Vibrationhelp.chm", HelpNavigator.TopicId, "14")
    End Sub

End Class
