Imports Lorvara.GUI.CellVibCbxxWin
Imports System.IO

Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This reads a fixed-layout beam design file line by line. It applies span, section depth and
    ''' the top and bottom sections to the bay or column being edited. When OverWriteFlag is True,
    ''' it also applies slab details and loadings. An out-of-range value keeps the current value and
    ''' shows a message, while a format error or early end of file aborts with nothing changed.
    ''' </summary>
    Private Sub ImportFENVAVIA(ByVal FileName As String, ByVal OverWriteFlag As Boolean, ByRef SuccessFlag As Boolean)

        ' StrLine always holds the last line read. Many reads below only advance the reader, so
        ' its value matters only just before it is split or tested.
        Dim StrLine As String
        Dim StrArr() As String
        ' nStart and nEnd are 1-based positions of the first and last "!$" marker on the header
        ' line. InStr and InStrRev return 0 when the marker is absent.
        Dim nStart, nEnd As Int32
        Dim TempSpan As Double
        ' BeamSpan changes from -1 only when the span passes its range check. A value that is out
        ' of range leaves the sentinel in place.
        Dim BeamSpan As Double = -1.0
        ' DeckNo is set only after the deck line passes every test. On any other path AbortFlag is
        ' set instead, so DeckNo is never used while it still holds -1.
        Dim DeckNo As Long = -1
        ' DeckName stays empty unless the gauge line is read while the slab is still accepted. The
        ' metal deck write-back tests it for empty before looking it up in PD.
        Dim DeckName As String = ""
        ' Plank values are kept as raw text because they are tested as numbers only when the floor
        ' type turns out to be 1. Other floor types may carry anything in these fields.
        Dim PlankThickness, PlankWeight As String
        ' FloorType stays -1 until an accepted floor type of 0, 1 or 2 is stored. The write-back
        ' treats 0 as metal deck, 1 as precast and 2 as solid.
        Dim FloorType As Long = -1
        ' ConType stays -1 unless the concrete type field is 0 or 1. A value outside that range
        ' sets AbortFlag, so the write-back never meets -1 here.
        Dim ConType As Long = -1
        ' SlabDepth has no sentinel because it is written only when AbortFlag is still False. That
        ' path requires the slab depth check to have passed.
        Dim SlabDepth As Double
        ' DeckProfiles is positional, so the deck number from the file indexes it directly. Entry
        ' 5 is empty, and deck number 5 is rejected before any lookup.
        Dim DeckProfiles() As Object = {"Holorib", "Ribdeck AL", "Ribdeck 80", "CF46", "CF51", "", "Multideck 50", _
                         "Multideck 60", "Multideck 80", "Ribdeck E60", "R51", "TR60", "TR80", _
                         "CF60", "CF80", "SD225", "CF210", "CF100", "Multideck 146"}
        ' These dialogs are created only for their input limits. Imported values are thus checked
        ' against the same Minimum and Maximum used by the slab and loading dialogs.
        Dim SD As FrmSlabDetials = New FrmSlabDetials(FVS, PD)
        ' SD and LD are disposed in the Finally block. An early Return inside the Using therefore
        ' still releases both dialogs.
        Dim LD As FrmLoadings = New FrmLoadings(FVS)
        ' AbortFlag and AbortFlag2 are only ever set to True after their first assignment. A
        ' rejection is therefore final for the rest of the import.
        Dim AbortFlag, AbortFlag2 As Boolean
        ' LineNo counts file lines from the loadings count onward and appears in the range
        ' messages. Index is reused for the SM and PD lookups in the write-back.
        Dim LineCount, Index, LineNo As Long
        ' The three loadings start at -1, and each is replaced only by a value that passes its LD
        ' range check.
        Dim ImposedOccupation As Double = -1.0, ImposedPartitions As Double = -1.0, CeilingsLoad As Double = -1.0
        ' Both section names are assigned on every path that reaches the write-back. A name that
        ' SM does not know is blanked rather than left as read.
        Dim SectionName, BottomSectionName As String
        ' SectionDepth is replaced only by a depth that passes the range check of
        ' RalderixTextbox5.
        Dim SectionDepth As Double = -1.0

        ' SuccessFlag is cleared first so every early Return reports failure to the caller.
        SuccessFlag = False

        ' Without overwrite, AbortFlag and AbortFlag2 both start True. The slab and loading lines
        ' are still read past but never applied, so only span, section depth and the top and
        ' bottom sections can change. AbortFlag governs the slab and AbortFlag2 the loadings.
        AbortFlag = Not OverWriteFlag
        ' From here on the two flags are independent. A rejected slab never sets AbortFlag2, and
        ' rejected loadings never set AbortFlag.
        AbortFlag2 = AbortFlag

        ' CBX numbers carry a decimal point, so the file is read with the invariant culture; what
        ' the form then shows stays in the user's.
        Dim UserCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' IsNumeric, CDbl and CLng below follow the thread culture. Under the invariant culture,
        ' "7.5" parses as 7.5 even for a user whose culture writes decimals with a comma.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        ' The Try starts after the culture switch, so the Finally restores it on every exit: an
        ' early Return, a normal finish or an exception thrown by the reader or a conversion.
        Try
        ' The Using disposes the reader on every way out of the block, including the many early
        ' Returns.
        Using FileReader As New StreamReader(FileName)

            ' Each ReadLine is preceded by Peek, so a short file aborts with a message instead of
            ' reading past the end.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                ' Returning here runs the Finally and skips the write-back. The bay or column, the
                ' slab and the loadings all keep their values, and SuccessFlag stays False.
                Return
            End If

            ' The first line is a header that must carry a tag between two "!$" markers. The tag
            ' is checked before any data line is read.
            StrLine = FileReader.ReadLine
            nStart = InStr(StrLine, "!$", CompareMethod.Text)
            ' A start of -1 makes InStrRev search from the end of the string, so nEnd finds the
            ' last marker even when the tag itself contains other text.
            nEnd = InStrRev(StrLine, "!$", -1, CompareMethod.Text)
            ' A header with just one marker gives the same value for nStart and nEnd and is
            ' rejected. For example, a line with a single "!$" gives 1 for both.
            If nStart = 0 Or nEnd = 0 Or nEnd = nStart Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' Mid takes the text between the markers, starting at nStart + 2 with length nEnd -
            ' nStart - 2. For "!$U0.1.9!$", nStart is 1 and nEnd is 9, which gives Mid(..., 3, 6)
            ' = "U0.1.9". The comparison uses CompareMethod.Text, so letter case is ignored.
            If StrComp(Mid(StrLine, nStart + 2, nEnd - nStart - 2), "U0.1.9", CompareMethod.Text) <> 0 Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' The seven reads that follow skip the second to eighth lines of the file unread. The
            ' span is therefore taken from the ninth line, as its message says.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Span
            StrLine = FileReader.ReadLine
            ' Only field 0 of the span line is used. Split always returns at least one element,
            ' even for an empty line, so StrArr(0) exists. An empty field fails IsNumeric and
            ' aborts the import.
            StrArr = Split(StrLine, ",")
            If Not IsNumeric(StrArr(0)) Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' CDbl runs under the invariant culture set above, so a decimal point in the file is
            ' read correctly.
            TempSpan = CDbl(StrArr(0))
            ' An out-of-range span only keeps the current span; it does not abort the import.
            If TempSpan < CDbl(RalderixTextbox3.Minimum) Or TempSpan > CDbl(RalderixTextbox3.Maximum) Then
                MsgBox("Line 9: Span value: " & StrArr(0) & "m  is out of range (" & RalderixTextbox3.Minimum & "-" & RalderixTextbox3.Maximum & "m)." & _
                       ControlChars.CrLf & "Current span will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            Else
                ' BeamSpan is assigned only here, so the write-back sees either an in-range span
                ' or -1.
                BeamSpan = TempSpan
            End If

            ' The tenth line is skipped, and the steel deck details follow on the eleventh.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Steel deck details
            StrLine = FileReader.ReadLine
            StrArr = Split(StrLine, ",")
            ' The deck line needs at least three fields (upper bound 2), even without overwrite. A
            ' short deck line aborts the whole import whatever OverWriteFlag is.
            If StrArr.GetUpperBound(0) < 2 Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            If Not IsNumeric(StrArr(0)) Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' Field 0 must be 0, then field 1 must be 0, and only then is field 2 the deck number.
            ' A non-zero field 0 or field 1 keeps the current slab but does not stop the import.
            If CLng(StrArr(0)) = 0 Then
                If Not IsNumeric(StrArr(1)) Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                If CLng(StrArr(1)) = 0 Then
                    If Not IsNumeric(StrArr(2)) Then
                        FileReader.Close()
                        MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                        Return
                    End If
                    ' The deck number must index DeckProfiles, which has 19 entries, 0 to 18.
                    If CLng(StrArr(2)) < 0 Or CLng(StrArr(2)) > 18 Then
                        MsgBox("Line 11: Deck.No value: " & StrArr(2) & " is out of range (0-17)." & _
                               ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                        AbortFlag = True
                    ElseIf CLng(StrArr(2)) = 5 Then
                        MsgBox("Line 11: CF70 deck cannot be analysed by this software." & _
                               ControlChars.CrLf & "Current slab will be retained.")
                        AbortFlag = True
                    Else
                        ' Only this branch leaves AbortFlag unset, so DeckNo here is 0 to 18 and
                        ' never 5.
                        DeckNo = CLng(StrArr(2))
                    End If
                Else
                    MsgBox("Deck profile is non-standard.  These decks cannot currently be analysed." & _
                           ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    AbortFlag = True
                End If
            Else
                MsgBox("Deck profile is non-UK.  These decks cannot currently be analysed." & _
                       ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                AbortFlag = True
            End If

            ' The twelfth line holds the deck gauge in field 2. It is read in every case but
            ' parsed only while the slab is still accepted.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            ' A False AbortFlag here means the deck branch stored DeckNo. That guarantees the
            ' DeckProfiles index below is valid.
            If Not AbortFlag Then
                StrArr = Split(StrLine, ",")
                If StrArr.GetUpperBound(0) < 2 Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                ' Only field 2 of the gauge line is used. Fields 0 and 1 are checked for presence
                ' but not for content.
                If Not IsNumeric(StrArr(2)) Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                ' The field is trimmed first, so a leading blank does not hide the leading "."
                ' that the next test looks for.
                StrArr(2) = Trim(StrArr(2))
                ' The gauge text is normalised before it becomes part of the name looked up in PD:
                ' ".9" becomes "0.9" and "1" becomes "1.0". For example, deck 9 with ".9" gives
                ' "Ribdeck E60/0.9".
                If Mid(StrArr(2), 1, 1) = "." Then StrArr(2) = "0" & StrArr(2)
                If StrArr(2) = "1" Then StrArr(2) = "1.0"
                ' For example, deck 0 with gauge "1" gives "Holorib/1.0". That name is looked up
                ' in PD later, and only when the floor type is 0.
                DeckName = CStr(DeckProfiles(CInt(DeckNo)) & "/" & StrArr(2))
            End If

            ' The thirteenth to fifteenth lines are skipped, and the sixteenth holds plank
            ' thickness and weight.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Plank thickness and weight
            StrLine = FileReader.ReadLine
            StrArr = Split(StrLine, ",")
            ' Two fields are required whatever the floor type or OverWriteFlag. A plank line
            ' without a comma aborts the import even when no slab would be applied.
            If StrArr.GetUpperBound(0) < 1 Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            PlankThickness = StrArr(0)
            PlankWeight = StrArr(1)

            ' The seventeenth line is skipped, and the floor type is on the eighteenth.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = FileReader.ReadLine
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Floor type
            StrLine = Trim(FileReader.ReadLine)
            ' The floor type is checked only while AbortFlag is False. A rejected deck line or a
            ' non-overwrite import therefore keeps the current slab whatever the floor type.
            If Not AbortFlag Then
                If Not IsNumeric(StrLine) Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                ' Values 0 to 2 are usable floor types. The value 3 is in range but means there is
                ' no slab, so it too keeps the current slab.
                If CLng(StrLine) < 0 Or CLng(StrLine) > 3 Then
                    MsgBox("Line 18: Floor type value: " & StrLine & " is out of range (0-3)." & _
                           ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    AbortFlag = True
                ElseIf CLng(StrLine) = 3 Then
                    MsgBox("Imported beam has no slab." & ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    AbortFlag = True
                Else
                    FloorType = CLng(StrLine)
                    ' A metal deck floor also needs the combined deck name to exist in PD.
                    ' FloorType is kept even when this fails, but AbortFlag stops it being
                    ' applied.
                    If FloorType = 0 AndAlso PD.IndexByName(DeckName) = -1 Then
                        MsgBox("Invalid deck profile: " & DeckName & ". These decks cannot currently be analysed." & _
                               ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                        AbortFlag = True
                    End If
                    If FloorType = 1 Then
                        ' Non-numeric plank text aborts the whole import. An out-of-range plank
                        ' value, by contrast, only keeps the current slab.
                        If Not IsNumeric(PlankThickness) Or Not IsNumeric(PlankWeight) Then
                            FileReader.Close()
                            MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                            Return
                        End If
                        ' The thickness and weight tests are independent, so both messages can
                        ' appear for one file. Either one sets AbortFlag.
                        If CDbl(PlankThickness) < CDbl(SD.PlankThickness.Minimum) Or CDbl(PlankThickness) > CDbl(SD.PlankThickness.Maximum) Then
                            MsgBox("Line 16: Plank thickness value: " & PlankThickness & "mm  is out of range (" & SD.PlankThickness.Minimum & "-" & SD.PlankThickness.Maximum & "mm)." & _
                                   ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                            AbortFlag = True
                        End If
                        If CDbl(PlankWeight) < CDbl(SD.PlankWeight.Minimum) Or CDbl(PlankWeight) > CDbl(SD.PlankWeight.Maximum) Then
                            MsgBox("Line 16: Plank weight value: " & PlankWeight & "mm  is out of range (" & SD.PlankWeight.Minimum & "-" & SD.PlankWeight.Maximum & "mm)." & _
                                   ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                            AbortFlag = True
                        End If
                    End If
                End If
            End If

            ' The concrete type and slab depth come next, on the nineteenth line.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Concrete type and slab depth
            StrLine = Trim(FileReader.ReadLine)
            If Not AbortFlag Then
                StrArr = Split(StrLine, ",")
                ' The line needs four fields. Field 0 is the concrete type and field 3 the slab
                ' depth; fields 1 and 2 are not read.
                If StrArr.GetUpperBound(0) < 3 Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                If Not IsNumeric(StrArr(0)) Or Not IsNumeric(StrArr(3)) Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                ' A bad concrete type sets AbortFlag, but the slab depth is still checked below.
                ' One line can therefore raise two messages.
                If CLng(StrArr(0)) < 0 Or CLng(StrArr(0)) > 1 Then
                    MsgBox("Line 19: Concrete type value: " & StrArr(0) & " is out of range (0-1)." & _
                           ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    AbortFlag = True
                Else
                    ConType = CLng(StrArr(0))
                End If
                If Not IsNumeric(StrArr(3)) Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                ' The slab depth limits come from the slab dialog, the same control the user would
                ' edit by hand.
                If CDbl(StrArr(3)) < CDbl(SD.RalderixTextbox1.Minimum) Or CDbl(StrArr(3)) > CDbl(SD.RalderixTextbox1.Maximum) Then
                    MsgBox("Line 19: Slab depth value: " & StrArr(3) & "mm  is out of range (" & SD.RalderixTextbox1.Minimum & "-" & SD.RalderixTextbox1.Maximum & "mm)." & _
                           ControlChars.CrLf & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    AbortFlag = True
                Else
                    SlabDepth = CDbl(StrArr(3))
                    ' Precast floors need at least 50 mm of concrete above the plank. A 150 mm
                    ' slab on a 110 mm plank leaves 40 mm and is rejected. AndAlso matters here,
                    ' because PlankThickness is known to be numeric only when FloorType is 1.
                    If FloorType = 1 AndAlso SlabDepth - CDbl(PlankThickness) < 50 Then
                        MsgBox("The imported file provides insufficient insitu concrete above the precast unit for valid vibration analysis." & _
                               ControlChars.CrLf & "The pre-import data will be retained.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                        AbortFlag = True
                    End If
                End If
            End If

            ' The twentieth to twenty-second lines are skipped. The twenty-third must be a number
            ' that sizes the block before the loadings line.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = Trim(FileReader.ReadLine)
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = Trim(FileReader.ReadLine)
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = Trim(FileReader.ReadLine)
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrLine = Trim(FileReader.ReadLine)
            ' This count is checked whatever the flags are, so a non-numeric value aborts the
            ' import even without overwrite.
            If Not IsNumeric(StrLine) Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Loadings
            LineNo = 23
            ' The loop reads n + 1 lines and stops on the loadings line. For n = 2 it reads three
            ' lines, leaving the loadings line in StrLine with LineNo at 26. If n + 1 is below 1
            ' the loop does not run, and StrLine still holds the count line.
            For LineCount = 1 To CLng(StrLine) + 1
                If FileReader.Peek < 0 Then
                    FileReader.Close()
                    MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                StrLine = Trim(FileReader.ReadLine)
                LineNo += 1
            Next
            ' Field 0 of the loadings line is occupation and field 1 is partitions. Both must be
            ' numeric, or the whole import is aborted.
            If Not AbortFlag2 Then
                StrArr = Split(StrLine, ",")
                If StrArr.GetUpperBound(0) < 1 Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                If Not IsNumeric(StrArr(0)) Or Not IsNumeric(StrArr(1)) Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                ' The occupation limits come from the loadings dialog, so an imported value obeys
                ' the same bounds as one typed in.
                If CDbl(StrArr(0)) < CDbl(LD.RalderixTextbox2.Minimum) Or CDbl(StrArr(0)) > CDbl(LD.RalderixTextbox2.Maximum) Then
                    MsgBox("Line " & LineNo & ": Imposed load occupation value: " & StrArr(0) & "kN/m2  is out of range (" & LD.RalderixTextbox2.Minimum & "-" & LD.RalderixTextbox2.Maximum & "kN/m2)." & _
                           ControlChars.CrLf & "Current loadings will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    AbortFlag2 = True
                Else
                    ImposedOccupation = CDbl(StrArr(0))
                End If
                ' Partitions are checked only if occupation passed, so one out-of-range value
                ' discards the whole loadings set.
                If Not AbortFlag2 Then
                    If CDbl(StrArr(1)) < CDbl(LD.RalderixTextbox3.Minimum) Or CDbl(StrArr(1)) > CDbl(LD.RalderixTextbox3.Maximum) Then
                        MsgBox("Line " & LineNo & ": Imposed loads, partitions value: " & StrArr(1) & "kN/m2  is out of range (" & LD.RalderixTextbox3.Minimum & "-" & LD.RalderixTextbox3.Maximum & "kN/m2)." & _
                               ControlChars.CrLf & "Current loadings will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                        AbortFlag2 = True
                    Else
                        ImposedPartitions = CDbl(StrArr(1))
                    End If
                End If
            End If

            ' The reads to the ceilings line do not depend on either flag, so the file position is
            ' the same whether or not loadings are applied.
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' Two lines follow the loadings line, and the second holds ceilings, services and
            ' finishes.
            StrLine = Trim(FileReader.ReadLine)
            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Ceilings, services and finishes
            StrLine = Trim(FileReader.ReadLine)
            LineNo += 1
            ' Ceilings are checked only if occupation and partitions passed. One earlier rejection
            ' therefore skips this check and its message.
            If Not AbortFlag2 Then
                StrArr = Split(StrLine, ",")
                If StrArr.GetUpperBound(0) < 1 Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                ' The ceilings value is field 1 of its line; field 0 is not read.
                If Not IsNumeric(StrArr(1)) Then
                    FileReader.Close()
                    MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                ' The ceilings limits come from RalderixTextbox1 of the loadings dialog, which is
                ' separate from the RalderixTextbox1 on the slab dialog.
                If CDbl(StrArr(1)) < CDbl(LD.RalderixTextbox1.Minimum) Or CDbl(StrArr(1)) > CDbl(LD.RalderixTextbox1.Maximum) Then
                    MsgBox("Line " & LineNo & ": Ceilings, services and finishes value: " & StrArr(1) & "kN/m2  is out of range (" & LD.RalderixTextbox1.Minimum & "-" & LD.RalderixTextbox1.Maximum & "kN/m2)." & _
                           ControlChars.CrLf & "Current loadings will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    AbortFlag2 = True
                Else
                    CeilingsLoad = CDbl(StrArr(1))
                End If
            End If

            ' The tenth line read here holds two counts in its first two fields, and the next loop
            ' skips their sum plus 4 lines.
            For LineCount = 1 To 10
                If FileReader.Peek < 0 Then
                    FileReader.Close()
                    MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                StrLine = Trim(FileReader.ReadLine)
                LineNo += 1
            Next

            ' These counts are read whatever the flags are, because they decide where the section
            ' lines lie. A bad value here aborts the import.
            StrArr = Split(StrLine, ",")
            If StrArr.GetUpperBound(0) < 1 Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            If Not IsNumeric(StrArr(0)) Or Not IsNumeric(StrArr(1)) Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' The block length comes from the two counts, so counts of 2 and 3 skip 9 lines. The
            ' last line read must be a single number n for the next block.
            For LineCount = 1 To CLng(StrArr(0)) + CLng(StrArr(1)) + 4
                If FileReader.Peek < 0 Then
                    FileReader.Close()
                    MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                StrLine = Trim(FileReader.ReadLine)
                LineNo += 1
            Next

            ' The last line of the block must be numeric, or the import is aborted.
            If Not IsNumeric(StrLine) Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' This skips 5 + 2n lines, so n = 4 skips 13. The last line read must have at least
            ' six fields, with the sixth being a further count.
            For LineCount = 1 To 5 + CLng(StrLine) * 2
                If FileReader.Peek < 0 Then
                    FileReader.Close()
                    MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                StrLine = Trim(FileReader.ReadLine)
                LineNo += 1
            Next

            ' Field 5, the sixth field, is the count that sets the length of the final skip. A
            ' line with fewer than six fields aborts the import.
            StrArr = Split(StrLine, ",")
            If StrArr.GetUpperBound(0) < 5 Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            If Not IsNumeric(StrArr(5)) Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' This skips that count plus 3 lines, leaving the top section line in StrLine.
            ' Changing any of these skip counts shifts every field read after it.
            For LineCount = 1 To CLng(StrArr(5)) + 3
                If FileReader.Peek < 0 Then
                    FileReader.Close()
                    MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Return
                End If
                StrLine = Trim(FileReader.ReadLine)
                LineNo += 1
            Next

            ' Top section
            StrLine = Replace(StrLine, """", "", 1, -1, CompareMethod.Text)
            StrArr = Split(StrLine, ",")
            If StrArr.GetUpperBound(0) < 1 Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' The type is upper-cased and the size lower-cased, so the lookup key is "UB " or "UC
            ' " followed by the size in lower case. Any type other than UB or UC aborts the whole
            ' import, while an unknown size only keeps the current section.
            StrArr(0) = UCase(Trim(StrArr(0)))
            If Not (StrArr(0) = "UB" Or StrArr(0) = "UC") Then
                FileReader.Close()
                MsgBox("This software can only read UB or UC sections." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrArr(1) = LCase(Trim(StrArr(1)))
            ' The single space between type and size must match the way SM names its sections. A
            ' field with extra inner spaces is kept as it is and is likely not to be found.
            SectionName = StrArr(0) & " " & StrArr(1)
            ' A blank SectionName tells the write-back below to keep the current top section.
            If SM.IndexByName(SectionName) < 0 Then
                MsgBox("This software has no data for section: " & SectionName & "." & ControlChars.CrLf & "Current top section will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                SectionName = ""
            End If

            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Bottom section
            StrLine = Trim(FileReader.ReadLine)
            ' LineNo advances so that the depth message below names the right file line.
            LineNo += 1
            StrLine = Replace(StrLine, """", "", 1, -1, CompareMethod.Text)
            StrArr = Split(StrLine, ",")
            If StrArr.GetUpperBound(0) < 1 Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrArr(0) = UCase(Trim(StrArr(0)))
            If Not (StrArr(0) = "UB" Or StrArr(0) = "UC") Then
                FileReader.Close()
                MsgBox("This software can only read UB or UC sections." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            StrArr(1) = LCase(Trim(StrArr(1)))
            BottomSectionName = StrArr(0) & " " & StrArr(1)
            ' A blank BottomSectionName tells the write-back below to keep the current bottom section.
            If SM.IndexByName(BottomSectionName) < 0 Then
                MsgBox("This software has no data for section: " & BottomSectionName & "." & ControlChars.CrLf & "Current bottom section will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                BottomSectionName = ""
            End If

            If FileReader.Peek < 0 Then
                FileReader.Close()
                MsgBox("Unexpected end of file." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If

            ' Section overall depth
            StrLine = Trim(FileReader.ReadLine)
            LineNo += 1
            StrArr = Split(StrLine, ",")
            If StrArr.GetUpperBound(0) < 1 Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            If Not IsNumeric(StrArr(0)) Or Not IsNumeric(StrArr(1)) Then
                FileReader.Close()
                MsgBox("File format not compatible with this software." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' Unequal depths on this line are treated as a tapered beam and abort the import.
            If CDbl(StrArr(0)) <> CDbl(StrArr(1)) Then
                FileReader.Close()
                MsgBox("This software cannot analyse tapered beams." & ControlChars.CrLf & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Return
            End If
            ' An out-of-range depth sets AbortFlag. Besides keeping the current depth, this also
            ' stops the slab details read above from being applied.
            If CDbl(StrArr(0)) < CDbl(RalderixTextbox5.Minimum) Or CDbl(StrArr(0)) > CDbl(RalderixTextbox5.Maximum) Then
                MsgBox("Line " & LineNo & ": Section overall depth value: " & StrArr(0) & "mm  is out of range (" & RalderixTextbox5.Minimum & "-" & RalderixTextbox5.Maximum & "mm)." & _
                       ControlChars.CrLf & "Current section overall depth value will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                AbortFlag = True
            Else
                ' SectionDepth is set only here, so the write-back sees an in-range depth or -1.
                SectionDepth = CDbl(StrArr(0))
            End If
            ' Nothing is written to FVS before this point. Every early Return above therefore
            ' leaves the bay or column untouched and SuccessFlag False.
            FileReader.Close()
        End Using
        Finally
            ' The culture goes back to the user's before the form is updated. Any exception passes
            ' on to the caller after this, with SuccessFlag still False.
            Threading.Thread.CurrentThread.CurrentCulture = UserCulture
            ' Only the Minimum and Maximum of the dialogs were needed. They are disposed on every
            ' exit, whether the import completed or not.
            SD.Dispose()
            LD.Dispose()
        End Try

        ' Write information to the interface and class
        If Not mEditingX Then
            ' The value -1 marks a value that was rejected or never read. Only accepted values
            ' replace the current ones, rounded to two decimals.
            If BeamSpan > -1 Then
                ' When mEditingX is False, the target is FVS(mEditingBay); otherwise it is
                ' FVS.FVSColumn(mEditingBay). Math.Round with two digits rounds midpoints to even
                ' by default.
                FVS(mEditingBay).Span = Math.Round(BeamSpan, 2)
            End If
            If SectionDepth > -1 Then
                ' The accepted depth replaces the bay depth independently of the span and the
                ' section names.
                FVS(mEditingBay).Depth = Math.Round(SectionDepth, 2)
            End If
            If SectionName <> "" Then
                ' The same index is used into SM for UB and into SM.UC for UC. IndexByName must
                ' therefore give a position within the list that matches the name's prefix.
                Index = CLng(SM.IndexByName(SectionName))
                ' SectionName always begins with the upper-cased "UB" or "UC" set above. Every
                ' name that does not begin with "UB" takes the UC branch.
                If StrComp(Mid(SectionName, 1, 2), "UB", CompareMethod.Text) = 0 Then
                    ' Six properties are copied from the SM entry, along with the name and type
                    ' strings, so the bay section matches the catalogue record.
                    FVS(mEditingBay).SectionTop.Advanced = SM(CInt(Index)).AdvancedSection
                    FVS(mEditingBay).SectionTop.b = SM(CInt(Index)).Width
                    FVS(mEditingBay).SectionTop.h = SM(CInt(Index)).Depth
                    FVS(mEditingBay).SectionTop.root = SM(CInt(Index)).RootRadius
                    FVS(mEditingBay).SectionTop.tflange = SM(CInt(Index)).FlangeThickness
                    FVS(mEditingBay).SectionTop.tweb = SM(CInt(Index)).WebThickness
                    FVS(mEditingBay).SectionTop.SectionName = SectionName
                    FVS(mEditingBay).SectionTop.SectionType = "UB"
                Else
                    FVS(mEditingBay).SectionTop.Advanced = SM.UC(CInt(Index)).AdvancedSection
                    FVS(mEditingBay).SectionTop.b = SM.UC(CInt(Index)).Width
                    FVS(mEditingBay).SectionTop.h = SM.UC(CInt(Index)).Depth
                    FVS(mEditingBay).SectionTop.root = SM.UC(CInt(Index)).RootRadius
                    FVS(mEditingBay).SectionTop.tflange = SM.UC(CInt(Index)).FlangeThickness
                    FVS(mEditingBay).SectionTop.tweb = SM.UC(CInt(Index)).WebThickness
                    FVS(mEditingBay).SectionTop.SectionName = SectionName
                    FVS(mEditingBay).SectionTop.SectionType = "UC"
                End If
            End If
            ' The bottom section is written by the same rules as the top one, from its own lookup
            ' in SM.
            If BottomSectionName <> "" Then
                Index = CLng(SM.IndexByName(BottomSectionName))
                If StrComp(Mid(BottomSectionName, 1, 2), "UB", CompareMethod.Text) = 0 Then
                    FVS(mEditingBay).SectionBot.Advanced = SM(CInt(Index)).AdvancedSection
                    FVS(mEditingBay).SectionBot.b = SM(CInt(Index)).Width
                    FVS(mEditingBay).SectionBot.h = SM(CInt(Index)).Depth
                    FVS(mEditingBay).SectionBot.root = SM(CInt(Index)).RootRadius
                    FVS(mEditingBay).SectionBot.tflange = SM(CInt(Index)).FlangeThickness
                    FVS(mEditingBay).SectionBot.tweb = SM(CInt(Index)).WebThickness
                    FVS(mEditingBay).SectionBot.SectionName = BottomSectionName
                    FVS(mEditingBay).SectionBot.SectionType = "UB"
                Else
                    FVS(mEditingBay).SectionBot.Advanced = SM.UC(CInt(Index)).AdvancedSection
                    FVS(mEditingBay).SectionBot.b = SM.UC(CInt(Index)).Width
                    FVS(mEditingBay).SectionBot.h = SM.UC(CInt(Index)).Depth
                    FVS(mEditingBay).SectionBot.root = SM.UC(CInt(Index)).RootRadius
                    FVS(mEditingBay).SectionBot.tflange = SM.UC(CInt(Index)).FlangeThickness
                    FVS(mEditingBay).SectionBot.tweb = SM.UC(CInt(Index)).WebThickness
                    FVS(mEditingBay).SectionBot.SectionName = BottomSectionName
                    FVS(mEditingBay).SectionBot.SectionType = "UC"
                End If
            End If
        Else
            ' The column branch mirrors the bay branch field for field. A change to one must also
            ' be made in the other, or bays and columns will import differently.
            If BeamSpan > -1 Then
                FVS.FVSColumn(mEditingBay).Span = Math.Round(BeamSpan, 2)
            End If
            If SectionDepth > -1 Then
                FVS.FVSColumn(mEditingBay).Depth = Math.Round(SectionDepth, 2)
            End If
            If SectionName <> "" Then
                ' Index is taken again from the full section name. The first two letters then
                ' choose between SM and SM.UC, as in the bay branch.
                Index = CLng(SM.IndexByName(SectionName))
                If StrComp(Mid(SectionName, 1, 2), "UB", CompareMethod.Text) = 0 Then
                    FVS.FVSColumn(mEditingBay).SectionTop.Advanced = SM(CInt(Index)).AdvancedSection
                    FVS.FVSColumn(mEditingBay).SectionTop.b = SM(CInt(Index)).Width
                    FVS.FVSColumn(mEditingBay).SectionTop.h = SM(CInt(Index)).Depth
                    FVS.FVSColumn(mEditingBay).SectionTop.root = SM(CInt(Index)).RootRadius
                    FVS.FVSColumn(mEditingBay).SectionTop.tflange = SM(CInt(Index)).FlangeThickness
                    FVS.FVSColumn(mEditingBay).SectionTop.tweb = SM(CInt(Index)).WebThickness
                    FVS.FVSColumn(mEditingBay).SectionTop.SectionName = SectionName
                    FVS.FVSColumn(mEditingBay).SectionTop.SectionType = "UB"
                Else
                    FVS.FVSColumn(mEditingBay).SectionTop.Advanced = SM.UC(CInt(Index)).AdvancedSection
                    FVS.FVSColumn(mEditingBay).SectionTop.b = SM.UC(CInt(Index)).Width
                    FVS.FVSColumn(mEditingBay).SectionTop.h = SM.UC(CInt(Index)).Depth
                    FVS.FVSColumn(mEditingBay).SectionTop.root = SM.UC(CInt(Index)).RootRadius
                    FVS.FVSColumn(mEditingBay).SectionTop.tflange = SM.UC(CInt(Index)).FlangeThickness
                    FVS.FVSColumn(mEditingBay).SectionTop.tweb = SM.UC(CInt(Index)).WebThickness
                    FVS.FVSColumn(mEditingBay).SectionTop.SectionName = SectionName
                    FVS.FVSColumn(mEditingBay).SectionTop.SectionType = "UC"
                End If
            End If
            ' The column bottom section follows the bay bottom section, including the use of the
            ' same index for SM and SM.UC.
            If BottomSectionName <> "" Then
                Index = CLng(SM.IndexByName(BottomSectionName))
                If StrComp(Mid(BottomSectionName, 1, 2), "UB", CompareMethod.Text) = 0 Then
                    FVS.FVSColumn(mEditingBay).SectionBot.Advanced = SM(CInt(Index)).AdvancedSection
                    FVS.FVSColumn(mEditingBay).SectionBot.b = SM(CInt(Index)).Width
                    FVS.FVSColumn(mEditingBay).SectionBot.h = SM(CInt(Index)).Depth
                    FVS.FVSColumn(mEditingBay).SectionBot.root = SM(CInt(Index)).RootRadius
                    FVS.FVSColumn(mEditingBay).SectionBot.tflange = SM(CInt(Index)).FlangeThickness
                    FVS.FVSColumn(mEditingBay).SectionBot.tweb = SM(CInt(Index)).WebThickness
                    FVS.FVSColumn(mEditingBay).SectionBot.SectionName = BottomSectionName
                    FVS.FVSColumn(mEditingBay).SectionBot.SectionType = "UB"
                Else
                    FVS.FVSColumn(mEditingBay).SectionBot.Advanced = SM.UC(CInt(Index)).AdvancedSection
                    FVS.FVSColumn(mEditingBay).SectionBot.b = SM.UC(CInt(Index)).Width
                    FVS.FVSColumn(mEditingBay).SectionBot.h = SM.UC(CInt(Index)).Depth
                    FVS.FVSColumn(mEditingBay).SectionBot.root = SM.UC(CInt(Index)).RootRadius
                    FVS.FVSColumn(mEditingBay).SectionBot.tflange = SM.UC(CInt(Index)).FlangeThickness
                    FVS.FVSColumn(mEditingBay).SectionBot.tweb = SM.UC(CInt(Index)).WebThickness
                    FVS.FVSColumn(mEditingBay).SectionBot.SectionName = BottomSectionName
                    FVS.FVSColumn(mEditingBay).SectionBot.SectionType = "UC"
                End If
            End If
        End If

        ' This is reached only when every slab value was accepted. The concrete type is written
        ' only for metal deck floors; for precast or solid floors it keeps its current value.
        If Not AbortFlag Then
            ' When AbortFlag is False, FloorType is 0, 1 or 2, because every other value or failed
            ' check sets the flag.
            If FloorType = 0 Then
                FVS.FVSSlabDetails.SlabType = FVSMain.SlabTypes.Composite_Metal
                ' On this path the deck name was built and found in PD by the floor-type check.
                ' IndexByName therefore returns a valid index here.
                If DeckName <> "" Then
                    Index = PD.IndexByName(DeckName)
                    With FVS.FVSSlabDetails.DeckProfile
                        ' Each profile property is read from PD at the same index. The copied
                        ' profile is therefore the single record that the deck name found.
                        .ap = PD.ap(Index)
                        .hp = PD.hp(Index)
                        .Ixp = PD.Ixp(Index)
                        .Name = PD.ProfileName(Index)
                        .st = PD.st(Index)
                        .tn = PD.tn(Index)
                        .VoidArea = PD.VoidArea(Index)
                        .wcr = PD.wcr(Index)
                        .wt = PD.wt(Index)
                        .wtr = PD.wtr(Index)
                        .yp = PD.yp(Index)
                    End With
                End If
                ' ConType can only be 0 or 1 here, since a value outside that range would have set
                ' AbortFlag.
                If ConType = 0 Then
                    FVS.FVSSlabDetails.ConcreteType = FVSMain.ConcreteTypes.Normal
                ElseIf ConType = 1 Then
                    FVS.FVSSlabDetails.ConcreteType = FVSMain.ConcreteTypes.Lightweight
                End If
            Else
                ' FloorType is 1 or 2 here. Both set SlabType to Concrete, and the construction
                ' type tells them apart.
                FVS.FVSSlabDetails.SlabType = FVSMain.SlabTypes.Concrete
                If FloorType = 1 Then
                    FVS.FVSSlabDetails.ConstructionType = FVSMain.ConstructionTypes.PrecastComposite
                    ' The thread culture has already been restored by the Finally block.
                    ' Double.Parse is therefore given the invariant culture directly, so "7.5" in
                    ' the file is not misread under a comma-decimal culture.
                    FVS.FVSSlabDetails.PlankThickness = Math.Round(Double.Parse(PlankThickness, Globalization.CultureInfo.InvariantCulture), 2)
                    FVS.FVSSlabDetails.PlankWeight = Math.Round(Double.Parse(PlankWeight, Globalization.CultureInfo.InvariantCulture), 2)
                ElseIf FloorType = 2 Then
                    ' A solid floor writes no plank values, so any plank fields already stored
                    ' stay as they are.
                    FVS.FVSSlabDetails.ConstructionType = FVSMain.ConstructionTypes.Solid
                End If
            End If
            ' The slab depth is written for every accepted floor type, including solid and
            ' precast.
            FVS.FVSSlabDetails.SlabDepth = Math.Round(SlabDepth, 2)
        End If

        ' When AbortFlag2 is still False, all three loadings were accepted.
        If Not AbortFlag2 Then
            ' Each loading is written only if it holds an accepted value, and each is rounded to
            ' two decimals like the span and depth.
            With FVS.FVSLoadings
                If ImposedOccupation > -1 Then
                    .ImposedLoadOccupation = Math.Round(ImposedOccupation, 2)
                End If
                If ImposedPartitions > -1 Then
                    .ImposedLoadsPartitions = Math.Round(ImposedPartitions, 2)
                End If
                If CeilingsLoad > -1 Then
                    .CeilingServicesFinishes = Math.Round(CeilingsLoad, 2)
                End If
            End With
        End If

        ' SetInterface runs after every write, so the form shows the updated values. It also runs
        ' when all values were retained and nothing changed.
        SetInterface()
        ' ImportSuccessfulFlag is set only after a complete read. Any early Return leaves it
        ' unchanged.
        ImportSuccessfulFlag = True
        ' SuccessFlag means the file was read to the end. Individual values may still have been
        ' retained with an information message.
        SuccessFlag = True
    End Sub

End Class
