Imports System.IO
Imports System.Reflection
Imports Lorvara.BeamConfigurations
Imports Lorvara.CellbeamModel.ModelData
Imports Lorvara.CellbeamSerialization
Imports Lorvara.Core.Enums
Imports Lorvara.Serialization
Imports ZalvoNia

''' <summary>
''' Import data from a Cellbeam (.cbxx) or FENVAVIA (.usfx) project: the program's LoadFrom_Cbxx_USFX shows
''' frmMain on a project made through the libraries, the user picks a beam, and ImportCBX or ImportFENVAVIA
''' reads its text into the bay.
''' The user's culture writes a decimal comma, while the section catalogue and the CBX text hold points.
''' </summary>
Public Class ImportTests

    <Theory>
    <InlineData(LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraCellBeamSingleBeamModelTemplate.FloorComposite, ".cbxx", "ImportCBX", 722.1, 453.4)>
    <InlineData(LorvaraCellBeamSingleBeamModelType.FENVAVIA, LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite, ".usfx", "ImportFENVAVIA", 323.7, 539.5)>
    Public Sub ChosenBeamOfAProjectIsImportedIntoTheSelectedBay(ByVal type As LorvaraCellBeamSingleBeamModelType, ByVal template As LorvaraCellBeamSingleBeamModelTemplate, ByVal extension As String, ByVal import As String, ByVal depth As Double, ByVal topHeight As Double)
        LorvaraCellBeamSurrogateRegistry.Register()
        Dim factory As New LorvaraCellBeamSingleBeamModelFactory(New LorvaraCellBeamDefaultTemplateManager())
        Dim project As New LorvaraCellBeamProject
        For Each name In {"B1", "B2"}
            Dim model = factory.CreateNew(template, type, LorvaraDesignCodeType.BS5950, LorvaraECAnnexType.UK, True)
            model.Name = name
            project.AddNewModel(Nothing, model)
        Next
        project.Models(1).CellBeam.Span = 7500
        Dim projectFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & extension)
        Call New LorvaraCellBeamProjectFileManager().SaveProject(project, LorvaraSerializationManager.LorvaraSerializationType.Xml, projectFile)

        ' The input form is shown as the program shows it.
        Dim periodicity As String = NeverCheckForUpdates()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim input As New FloorVibrationInterface
        Try
            input.Show()
            Dim listed As New List(Of String), shown As New List(Of String)
            Dim cbxFile = CStr(Run(input, "LoadFrom_Cbxx_USFX", {projectFile, False, Nothing}, listed, shown)(2))
            Dim imported = CBool(Run(input, import, {cbxFile, False, False}, listed, shown)(2))

            Assert.Equal({"B1", "B2"}, listed)
            Assert.Empty(shown)
            Assert.True(imported)
            Dim bay = input.FVS.FVSRow(0)
            Assert.Equal({7.5, depth, topHeight / 1000}, {bay.Span, bay.Depth, bay.SectionTop.h})
            Run(input, "SetInterface_BeamDetails", {}, listed, shown)
            Assert.Equal("7,5", Find(Of TextBox)(input, "RalderixTextbox3").Text)

            ' A file that is no project is reported, and nothing is left to import.
            File.WriteAllText(projectFile, "not a project")
            listed.Clear()
            Assert.Equal("", Run(input, "LoadFrom_Cbxx_USFX", {projectFile, False, Nothing}, listed, shown)(2))
            Assert.Empty(listed)
            Assert.StartsWith("The file " & projectFile & " cannot be opened.", shown.Single())
            File.Delete(projectFile)
            File.Delete(cbxFile)
        Finally
            Run(input, "Close", {}, New List(Of String), New List(Of String))
            PutBackUpdateCheck(periodicity)
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>
    ''' Runs a job of the input form, answering its modal dialogs as the user does: in frmMain it
    ''' lists the beams and picks the second; a message box it records and closes.
    ''' </summary>
    Private Shared Function Run(input As FloorVibrationInterface, job As String, args As Object(), listed As List(Of String), shown As List(Of String)) As Object()
        Using user = AnswerDialogs(Sub(f)
                                       Dim beams = f.Controls.Find("lstBeams", True).OfType(Of ListBox).SingleOrDefault()
                                       If beams Is Nothing Then
                                           shown.Add(MessageText(f))
                                           f.Close()
                                       ElseIf beams.Items.Count > 0 Then
                                           listed.AddRange(beams.Items.Cast(Of String))
                                           beams.SelectedIndex = 1
                                           Find(Of Button)(f, "btnOK").PerformClick()
                                       Else
                                           f.Close() ' a dialog left open would hang the run
                                       End If
                                   End Sub)
            GetType(FloorVibrationInterface).GetMethod(job, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(input, args)
        End Using
        Return args
    End Function

End Class
