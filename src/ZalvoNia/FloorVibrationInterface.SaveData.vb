' Writes the current floor vibration model to a plain text file of "Key = value" lines, taking the
' path from the stored save name or from the save dialog. Values come from the FVS model, the
' Project details and several form controls, and enum settings are written as integers followed by
' a legend. After the global settings come one block per column bay and then one block per row
' bay, with the design code on the last line. Only a completed write clears the unsaved-changes
' flag, records the last file name and refreshes the caption.
Imports System.IO

Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ShowDialog asks for a Save As, but it is forced to True when no name is stored or the stored
    ''' file is gone. Cancelling the dialog leaves the stored name, the flag and the caption
    ''' unchanged.
    ''' </summary>
    Private Sub SaveData(ByVal ShowDialog As Boolean)
        ' Save the data as a text file (name 'SaveFilename')

        Dim ProceedWithSave As Boolean = False
        Dim I As Long
        Dim Writer As StreamWriter

        If SaveFileName = "" Then ShowDialog = True ' File has not previously been saved or opened.
        ' Dir returns an empty string when nothing matches, so a file moved or deleted since the
        ' last save or open brings up the dialog instead of writing again at the old path.
        If Dir(SaveFileName) = "" Then ShowDialog = True ' Cannot find the file specified: something has changed
        If ShowDialog = False Then ProceedWithSave = True

        If ShowDialog Then
            ProceedWithSave = False
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Storing the chosen folder as InitialDirectory makes the next Save As dialog open
                ' in that same folder.
                SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.GetFileInfo(SaveFileDialog1.FileName).DirectoryName
                SaveFileName = SaveFileDialog1.FileName
                ProceedWithSave = True
            End If
        End If

        If ProceedWithSave Then
            ' NB To reverse: Use Line Input #x, buffer (for string) or INPUT #x, number (number) 
            Writer = New StreamWriter(SaveFileName)

            Using (Writer)
                Writer.WriteLine("Floor Vibrations Software Data File")                                     '   1

                ' The value written is the running application's assembly version, not a separate
                ' file-format number.
                Writer.WriteLine("Version = " & My.Application.Info.Version.ToString)                       '   2 This is used to ensure that the data file is compatiable with any given version

                Writer.WriteLine("Company = " & Project.Company)
                Writer.WriteLine("Client = " & Project.Client)
                Writer.WriteLine("Project = " & Project.Project)
                Writer.WriteLine("FloorRef = " & Project.FloorRef)
                Writer.WriteLine("JobNumber = " & Project.JobNumber)
                Writer.WriteLine("Engineer = " & Project.Engineer)
                Writer.WriteLine("Revision = " & Project.Revision)

                ' The counts come from FVS.FVSNumberofBaysX and FVS.FVSNumberofBaysY, as do the
                ' blocks the loops below write one per bay, so the two agree.
                Writer.WriteLine("NumberofBaysX = " & FVS.FVSNumberofBaysX)
                Writer.WriteLine("NumberofBaysY = " & FVS.FVSNumberofBaysY)

                ' The legend after the three spaces is part of the same line. The type comes from FVS: a
                ' FENVAVIA start lists FENVAVIA alone, at index 0.
                Writer.WriteLine("BeamType = " & CInt(FVS.FVSBeamArrangements.BeamType) & "   : 0-Cellbeam  1-FENVAVIA")
                ' Boolean values are concatenated as the text True or False.
                Writer.WriteLine("BeamComposite = " & RalderixCheckBox1.Checked)

                ' SelectedIndex is -1 when the combo has no selection, so -1 can appear in the
                ' file.
                Writer.WriteLine("NumberofSecondaryBeams = " & RalderixComboBox2.SelectedIndex)
                Writer.WriteLine("SecondaryBeamContinuousOverSupport = " & CBSbcos.Checked)
                Writer.WriteLine("PrimaryBeamsSupportingCladding = " & CBPCladding.Checked)

                Writer.WriteLine("SlabType = " & CInt(FVS.FVSSlabDetails.SlabType) & "   : 0-Composite Metal  1-Concrete")                      '   5
                Writer.WriteLine("SlabProfileType = " & FVS.FVSSlabDetails.DeckProfile.Name)                                                                  '   6
                Writer.WriteLine("SlabConcreteType = " & CInt(FVS.FVSSlabDetails.ConcreteType) & "   : 0-Normal  1-Lightweight")                     '   7
                Writer.WriteLine("SlabConstructionType = " & CInt(FVS.FVSSlabDetails.ConstructionType) & "   : 0-Solid  1-PrecastComposite")           '  8
                Writer.WriteLine("SlabPlankThickness = " & FVS.FVSSlabDetails.PlankThickness)                                                                 '   9
                Writer.WriteLine("SlabPlankWeight = " & FVS.FVSSlabDetails.PlankWeight)                                                                       '  10
                Writer.WriteLine("SlabDepth = " & FVS.FVSSlabDetails.SlabDepth)                                                                               '  11
                Writer.WriteLine("SlabCalculateDynamicInertia = " & FVS.FVSSlabDetails.CalculateDynamicInertia)                                               '  12
                Writer.WriteLine("SlabDynamicIneria = " & FVS.FVSSlabDetails.DynamicInertia)                                                                  '  13

                Writer.WriteLine("LoadingDetailsCeilingServicesFinishes = " & FVS.FVSLoadings.CeilingServicesFinishes)                                       '  14
                Writer.WriteLine("LoadingDetailsImposedLoadOccupation = " & FVS.FVSLoadings.ImposedLoadOccupation)                                           '  15
                Writer.WriteLine("LoadingDetailsImposedLoadsPartitions = " & FVS.FVSLoadings.ImposedLoadsPartitions)                                         '  16

                ' Only the combo index is stored here. The numeric ratio itself is written
                ' separately on the next line from FVS.
                Writer.WriteLine("DampingRatioSelection = " & RalderixComboBox7.SelectedIndex & _
                    "   : 0-Bare floors or low level furnish  1-Fully fitted out floors, normal use  2-Partitions interrupt mode of vibration")          '  17
                Writer.WriteLine("DampingRatio = " & FVS.FVSDesignCriteria.DampingRatio)                                                                      '  18

                Writer.WriteLine("FrequencyWeightingFactorSelection = " & RalderixComboBox8.SelectedIndex & _
                    "   : 0-Critical areas (e.g. operating theatres) 1-General areas (e.g. offices) 2-Circulation spaces & workshops")                    ' 19

                Writer.WriteLine("SelectedAxis = " & RalderixComboBox9.SelectedIndex & "   : 0-Z  1-X,Y")               ' 20

                ' Bays are indexed from 0. For example, with NumberofBaysX = 3 this writes
                ' Column(0) to Column(2), six lines each, giving 18 lines before any Row lines.
                For I = 0 To FVS.FVSNumberofBaysX - 1
                    Writer.WriteLine("Column(" & I & ")Span = " & FVS.FVSColumn(I).Span)
                    Writer.WriteLine("Column(" & I & ")Depth = " & FVS.FVSColumn(I).Depth)
                    Writer.WriteLine("Column(" & I & ")TopSectionName = " & FVS.FVSColumn(I).SectionTop.SectionName)
                    Writer.WriteLine("Column(" & I & ")BottomSectionName = " & FVS.FVSColumn(I).SectionBot.SectionName)
                    Writer.WriteLine("Column(" & I & ")CalculateDeflection = " & FVS.FVSColumn(I).CalculateDeflection)
                    ' The stored deflection is multiplied by 1000 before writing, so 0.012 is
                    ' written as 12, and a reader must divide by 1000 to get the value back.
                    Writer.WriteLine("Column(" & I & ")Deflection = " & FVS.FVSColumn(I).Deflection * 1000)
                Next
                For I = 0 To FVS.FVSNumberofBaysY - 1
                    Writer.WriteLine("Row(" & I & ")Span = " & FVS.FVSRow(I).Span)
                    Writer.WriteLine("Row(" & I & ")Depth = " & FVS.FVSRow(I).Depth)
                    Writer.WriteLine("Row(" & I & ")TopSectionName = " & FVS.FVSRow(I).SectionTop.SectionName)
                    Writer.WriteLine("Row(" & I & ")BottomSectionName = " & FVS.FVSRow(I).SectionBot.SectionName)
                    Writer.WriteLine("Row(" & I & ")CalculateDeflection = " & FVS.FVSRow(I).CalculateDeflection)
                    Writer.WriteLine("Row(" & I & ")Deflection = " & FVS.FVSRow(I).Deflection * 1000)
                Next

                ' The design code is the last key written, after all the per-bay blocks.
                Writer.WriteLine("DesignCode = " & CInt(FVS.DesignCode) & "   : 0-BS  1-EC")                     ' 21

                ' Closing here flushes the file before the flag is cleared and the message shown.
                ' If any write throws, the lines below are skipped.
                Writer.Close()
                ' This is reached only after every line has been written, so a failed save leaves
                ' the unsaved-changes flag set.
                UnsavedChangesFlag = False
                MsgBox("File has been saved successfully.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                ' The save is logged only when ReportEvents is True.
                If ReportEvents = True Then LORVARA.eh.AddNewEvent("File: " & SaveFileName & " has been saved saved successfully.")
                ' LastFileName is assigned before SetFormCaption is called.
                LastFileName = SaveFileName
                SetFormCaption()
            End Using

        End If

    End Sub

End Class
