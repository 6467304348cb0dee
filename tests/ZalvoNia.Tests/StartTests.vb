Imports ZalvoNia

Public Class StartTests

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    <Fact>
    Public Sub StandAloneShowsInputFormWithDefaultBays()
        ' Periodicity "4" is the program's own "never" setting, so Load makes no web update check;
        ' the user's setting is put back at the end.
        Dim updates As New WebUpdate
        Dim periodicity As String = updates.VersionCheckPeriodicity
        updates.VersionCheckPeriodicity = "4"
        updates.SaveSettings()
        ' Windows Forms hands an exception thrown in an event handler to ThreadException.
        Dim errors As New List(Of Exception)
        AddHandler Application.ThreadException, Sub(s, e) errors.Add(e.Exception)
        Dim start As New LORVARAStart
        Try
            start.Show()
            Find(Of Button)(start, "Button1").PerformClick()

            Assert.Empty(errors)
            Dim input As FloorVibrationInterface = Application.OpenForms.OfType(Of FloorVibrationInterface)().Single()
            Assert.True(input.Visible)
            Assert.False(start.Visible)
            Assert.Equal(4, input.FVS.FVSNumberofBaysX)
            Assert.Equal(1, input.FVS.FVSNumberofBaysY)
            Assert.Equal("4", Find(Of TextBox)(input, "RalderixTextbox1").Text)
            Assert.Equal(6.0, input.FVS.FVSColumn(0).Span)
            Assert.Equal("UB 533x210x82", input.FVS.FVSRow(0).SectionBot.SectionName)
        Finally
            start.Close()
            updates.VersionCheckPeriodicity = periodicity
            updates.SaveSettings()
        End Try
    End Sub

End Class
