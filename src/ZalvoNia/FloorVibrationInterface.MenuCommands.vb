Imports System.IO

Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

#Region "Project Properties"
#End Region

#Region "Variables"
#End Region

    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        Me.Validate()
        LoadData()
    End Sub
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Me.Validate()
        LoadData()
    End Sub

    ''' <summary>
    ''' A fresh project as at load: new project details and FVS from the defaults, no file name and
    ''' no import. Unsaved changes are asked about as on closing.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, NewToolStripButton.Click
        If UnsavedChangesFlag Then
            If MsgBox("Current data will be lost unless you save first." & vbNewLine & "Do you wish to continue?", vbYesNo + vbQuestion, "Dalrezo Cell-Vibe") = vbNo Then Exit Sub
        End If
        Project = New ProjectDetails
        FVS = New FVSMain
        InitializeFVS()
        ImportSuccessfulFlag = False
        ResetInterface("")
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolStripButton.Click
        Me.Validate()
        SaveData(False)
    End Sub
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Me.Validate()
        SaveData(True)
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        FrmAbout.ShowDialog()
    End Sub

    Private Sub AnalyseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyseToolStripMenuItem.Click, ToolStripButton2.Click
        ' Analysis needs at least one imported beam, so it is blocked until an import has
        ' succeeded.
        If ImportSuccessfulFlag = False Then
            MsgBox("At least one beam must be imported from a saved Cellbeam or FENVAVIA file.", MsgBoxStyle.Exclamation, "Dalrezo Cell-Vibe")
            Exit Sub
        End If
        Try
            ' Validate commits edits in the focused control; if validation is cancelled, no
            ' analysis runs on stale input.
            If Me.Validate() = False Then Exit Sub
            FVS.Analyse()
            Using ResultsForm As New Form_Outputs(FVS, LastFileName, Project)
                ResultsForm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
        End Try
    End Sub
    Private Sub SetFormCaption()

        If LastFileName = "" Then
            Me.Text = "Dalrezo Cell-Vibe – Input Form"
        Else
            Me.Text = LastFileName & " - " & "Dalrezo Cell-Vibe – Input Form"
        End If

    End Sub
    Private Sub CopyBeamPropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyBeamPropertiesToolStripMenuItem.Click, ToolStripButton1.Click
        ' Each click flips copy mode; the cursor shows the state, Hand while copying and Cross
        ' otherwise.
        mCopyBeamProperties = Not (mCopyBeamProperties)
        If mCopyBeamProperties Then
            RalderixAdvancedPictureBox1.Cursor = Cursors.Hand
        Else
            RalderixAdvancedPictureBox1.Cursor = Cursors.Cross
        End If
    End Sub

    Private Sub Import()
        Dim ImportSuccessful As Boolean = False
        Dim OverwriteSlabLoadingDifsWithVal As Boolean
        Dim IsEurocodeSection As Boolean

        OpenFileDialog1.FileName = "" ' Set to blank - it would be better to make the FileName value the value of the default DataDirectory, but this fails if no file is selected, or on subsequent compilations. 
        If FVS.FVSBeamArrangements.BeamType = FVSMain.BeamTypes.CellBeam Then
            OpenFileDialog1.DefaultExt = "cbxx"
            OpenFileDialog1.Filter = "CBXX files (*.cbxx)|*.cbxx|CBX files (*.cbx)|*.cbx|All files (*.*)|*.*"
        Else
            OpenFileDialog1.DefaultExt = "fenvavia"
            OpenFileDialog1.Filter = "USFX files (*.usfx)|*.usfx|FENVAVIA files (*.fenvavia)|*.fenvavia|All files (*.*)|*.*"
        End If
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Remember the chosen folder so the next open dialog starts there.
            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetFileInfo(OpenFileDialog1.FileName).DirectoryName
            Dim FullFileName As String = OpenFileDialog1.FileName

            If FVS.FVSBeamArrangements.BeamType = FVSMain.BeamTypes.CellBeam Then
                '.cbxx files could be either BS of EC
                If (Path.GetExtension(FullFileName).ToLower() = ".cbxx") Then
                    'Check if beam details are embedded in .CBXX file first - if so, used these
                    Dim FileToImport As String = ""
                    ' When FileToImport comes back empty, no import runs, so ImportSuccessful
                    ' stays False and the event log records the import as aborted.
                    LoadFrom_Cbxx_USFX(FullFileName, IsEurocodeSection, FileToImport)
                    If FileToImport <> "" Then
                        ' The overwrite question is asked only once a file to import is known, so the
                        ' user is never prompted for a file that will not be imported.
                        OverwriteSlabLoadingDifsWithVal = OverwriteSlabLoadingDetails()
                        ImportCBX(FileToImport, OverwriteSlabLoadingDifsWithVal, ImportSuccessful)
                        ' Only .cbxx and .usfx files carry the section flag; the design code
                        ' follows it here, while every other extension is imported as BS.
                        FVS.DesignCode = IIf(IsEurocodeSection = True, FVSMain.DesignCodes.EC, FVSMain.DesignCodes.BS)
                    End If
                Else
                    OverwriteSlabLoadingDifsWithVal = OverwriteSlabLoadingDetails()
                    ImportCBX(FullFileName, OverwriteSlabLoadingDifsWithVal, ImportSuccessful)
                    ' A .cbx or any other non-.cbxx file is always treated as BS.
                    FVS.DesignCode = FVSMain.DesignCodes.BS
                End If
            Else
                If (Path.GetExtension(FullFileName).ToLower() = ".usfx") Then

                    'Check if beam details are embedded in .USFX file first - if so, used these
                    Dim FileToImport As String = ""
                    LoadFrom_Cbxx_USFX(FullFileName, IsEurocodeSection, FileToImport)
                    If FileToImport <> "" Then
                        OverwriteSlabLoadingDifsWithVal = OverwriteSlabLoadingDetails()
                        ImportFENVAVIA(FileToImport, OverwriteSlabLoadingDifsWithVal, ImportSuccessful)
                        ' The section flag comes from the .usfx file read above.
                        FVS.DesignCode = IIf(IsEurocodeSection = True, FVSMain.DesignCodes.EC, FVSMain.DesignCodes.BS)
                    End If

                Else
                    OverwriteSlabLoadingDifsWithVal = OverwriteSlabLoadingDetails()
                    ImportFENVAVIA(OpenFileDialog1.FileName, OverwriteSlabLoadingDifsWithVal, ImportSuccessful)
                    ' A .fenvavia or any other non-.usfx file is always treated as BS.
                    FVS.DesignCode = FVSMain.DesignCodes.BS
                End If

            End If
            ' ReportEvents is Shared, so this switch applies to every instance of the form.
            If ReportEvents Then
                If ImportSuccessful Then
                    LORVARA.eh.AddNewEvent("File: " & OpenFileDialog1.FileName & " has been imported successfully")
                Else
                    LORVARA.eh.AddNewEvent("File: " & OpenFileDialog1.FileName & " import operation aborted")
                End If
            End If
        End If
    End Sub


    Private Function OverwriteSlabLoadingDetails() As Boolean
        ' Chr(13) & Chr(10) puts the note on its own line; only Yes returns True.
        If MsgBox("Do you wish to overwrite Slab and Loading Details with imported data?" & Chr(13) &
                  Chr(10) & "Please note: No additional point loads or UDLs will be imported.",
                  MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Dalrezo Cell-Vibe") = MsgBoxResult.Yes Then
            OverwriteSlabLoadingDetails = True
        Else
            OverwriteSlabLoadingDetails = False
        End If
    End Function

End Class
