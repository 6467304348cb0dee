' Handles the floor plan picture box of the floor vibration form: it paints and resizes the plan,
' reports the beam under the mouse, and selects a beam or pastes onto it on click. FVgr turns
' mouse points into beam positions and draws the plan from FVS, where columns hold the X-direction
' beams and rows hold the Y-direction beams. A click goes through ShowBeamDetails, which records
' the beam in mEditingX and mEditingBay and makes it the clipboard source. It then loads the
' beam's values into the editing controls through SetInterface_BeamDetails and SetInterfaces2.
' When copy mode is on, the click first copies the clipboard beam's span, depth, deflection
' settings and both sections onto the clicked beam. mBeamInterfaceSetting is raised while controls
' are being loaded from a beam.
Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on each mouse move. The first status label gets the plan coordinates and the second
    ''' gets details of the beam under the pointer, looked up as a column for X-direction beams and
    ''' as a row for Y-direction beams.
    ''' </summary>
    Private Sub RalderixAdvancedPictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RalderixAdvancedPictureBox1.MouseMove
        Dim PositionInfo As MouseAndBeamPositionInfo = FVgr.ReturnPosition(e.Location)
        ' The Y label text sits inside the numeric format string, and its 0.000 part is the only
        ' placeholder. For example, X = 2.5 and Y = 1.25 give "X = 2.500 m  -  Y = 1.250 m".
        Me.ToolStripStatusLabel1.Text = "Position of mouse:  X = " & PositionInfo.MousePosition.X.ToString("0.000 m") & PositionInfo.MousePosition.Y.ToString("  -  Y = 0.000 m")

        ' The values are gathered as strings so that one message line below serves both
        ' directions.
        Dim beamspan As String = ""
        Dim beamtopsect As String = ""
        Dim beambotsect As String = ""
        Dim beamdepth As String = ""
        Dim beamcheckdef As String = ""
        Dim beamdefelect As String = ""

        Select Case PositionInfo.BeamDirection
            Case BeamDirection.X
                Dim cc As Column
                ' BeamPosition.X is the column index of an X-direction beam.
                cc = FVS.FVSColumn(PositionInfo.BeamPosition.X)
                beamspan = cc.Span
                beamtopsect = cc.SectionTop.SectionName
                beambotsect = cc.SectionBot.SectionName
                beamdepth = cc.Depth
                If cc.CalculateDeflection Then
                    beamcheckdef = "Yes"
                Else
                    beamcheckdef = "No"
                End If
                beamdefelect = cc.Deflection
            Case BeamDirection.Y
                Dim R As Row
                ' BeamPosition.Y is the row index of a Y-direction beam.
                R = FVS.FVSRow(PositionInfo.BeamPosition.Y)
                beamspan = R.Span
                beamtopsect = R.SectionTop.SectionName
                beambotsect = R.SectionBot.SectionName
                beamdepth = R.Depth
                If R.CalculateDeflection Then
                    beamcheckdef = "Yes"
                Else
                    beamcheckdef = "No"
                End If
                beamdefelect = R.Deflection
            ' Off any beam, the details label gets a notice and the combined message below is
            ' skipped.
            Case BeamDirection.NA
                ToolStripStatusLabel2.Text = "Mouse is not over beam. No beam details shown"
                Exit Sub
        End Select

        ' Deflection is held here as a string, parsed back with CDbl and scaled by 1000 for
        ' display, so a stored 0.0125 shows as 12.5 with the mm suffix. Span and depth are shown
        ' as stored.
        ToolStripStatusLabel2.Text = "Beam in direction " & PositionInfo.BeamDirection.ToString & " at column " & PositionInfo.BeamPosition.X & " and row " & PositionInfo.BeamPosition.Y & ". Span = " & beamspan & " m, Top Tee is " & beamtopsect & ", Bottom Tee is " & beambotsect & ", Depth is " & beamdepth & " mm, Deflection is calculated = " & beamcheckdef & ", Deflection is " & Format(CDbl(beamdefelect) * 1000, "##0.0 mm.")

    End Sub

    ''' <summary>
    ''' Draws the whole plan from FVS at the picture box's current size; sender's size is read late
    ''' bound.
    ''' </summary>
    Private Sub RalderixAdvancedPictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles RalderixAdvancedPictureBox1.Paint

        FVgr.DrawFloorPlan(e.Graphics, sender.size, FVS)
    End Sub

    ''' <summary>
    ''' Refresh repaints at once, so the plan is redrawn to fit each new size.
    ''' </summary>
    Private Sub RalderixAdvancedPictureBox1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixAdvancedPictureBox1.Resize

        sender.refresh()

    End Sub

    ''' <summary>
    ''' Raised by FVgr when its drawing needs updating. Invalidate only queues a repaint, which
    ''' later reaches the Paint handler above.
    ''' </summary>
    Private Sub FVgr_INeedRefresh() Handles FVgr.INeedRefresh
        RalderixAdvancedPictureBox1.Invalidate()

    End Sub

    ''' <summary>
    ''' Selects the clicked beam. In copy mode with a clipboard source, it first pastes the source
    ''' beam's values onto the clicked beam.
    ''' </summary>
    Private Sub RalderixAdvancedPictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixAdvancedPictureBox1.Click
        ' FVgr decides which beam was hit. posit keeps that position, both as the paste target and
        ' for ShowBeamDetails at the end.
        Dim posit As BeamPositionInfo = FVgr.SetSelected

        Dim p As BeamPositionInfo = posit

        ' Focus moves to tbpb and the form validates while mEditingBay still points at the old
        ' beam, so a pending edit in the detail controls is validated before the selection
        ' changes.
        tbpb.Focus()
        Me.Validate()

        ' Copy mode is a one-shot flag; it is cleared below once a click arrives with a clipboard
        ' source set.
        If mCopyBeamProperties Then
            RalderixAdvancedPictureBox1.Cursor = Windows.Forms.Cursors.Cross
            ' A ClipBoardPosition below 0 means no source beam is held. The click then only
            ' selects, and copy mode stays on.
            If ClipBoardPosition >= 0 Then
                If p.BeamPosition.X = -1 Then
                    p = New BeamPositionInfo(p.BeamDirection, New Point(0, p.BeamPosition.Y))
                End If
                If p.BeamPosition.Y = -1 Then
                    p = New BeamPositionInfo(p.BeamDirection, New Point(p.BeamPosition.X, 0))
                End If
                Dim xdirection As Boolean
                Dim changeposition As Long = -1

                ' The target comes from posit. A Y-direction hit names a row, any other direction
                ' is read as a column, and a negative index skips the paste.
                If posit.BeamDirection = BeamDirection.Y Then
                    changeposition = posit.BeamPosition.Y
                    xdirection = False
                Else
                    xdirection = True
                    changeposition = posit.BeamPosition.X
                End If
                ' Four blocks cover row to row, column to row, row to column and column to column.
                ' Each assigns the same twenty values one by one, so a new field on the beam or
                ' section types has to be added to all four.
                If changeposition >= 0 Then
                    If xdirection = False Then
                        If ClipBoardXDirection = False Then
                            ' ClipBoardXDirection False means the source is a row; here the target
                            ' is a row too.
                            FVS.FVSRow(changeposition).CalculateDeflection = FVS.FVSRow(ClipBoardPosition).CalculateDeflection
                            FVS.FVSRow(changeposition).Deflection = FVS.FVSRow(ClipBoardPosition).Deflection
                            FVS.FVSRow(changeposition).Depth = FVS.FVSRow(ClipBoardPosition).Depth
                            FVS.FVSRow(changeposition).SectionBot.Advanced = FVS.FVSRow(ClipBoardPosition).SectionBot.Advanced
                            FVS.FVSRow(changeposition).SectionBot.b = FVS.FVSRow(ClipBoardPosition).SectionBot.b
                            FVS.FVSRow(changeposition).SectionBot.h = FVS.FVSRow(ClipBoardPosition).SectionBot.h
                            FVS.FVSRow(changeposition).SectionBot.root = FVS.FVSRow(ClipBoardPosition).SectionBot.root
                            FVS.FVSRow(changeposition).SectionBot.SectionName = FVS.FVSRow(ClipBoardPosition).SectionBot.SectionName
                            FVS.FVSRow(changeposition).SectionBot.SectionType = FVS.FVSRow(ClipBoardPosition).SectionBot.SectionType
                            FVS.FVSRow(changeposition).SectionBot.tflange = FVS.FVSRow(ClipBoardPosition).SectionBot.tflange
                            FVS.FVSRow(changeposition).SectionBot.tweb = FVS.FVSRow(ClipBoardPosition).SectionBot.tweb
                            FVS.FVSRow(changeposition).SectionTop.Advanced = FVS.FVSRow(ClipBoardPosition).SectionTop.Advanced
                            FVS.FVSRow(changeposition).SectionTop.b = FVS.FVSRow(ClipBoardPosition).SectionTop.b
                            FVS.FVSRow(changeposition).SectionTop.h = FVS.FVSRow(ClipBoardPosition).SectionTop.h
                            FVS.FVSRow(changeposition).SectionTop.root = FVS.FVSRow(ClipBoardPosition).SectionTop.root
                            FVS.FVSRow(changeposition).SectionTop.SectionName = FVS.FVSRow(ClipBoardPosition).SectionTop.SectionName
                            FVS.FVSRow(changeposition).SectionTop.SectionType = FVS.FVSRow(ClipBoardPosition).SectionTop.SectionType
                            FVS.FVSRow(changeposition).SectionTop.tflange = FVS.FVSRow(ClipBoardPosition).SectionTop.tflange
                            FVS.FVSRow(changeposition).SectionTop.tweb = FVS.FVSRow(ClipBoardPosition).SectionTop.tweb
                            FVS.FVSRow(changeposition).Span = FVS.FVSRow(ClipBoardPosition).Span
                        Else
                            ' The source is a column and the target is a row.
                            FVS.FVSRow(changeposition).CalculateDeflection = FVS.FVSColumn(ClipBoardPosition).CalculateDeflection
                            FVS.FVSRow(changeposition).Deflection = FVS.FVSColumn(ClipBoardPosition).Deflection
                            FVS.FVSRow(changeposition).Depth = FVS.FVSColumn(ClipBoardPosition).Depth
                            FVS.FVSRow(changeposition).SectionBot.Advanced = FVS.FVSColumn(ClipBoardPosition).SectionBot.Advanced
                            FVS.FVSRow(changeposition).SectionBot.b = FVS.FVSColumn(ClipBoardPosition).SectionBot.b
                            FVS.FVSRow(changeposition).SectionBot.h = FVS.FVSColumn(ClipBoardPosition).SectionBot.h
                            FVS.FVSRow(changeposition).SectionBot.root = FVS.FVSColumn(ClipBoardPosition).SectionBot.root
                            FVS.FVSRow(changeposition).SectionBot.SectionName = FVS.FVSColumn(ClipBoardPosition).SectionBot.SectionName
                            FVS.FVSRow(changeposition).SectionBot.SectionType = FVS.FVSColumn(ClipBoardPosition).SectionBot.SectionType
                            FVS.FVSRow(changeposition).SectionBot.tflange = FVS.FVSColumn(ClipBoardPosition).SectionBot.tflange
                            FVS.FVSRow(changeposition).SectionBot.tweb = FVS.FVSColumn(ClipBoardPosition).SectionBot.tweb
                            FVS.FVSRow(changeposition).SectionTop.Advanced = FVS.FVSColumn(ClipBoardPosition).SectionTop.Advanced
                            FVS.FVSRow(changeposition).SectionTop.b = FVS.FVSColumn(ClipBoardPosition).SectionTop.b
                            FVS.FVSRow(changeposition).SectionTop.h = FVS.FVSColumn(ClipBoardPosition).SectionTop.h
                            FVS.FVSRow(changeposition).SectionTop.root = FVS.FVSColumn(ClipBoardPosition).SectionTop.root
                            FVS.FVSRow(changeposition).SectionTop.SectionName = FVS.FVSColumn(ClipBoardPosition).SectionTop.SectionName
                            FVS.FVSRow(changeposition).SectionTop.SectionType = FVS.FVSColumn(ClipBoardPosition).SectionTop.SectionType
                            FVS.FVSRow(changeposition).SectionTop.tflange = FVS.FVSColumn(ClipBoardPosition).SectionTop.tflange
                            FVS.FVSRow(changeposition).SectionTop.tweb = FVS.FVSColumn(ClipBoardPosition).SectionTop.tweb
                            FVS.FVSRow(changeposition).Span = FVS.FVSColumn(ClipBoardPosition).Span
                        End If
                    Else
                        If ClipBoardXDirection = False Then
                            ' The source is a row and the target is a column.
                            FVS.FVSColumn(changeposition).CalculateDeflection = FVS.FVSRow(ClipBoardPosition).CalculateDeflection
                            FVS.FVSColumn(changeposition).Deflection = FVS.FVSRow(ClipBoardPosition).Deflection
                            FVS.FVSColumn(changeposition).Depth = FVS.FVSRow(ClipBoardPosition).Depth
                            FVS.FVSColumn(changeposition).SectionBot.Advanced = FVS.FVSRow(ClipBoardPosition).SectionBot.Advanced
                            FVS.FVSColumn(changeposition).SectionBot.b = FVS.FVSRow(ClipBoardPosition).SectionBot.b
                            FVS.FVSColumn(changeposition).SectionBot.h = FVS.FVSRow(ClipBoardPosition).SectionBot.h
                            FVS.FVSColumn(changeposition).SectionBot.root = FVS.FVSRow(ClipBoardPosition).SectionBot.root
                            FVS.FVSColumn(changeposition).SectionBot.SectionName = FVS.FVSRow(ClipBoardPosition).SectionBot.SectionName
                            FVS.FVSColumn(changeposition).SectionBot.SectionType = FVS.FVSRow(ClipBoardPosition).SectionBot.SectionType
                            FVS.FVSColumn(changeposition).SectionBot.tflange = FVS.FVSRow(ClipBoardPosition).SectionBot.tflange
                            FVS.FVSColumn(changeposition).SectionBot.tweb = FVS.FVSRow(ClipBoardPosition).SectionBot.tweb
                            FVS.FVSColumn(changeposition).SectionTop.Advanced = FVS.FVSRow(ClipBoardPosition).SectionTop.Advanced
                            FVS.FVSColumn(changeposition).SectionTop.b = FVS.FVSRow(ClipBoardPosition).SectionTop.b
                            FVS.FVSColumn(changeposition).SectionTop.h = FVS.FVSRow(ClipBoardPosition).SectionTop.h
                            FVS.FVSColumn(changeposition).SectionTop.root = FVS.FVSRow(ClipBoardPosition).SectionTop.root
                            FVS.FVSColumn(changeposition).SectionTop.SectionName = FVS.FVSRow(ClipBoardPosition).SectionTop.SectionName
                            FVS.FVSColumn(changeposition).SectionTop.SectionType = FVS.FVSRow(ClipBoardPosition).SectionTop.SectionType
                            FVS.FVSColumn(changeposition).SectionTop.tflange = FVS.FVSRow(ClipBoardPosition).SectionTop.tflange
                            FVS.FVSColumn(changeposition).SectionTop.tweb = FVS.FVSRow(ClipBoardPosition).SectionTop.tweb
                            FVS.FVSColumn(changeposition).Span = FVS.FVSRow(ClipBoardPosition).Span
                        Else
                            ' Source and target are both columns.
                            FVS.FVSColumn(changeposition).CalculateDeflection = FVS.FVSColumn(ClipBoardPosition).CalculateDeflection
                            FVS.FVSColumn(changeposition).Deflection = FVS.FVSColumn(ClipBoardPosition).Deflection
                            FVS.FVSColumn(changeposition).Depth = FVS.FVSColumn(ClipBoardPosition).Depth
                            FVS.FVSColumn(changeposition).SectionBot.Advanced = FVS.FVSColumn(ClipBoardPosition).SectionBot.Advanced
                            FVS.FVSColumn(changeposition).SectionBot.b = FVS.FVSColumn(ClipBoardPosition).SectionBot.b
                            FVS.FVSColumn(changeposition).SectionBot.h = FVS.FVSColumn(ClipBoardPosition).SectionBot.h
                            FVS.FVSColumn(changeposition).SectionBot.root = FVS.FVSColumn(ClipBoardPosition).SectionBot.root
                            FVS.FVSColumn(changeposition).SectionBot.SectionName = FVS.FVSColumn(ClipBoardPosition).SectionBot.SectionName
                            FVS.FVSColumn(changeposition).SectionBot.SectionType = FVS.FVSColumn(ClipBoardPosition).SectionBot.SectionType
                            FVS.FVSColumn(changeposition).SectionBot.tflange = FVS.FVSColumn(ClipBoardPosition).SectionBot.tflange
                            FVS.FVSColumn(changeposition).SectionBot.tweb = FVS.FVSColumn(ClipBoardPosition).SectionBot.tweb
                            FVS.FVSColumn(changeposition).SectionTop.Advanced = FVS.FVSColumn(ClipBoardPosition).SectionTop.Advanced
                            FVS.FVSColumn(changeposition).SectionTop.b = FVS.FVSColumn(ClipBoardPosition).SectionTop.b
                            FVS.FVSColumn(changeposition).SectionTop.h = FVS.FVSColumn(ClipBoardPosition).SectionTop.h
                            FVS.FVSColumn(changeposition).SectionTop.root = FVS.FVSColumn(ClipBoardPosition).SectionTop.root
                            FVS.FVSColumn(changeposition).SectionTop.SectionName = FVS.FVSColumn(ClipBoardPosition).SectionTop.SectionName
                            FVS.FVSColumn(changeposition).SectionTop.SectionType = FVS.FVSColumn(ClipBoardPosition).SectionTop.SectionType
                            FVS.FVSColumn(changeposition).SectionTop.tflange = FVS.FVSColumn(ClipBoardPosition).SectionTop.tflange
                            FVS.FVSColumn(changeposition).SectionTop.tweb = FVS.FVSColumn(ClipBoardPosition).SectionTop.tweb
                            FVS.FVSColumn(changeposition).Span = FVS.FVSColumn(ClipBoardPosition).Span
                        End If
                    End If
                End If

                ' Reached whenever a clipboard source exists, so copy mode ends after this click
                ' whether or not a beam was hit.
                mCopyBeamProperties = False
            End If
        End If
        ' Runs after the paste because ShowBeamDetails makes the clicked beam the new clipboard
        ' source and reloads the controls, which then show the pasted values.
        Call ShowBeamDetails(posit)
    End Sub

    ''' <summary>
    ''' Makes p the edited beam, updates the selection and clipboard, titles the group box and loads
    ''' the beam into the controls.
    ''' </summary>
    Private Sub ShowBeamDetails(ByRef p As BeamPositionInfo)

        ' With no beam hit, the stored selection is pushed back into FVgr and repainted, leaving
        ' the edited beam and the controls as they were.
        If p.BeamDirection = BeamDirection.NA Then
            FVgr.SetSelectedColumn = SelectedColumn
            FVgr.SetSelectedRow = SelectedRow

            RalderixAdvancedPictureBox1.Refresh()
            Exit Sub
        End If

        ' Only one of SelectedColumn and SelectedRow holds a real index at a time; the other is
        ' -1.
        If p.BeamDirection = BeamDirection.Y Then
            mEditingBay = p.BeamPosition.Y
            mEditingX = False
            SelectedColumn = -1
            SelectedRow = p.BeamPosition.Y

        Else
            mEditingX = True
            mEditingBay = p.BeamPosition.X
            SelectedColumn = p.BeamPosition.X
            SelectedRow = -1
        End If

        ' Every selection also becomes the copy source, so a later paste copies from the last beam
        ' selected.
        ClipBoardXDirection = mEditingX
        ClipBoardPosition = mEditingBay

        Call SetBeamDetailsVisiblity()

        ToolStripButton1.Enabled = True
        CopyBeamPropertiesToolStripMenuItem.Enabled = True
        Dim btmp As String = "Edit "

        ' For example, a column at index 3 gives the title "Edit Column 3".
        If mEditingX Then btmp = btmp & "Column " Else btmp = btmp & "Row "
        btmp = btmp & mEditingBay
        RalderixGroupBox3.Text = btmp
        SetInterface_BeamDetails()
    End Sub

    ''' <summary>
    ''' Loads the edited beam's span, deflection, depth and calculation flag into the controls. It
    ''' first clamps the index to the current row or column count.
    ''' </summary>
    Private Sub SetInterface_BeamDetails()

        ' Stays raised while the text boxes and check box are written.
        mBeamInterfaceSetting = True
        If Not mEditingX Then

            ' RalderixTextbox2 holds the row count. If the edited row is now past the end, the last row
            ' is edited instead. For example, a count of 4 while editing row 5 moves to row 3.
            If IsNumeric(RalderixTextbox2.Text) Then
                If mEditingBay > CInt(RalderixTextbox2.Text) - 1 Then

                    ' The Handles clause on INeedRefresh makes FVgr a WithEvents field, so the new
                    ' instance is hooked to that handler. Its selection is set to the last row
                    ' before the redraw.
                    FVgr = Nothing
                    FVgr = New FVGraphics(20, 20)
                    FVgr.SetSelectedColumn = -1
                    FVgr.SetSelectedRow = CInt(RalderixTextbox2.Text) - 1
                    Dim temp As New BeamPositionInfo(BeamDirection.Y, New Point(0, CInt(RalderixTextbox2.Text) - 1))

                    ' The recursive call gets an in-range index, so it takes the normal path and
                    ' lowers mBeamInterfaceSetting before this Exit Sub is reached.
                    Call ShowBeamDetails(temp)
                    RalderixAdvancedPictureBox1.Invalidate()

                    RalderixAdvancedPictureBox1.Refresh()
                    Exit Sub
                End If
            End If
            RalderixTextbox3.Text = FVS.FVSRow(mEditingBay).Span
            ' Deflection is multiplied by 1000 for the text box, matching the mm figure shown in
            ' the status bar.
            RalderixTextbox4.Text = FVS.FVSRow(mEditingBay).Deflection * 1000
            RalderixTextbox5.Text = FVS.FVSRow(mEditingBay).Depth

            ' DefaultValue receives the same numbers as Text.
            RalderixTextbox3.DefaultValue = FVS.FVSRow(mEditingBay).Span
            RalderixTextbox4.DefaultValue = FVS.FVSRow(mEditingBay).Deflection * 1000
            RalderixTextbox5.DefaultValue = FVS.FVSRow(mEditingBay).Depth

            RalderixCheckBox2.Checked = FVS.FVSRow(mEditingBay).CalculateDeflection
            ' The deflection box is editable only when deflection is not calculated.
            RalderixTextbox4.Enabled = Not FVS.FVSRow(mEditingBay).CalculateDeflection

        Else
            ' The same clamp as for rows, with RalderixTextbox1 holding the column count.
            If IsNumeric(RalderixTextbox1.Text) Then
                If mEditingBay > CInt(RalderixTextbox1.Text) - 1 Then

                    ' The same replacement of FVgr as for rows, but selecting the last column.
                    FVgr = Nothing
                    FVgr = New FVGraphics(20, 20)
                    FVgr.SetSelectedRow = -1
                    FVgr.SetSelectedColumn = CInt(RalderixTextbox1.Text) - 1
                    Dim temp As New BeamPositionInfo(BeamDirection.X, New Point(CInt(RalderixTextbox1.Text) - 1, 0))

                    Call ShowBeamDetails(temp)
                    RalderixAdvancedPictureBox1.Invalidate()

                    RalderixAdvancedPictureBox1.Refresh()
                    Exit Sub
                End If
            End If
            RalderixTextbox3.Text = FVS.FVSColumn(mEditingBay).Span
            RalderixTextbox4.Text = FVS.FVSColumn(mEditingBay).Deflection * 1000
            RalderixTextbox5.Text = FVS.FVSColumn(mEditingBay).Depth

            RalderixTextbox3.DefaultValue = FVS.FVSColumn(mEditingBay).Span
            RalderixTextbox4.DefaultValue = FVS.FVSColumn(mEditingBay).Deflection * 1000
            RalderixTextbox5.DefaultValue = FVS.FVSColumn(mEditingBay).Depth

            RalderixCheckBox2.Checked = FVS.FVSColumn(mEditingBay).CalculateDeflection
            RalderixTextbox4.Enabled = Not FVS.FVSColumn(mEditingBay).CalculateDeflection

        End If
        mBeamInterfaceSetting = False

        ' Called after the guard is lowered, because SetInterfaces2 raises and lowers it itself
        ' around the combo boxes.
        Call SetInterfaces2()
    End Sub

    ''' <summary>
    ''' Shows the beam detail controls.
    ''' </summary>
    Private Sub SetBeamDetailsVisiblity()
        Call SetBeamDetailsVisiblity(True)
    End Sub

    ''' <summary>
    ''' Shows or hides the beam controls together. The span box RalderixTextbox3 and the group box
    ''' title are not part of this set.
    ''' </summary>
    Private Sub SetBeamDetailsVisiblity(ByRef visible As Boolean)

        RalderixTextbox4.Visible = visible
        RalderixTextbox5.Visible = visible

        RalderixLabel10.Visible = visible
        RalderixLabel11.Visible = visible


        RalderixLabel12.Visible = visible

        RalderixLabel8.Visible = visible
        RalderixCheckBox2.Visible = visible


        RalderixComboBox3.Visible = visible
        RalderixComboBox4.Visible = visible
        RalderixComboBox5.Visible = visible

        RalderixComboBox6.Visible = visible


    End Sub

    ''' <summary>
    ''' Puts the edited beam's top and bottom section types and sizes into their combo boxes. The
    ''' guard is raised meanwhile, so the combo handlers do not write the beam back.
    ''' </summary>
    Private Sub SetInterfaces2()
        ' Both sections come from the beam chosen by mEditingX and mEditingBay.
        Dim top, bot As Section
        If mEditingX Then
            top = FVS.FVSColumn(mEditingBay).SectionTop
            bot = FVS.FVSColumn(mEditingBay).SectionBot
        Else
            top = FVS.FVSRow(mEditingBay).SectionTop
            bot = FVS.FVSRow(mEditingBay).SectionBot
        End If
        mBeamInterfaceSetting = True
        ' For each section, the type is selected and its size list refilled before the size name
        ' is selected, so the name is looked for in the list for that type.
        RalderixComboBox5.SelectItem(top.SectionType)
        FillInterface_TopSections(top.SectionType)
        RalderixComboBox3.SelectItem(top.SectionName)
        RalderixComboBox6.SelectItem(bot.SectionType)
        FillInterface_BotSections(bot.SectionType)
        RalderixComboBox4.SelectItem(bot.SectionName)
        mBeamInterfaceSetting = False
    End Sub

    ''' <summary>
    ''' Refills the top section size list for secType.
    ''' </summary>
    Private Sub FillInterface_TopSections(ByVal secType As String)
        FillInterface_FillSections(RalderixComboBox3, secType)

    End Sub

    ''' <summary>
    ''' Refills the bottom section size list for secType.
    ''' </summary>
    Private Sub FillInterface_BotSections(ByVal secType As String)
        FillInterface_FillSections(RalderixComboBox4, secType)
    End Sub

    ''' <summary>
    ''' RalderixComboBox3 lists the top sections and RalderixComboBox4 the bottom sections, each filtered by
    ''' section type.
    ''' </summary>
    Private Sub FillInterface_FillSections(ByRef combo As RalderixComboBox, ByVal sectype As String)
        ' The sizes offered come from SM for the given section type.
        combo.FillItems(SM.AvalableSections(sectype))

    End Sub

End Class
