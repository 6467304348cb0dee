Imports ZalvoNia

''' <summary>
''' The input form's jobs, driven through its menus, buttons and boxes. The modal dialogs the
''' program shows (message boxes, file dialogs, its own dialogs) are answered from a timer, in order.
''' </summary>
Public Class InputFormTests
    Implements IDisposable

    ''' <summary>
    ''' Runs when the test instance is built, turning the update check off before any form loads;
    ''' the user's setting is kept here so Dispose can put it back.
    ''' </summary>
    Private ReadOnly periodicity As String = NeverCheckForUpdates()
    ''' <summary>
    ''' Each instance gets its own empty directory under the temp path, so the files one test saves
    ''' never meet another's. Dispose deletes it with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    ' Titles of the dialogs answered, in order.
    Private ReadOnly dialogs As New List(Of String)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first, because disposing a form removes it from OpenForms while the
        ' loop is still enumerating it.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        PutBackUpdateCheck(periodicity)
        IO.Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Shows the start form and clicks the named button. The input form that click opens is taken
    ''' as the last of its type in OpenForms, so the newest one wins if several are open.
    ''' </summary>
    Private Shared Function Start(ByVal button As String) As FloorVibrationInterface
        Dim startForm As New LORVARAStart
        startForm.Show()
        Find(Of Button)(startForm, button).PerformClick()
        Return Application.OpenForms.OfType(Of FloorVibrationInterface)().Last()
    End Function

    ''' <summary>
    ''' Searches depth-first through each item's drop-down items and returns the first item whose
    ''' Name matches, or Nothing when none does.
    ''' </summary>
    Private Shared Function Item(ByVal items As ToolStripItemCollection, ByVal name As String) As ToolStripItem
        For Each i As ToolStripItem In items
            If i.Name = name Then Return i
            Dim found As ToolStripItem = If(TypeOf i Is ToolStripDropDownItem, Item(CType(i, ToolStripDropDownItem).DropDownItems, name), Nothing)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks a button, or else a menu or tool strip item, of the form.</summary>
    Private Shared Sub Click(ByVal form As Control, ByVal name As String)
        ' Tool strip items are not controls, so Controls.Find only reaches buttons, and a control
        ' found under that name must be a Button or the cast throws. Otherwise each child control
        ' is walked: a ToolStrip's items are searched, and any other control is searched
        ' recursively. A name found nowhere clicks nothing.
        Dim buttons As Control() = form.Controls.Find(name, True)
        If buttons.Length > 0 Then CType(buttons(0), Button).PerformClick() : Return
        For Each c As Control In form.Controls
            If TypeOf c Is ToolStrip Then Item(CType(c, ToolStrip).Items, name)?.PerformClick() Else Click(c, name)
        Next
    End Sub

    ''' <summary>Answers the next modal dialogs, one action each, as they open.</summary>
    Private Sub Answer(ByVal ParamArray answers() As Action(Of Form))
        ' The actions are used in the order given: the first dialog to open gets the first action,
        ' the second dialog the second, and so on.
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim t As Timer = Nothing
        ' t starts as Nothing so the lambda can capture it. The timer is disposed as soon as the
        ' last action is dequeued and before that action runs. A reply that opens further dialogs,
        ' or calls Answer again, therefore meets no live timer that would dequeue from an empty
        ' queue.
        t = AnswerDialogs(Sub(dialog)
                              ' Dialog titles are recorded in the order they are answered, which
                              ' is what each test checks the dialogs list against.
                              dialogs.Add(dialog.Text)
                              Dim reply As Action(Of Form) = pending.Dequeue()
                              If pending.Count = 0 Then t.Dispose()
                              reply(dialog)
                          End Sub)
    End Sub

    ''' <summary>Presses the dialog's button of that text, or closes it when it has none.</summary>
    Private Shared Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   ' Only the dialog's direct child buttons are searched, and the match is on
                   ' exact text.
                   Dim b As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(c) c.Text = text)
                   If b Is Nothing Then f.Close() Else b.PerformClick()
               End Sub
    End Function

    ''' <summary>Types a name into a file dialog and accepts it.</summary>
    Private Shared Function FileName(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   ' The file name goes into the first combo box that accepts typing; the accept
                   ' button then confirms it.
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Types into a box of the input form and leaves it, as a user does.</summary>
    Private Shared Sub Enter(ByVal form As Form, ByVal box As String, ByVal text As String)
        ' The box gets focus before its text changes, and focus then moves to another button.
        ' Leaving the box this way runs its leave and validation handling, as a user's typing
        ' would.
        Find(Of TextBox)(form, box).Focus()
        Find(Of TextBox)(form, box).Text = text
        Find(Of Button)(form, "RalderixButtonOpenProjectDetails").Focus()
    End Sub

    Private Function SaveAs(ByVal input As FloorVibrationInterface) As String
        ' The count of dialogs answered so far numbers the file, so two saves in one test get
        ' different names. The first save, made with no dialogs yet answered, writes floor0.fvs.
        Dim path As String = IO.Path.Combine(folder, "floor" & dialogs.Count & ".fvs")
        ' The file dialog gets the path, and the next dialog that opens is answered with OK.
        Answer(FileName(path), Press("OK"))
        Click(input, "SaveAsToolStripMenuItem")
        Return path
    End Function

    Private Sub Open(ByVal input As FloorVibrationInterface, ByVal path As String)
        Answer(FileName(path), Press("OK"))
        Click(input, "OpenToolStripButton")
    End Sub

    <Fact>
    Public Sub NewAsksAboutUnsavedChangesThenStartsAFreshProject()
        Dim input As FloorVibrationInterface = Start("Button1")
        input.Project.Company = "Acme"
        Enter(input, "RalderixTextbox1", "2")
        ' The save runs first and the same file is then opened. That clears the unsaved state, and
        ' the opened file is what later steps work from.
        Open(input, SaveAs(input))
        Assert.Equal(2L, input.FVS.FVSNumberofBaysX)

        ' Changed after the open, so New finds unsaved changes and asks about them.
        input.FVS.FVSLoadings.ImposedLoadOccupation = 5
        Answer(Press("No"))
        Click(input, "NewToolStripButton")
        ' Answering No leaves the current project as it was.
        Assert.Equal(5.0, input.FVS.FVSLoadings.ImposedLoadOccupation)

        ' Yes brings up no further dialog, so the OK stays queued and answers the Analyse message
        ' below. That is why the list at the end holds seven titles.
        Answer(Press("Yes"), Press("OK"))
        Click(input, "NewToolStripMenuItem")
        Assert.Equal("", input.Project.Company)
        Assert.Equal(4L, input.FVS.FVSNumberofBaysX)
        Assert.Equal(3.5, input.FVS.FVSLoadings.ImposedLoadOccupation)
        Assert.Equal("4", Find(Of TextBox)(input, "RalderixTextbox1").Text)
        ' The window title is the plain input-form title again.
        Assert.Equal("Dalrezo Cell-Vibe – Input Form", input.Text)
        ' No import any more: Analyse refuses with a message.
        Click(input, "ToolStripButton2")
        Assert.Equal({"Save As", "Dalrezo Cell-Vibe", "Open", "Dalrezo Cell-Vibe", "Dalrezo Cell-Vibe", "Dalrezo Cell-Vibe", "Dalrezo Cell-Vibe"}, dialogs)
    End Sub

    <Fact>
    Public Sub SaveAsThenOpenGivesTheSameProjectAndSaveWritesToTheOpenedFile()
        Dim input As FloorVibrationInterface = Start("Button1")
        ' The value holds an "=" on purpose, the same sign the file's "Key = Value" lines use, to
        ' check it still comes back whole.
        input.Project.Engineer = "J. Smith=Lead"
        Enter(input, "RalderixTextbox1", "2")
        Enter(input, "RalderixTextbox2", "2")
        Enter(input, "RalderixTextbox3", "7.5")
        input.FVS.FVSLoadings.ImposedLoadsPartitions = 0.5
        Find(Of CheckBox)(input, "CBPCladding").Checked = False
        Find(Of ComboBox)(input, "RalderixComboBox8").SelectedIndex = 2
        Find(Of ComboBox)(input, "RalderixComboBox7").SelectedIndex = 1
        ' A bay count still being typed is not the floor's: Save writes the floor's count.
        Find(Of TextBox)(input, "RalderixTextbox1").Focus()
        ' The text is set while the box still has focus, so no leave runs and the floor keeps 2,
        ' which the check after reopening expects.
        Find(Of TextBox)(input, "RalderixTextbox1").Text = "3"
        Dim path As String = SaveAs(input)
        ' The project has just been saved, so New asks nothing; the dialogs list has no entry for
        ' it.
        Click(input, "NewToolStripButton")
        Open(input, path)

        Assert.Equal("J. Smith=Lead", input.Project.Engineer)
        Assert.Equal({2L, 2L}, {input.FVS.FVSNumberofBaysX, input.FVS.FVSNumberofBaysY})
        Assert.Equal(7.5, input.FVS.FVSRow(0).Span)
        Assert.Equal(0.5, input.FVS.FVSLoadings.ImposedLoadsPartitions)
        Assert.False(input.FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding)
        Assert.Equal("Circulation spaces & workshops", input.FVS.FVSDesignCriteria.WeightingRatioDescription)
        Assert.Equal({"Fully fitted out floors, normal use", "3"}, {input.FVS.FVSDesignCriteria.DampingRatioDescription, CStr(input.FVS.FVSDesignCriteria.DampingRatio)})

        Enter(input, "RalderixTextbox5", "700")
        Answer(Press("OK"))
        ' Save writes to the file that was opened without showing a file dialog, so only its
        ' closing message is answered.
        Click(input, "SaveToolStripButton")
        Assert.Contains("Row(0)Depth = 700", IO.File.ReadAllText(path))
        Assert.Equal({"Save As", "Dalrezo Cell-Vibe", "Open", "Dalrezo Cell-Vibe", "Dalrezo Cell-Vibe"}, dialogs)
    End Sub

    <Fact>
    Public Sub AnalyseShowsTheResultsOfTheFloor()
        Dim input As FloorVibrationInterface = Start("Button1")
        Enter(input, "RalderixTextbox1", "1")
        ' Saving and then opening gives Analyse the imported floor it needs; without it, Analyse
        ' refuses, as the first test shows.
        Open(input, SaveAs(input))
        ' Braces are control characters in RTF, so this value checks that the report escapes them.
        input.Project.Company = "Smith {UK}"
        Dim frequency As String = Nothing
        Dim corner As Boolean = True
        Dim report As String = IO.Path.Combine(folder, "FullReport.rtf")
        ' Runs on the results dialog. It reads the label, moves the cursor over the plan's corner,
        ' then saves the report and closes the dialog. The nested Answer works because the outer
        ' timer was disposed before this action ran.
        Answer(Sub(f)
                   frequency = Find(Of Label)(f, "lblCriticalFundamentalFrequency").Text
                   ' The plan's top-left corner lies outside every bay.
                   Dim plan As PictureBox = Find(Of PictureBox)(f, "PictureBox1")
                   plan.Refresh()
                   ' OnMouseMove is protected on Control, so it is called through reflection with
                   ' a move to x 0, y 0.
                   GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(plan, {New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)})
                   corner = Find(Of Label)(f, "lblCursorFundamentalFrequency").Visible
                   Answer(FileName(report), Press("OK"))
                   Click(f, "SaveFullReportMenuItem")
                   Click(f, "ToolStripButtonClose")
               End Sub)
        Click(input, "ToolStripButton2")

        Assert.InRange(input.FVS.FVSCriticalFundamentalFrequency, 3.0, 30.0)
        Assert.True(input.FVS.FVSResponseFactor > 0)
        ' The label shows the frequency rounded to two places, converted to text in the current
        ' culture.
        Assert.Equal("Critical Fundamental Frequency, f0: " & Math.Round(input.FVS.FVSCriticalFundamentalFrequency, 2) & " Hz", frequency)
        Assert.Contains("Critical response factor: " & Math.Round(input.FVS.FVSResponseFactor, 2), IO.File.ReadAllText(report))
        Assert.False(corner)
        ' LoadFile parses the RTF, so Text is plain text and the escaped braces show as written.
        Using saved As New RichTextBox
            saved.LoadFile(report)
            Assert.Contains("Company:" & vbTab & "Smith {UK}", saved.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SlabAndLoadingDialogsWriteTheirValues()
        Dim input As FloorVibrationInterface = Start("Button1")
        ' Answers the slab dialog the first button opens, picking the deck profile by its item
        ' text before pressing the dialog's button.
        Answer(Sub(f)
                   Find(Of ComboBox)(f, "RalderixComboBox1").SelectedItem = "R51/0.9"
                   Click(f, "RalderixButton2")
               End Sub)
        Click(input, "RalderixButton2")
        Answer(Sub(f)
                   Find(Of TextBox)(f, "RalderixTextbox2").Text = "5"
                   Click(f, "RalderixButton1")
               End Sub)
        Click(input, "RalderixButton3")

        Assert.Equal("R51/0.9", input.FVS.FVSSlabDetails.DeckProfile.Name)
        Assert.Equal(input.PD.tn(input.PD.IndexByName("R51/0.9")), input.FVS.FVSSlabDetails.DeckProfile.tn)
        Assert.Equal(5.0, input.FVS.FVSLoadings.ImposedLoadOccupation)
    End Sub

    <Theory>
    <InlineData("Button2", StartMode.Cellbeam, FVSMain.BeamTypes.CellBeam, "Cellbeam")>
    <InlineData("Button3", StartMode.FENVAVIA, FVSMain.BeamTypes.FENVAVIA, "FENVAVIA")>
    Public Sub LaunchedFromAProgramStartsInItsMode(ByVal button As String, ByVal mode As StartMode, ByVal beams As FVSMain.BeamTypes, ByVal only As String)
        Dim input As FloorVibrationInterface = Start(button)
        Assert.Equal(mode, input.StartedAs)
        Assert.Equal(beams, input.FVS.FVSBeamArrangements.BeamType)
        ' In these modes the combo offers only one item.
        Assert.Equal({only}, Find(Of ComboBox)(input, "RalderixComboBox1").Items.Cast(Of String)())
        Open(input, SaveAs(input))
        Assert.Equal(beams, input.FVS.FVSBeamArrangements.BeamType)
    End Sub

    <Theory>
    <InlineData("Floor Vibrations Software Data File", "A text file")>
    <InlineData("NumberofBaysX = 1", "NumberofBaysX = 9")>
    <InlineData("Column(0)TopSectionName = UB 457x152x52", "Column(0)TopSectionName = UB 1x1x1")>
    <InlineData("Company = ", "Company")>
    <InlineData("DesignCode", "")>
    Public Sub OpenRefusesABadFileAndKeepsTheProject(ByVal line As String, ByVal bad As String)
        Dim input As FloorVibrationInterface = Start("Button1")
        Enter(input, "RalderixTextbox1", "1")
        Dim path As String = SaveAs(input)
        Dim text As String = IO.File.ReadAllText(path)
        ' The last case cuts the file before its design code.
        IO.File.WriteAllText(path, If(bad = "", text.Substring(0, text.IndexOf("Row(0)")), text.Replace(line, bad)))
        Enter(input, "RalderixTextbox1", "3")

        ' The bay count typed just before makes the project unsaved. Yes answers that prompt, the
        ' file dialog gets the broken file, and OK answers the message that follows the open.
        Answer(Press("Yes"), FileName(path), Press("OK"))
        Click(input, "OpenToolStripMenuItem")
        ' The refused file leaves the bay count the user typed.
        Assert.Equal(3L, input.FVS.FVSNumberofBaysX)
        Assert.Equal({"Save As", "Dalrezo Cell-Vibe", "Dalrezo Cell-Vibe", "Open", "Dalrezo Cell-Vibe"}, dialogs)
    End Sub

    <Fact>
    Public Sub AnEntryOutOfRangeIsAskedForAgainAndNotStored()
        Dim input As FloorVibrationInterface = Start("Button1")
        ' Moving on shows the box's re-enter dialog; Cancel puts back the last valid value.
        Answer(Press("Cancel"))
        ' Leaving it for the depth box, whose own check stores the bay's boxes, stores no span.
        Find(Of TextBox)(input, "RalderixTextbox3").Focus()
        ' 30 is out of range for this box.
        Find(Of TextBox)(input, "RalderixTextbox3").Text = "30"
        Find(Of TextBox)(input, "RalderixTextbox5").Focus()
        ' Cancel puts back the value the box held before, and the floor's stored span stays the
        ' same value.
        Assert.Equal("14.9", Find(Of TextBox)(input, "RalderixTextbox3").Text)
        Assert.Equal(14.9, input.FVS.FVSRow(0).Span)
        Assert.Single(dialogs)
    End Sub

End Class
