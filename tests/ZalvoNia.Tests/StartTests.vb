Imports ZalvoNia

Public Class StartTests

    <Fact>
    Public Sub StandAloneShowsInputFormWithDefaultBays()
        ' Kept so the finally block can restore the user's setting.
        Dim periodicity As String = NeverCheckForUpdates()
        ' Windows Forms hands an exception thrown in an event handler to ThreadException.
        Dim errors As New List(Of Exception)
        ' A handler that throws would otherwise show its own error dialog rather than fail the
        ' test.
        AddHandler Application.ThreadException, Sub(s, e) errors.Add(e.Exception)
        Dim start As New LORVARAStart
        Try
            start.Show()
            Find(Of Button)(start, "Button1").PerformClick()

            Assert.Empty(errors)
            ' Single also checks that the click opened exactly one input form.
            Dim input As FloorVibrationInterface = Application.OpenForms.OfType(Of FloorVibrationInterface)().Single()
            Assert.True(input.Visible)
            Assert.False(start.Visible)
            Assert.Equal(4, input.FVS.FVSNumberofBaysX)
            Assert.Equal(1, input.FVS.FVSNumberofBaysY)
            Assert.Equal("4", Find(Of TextBox)(input, "RalderixTextbox1").Text)
            Assert.Equal(6.0, input.FVS.FVSColumn(0).Span)
            Assert.Equal("UB 533x210x82", input.FVS.FVSRow(0).SectionBot.SectionName)
        Finally
            ' Runs even when an assertion fails, so the start form is not left open.
            start.Close()
            PutBackUpdateCheck(periodicity)
        End Try
    End Sub

End Class
