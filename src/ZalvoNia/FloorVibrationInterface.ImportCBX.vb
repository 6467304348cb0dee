Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class FloorVibrationInterface
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Reads a version "6.0" design file line by line by fixed position and checks each value it
	''' uses. The accepted values are applied to bay or column mEditingBay only after the whole file
	''' has been read. A format error or an early end of file closes the reader and exits before
	''' anything is applied, leaving SuccessFlag False. An out-of-range value only shows a warning:
	''' the current value is kept and reading goes on.
	''' </summary>
	Private Sub ImportCBX(ByVal FileName As String, ByVal OverWriteFlag As Boolean, ByRef SuccessFlag As Boolean)
		
		' Line holds the file line just read. After each skip loop it keeps the last line that
		' loop read, and that line is the one parsed next.
		Dim Line As String
		' LinePart is rebuilt by Split for each line with comma-separated fields. Every field
		' index above 0 is read only after a GetUpperBound check on that split.
		Dim LinePart() As String

        ' A value of -1 marks "no accepted value". The apply step writes a span, depth or load
        ' only when it is above -1.
        Dim TempSpan As Double = -1
        ' TempAs keeps the deck number from the slab type line and indexes DeckProfiles. It is set
        ' only for 0-14 other than 5, and every other case sets StopFlag, so building TempBeamText
        ' never indexes with -1.
        Dim TempAs As Long = -1
		' TempBeamText is the deck profile name joined to the deck thickness, such as "CF46/0.9".
		' The same text is the key for PD.IndexByName in both the check and the apply step.
		Dim TempBeamText As String = ""
		' TempHoloPlank and TempWeightPlank keep the raw text of the precast line's first two
		' fields. They are converted only when the floor type is precast, and parsed again with
		' the invariant culture when applied.
		Dim TempHoloPlank As String
		Dim TempWeightPlank As String
		' TempSCType is the floor type as the apply step maps it: 0 composite metal deck, 1
		' precast, 2 solid. A value of 3 or one out of range never reaches it.
		Dim TempSCType As Long = -1
		' TempConcType is 0 for normal and 1 for lightweight concrete. It is applied only to a
		' composite metal deck.
		Dim TempConcType As Long = -1
		' TempDepthSC needs no -1 default. It is applied only when StopFlag stays False, and that
		' path always passes through the branch that sets it.
		Dim TempDepthSC As Double
		Dim Pos1 As Integer
		Dim Pos2 As Integer
		Dim TempValue As Double
		
		' DeckProfiles maps the deck number in the file to a profile name by position. Reordering
		' the entries would map existing files to different decks.
		Dim DeckProfiles(14) As Object
		Dim SlabDetails As FrmSlabDetials
		Dim Loadings As FrmLoadings
		
		' StopFlag guards the slab and only ever changes from False to True. Once it is set, later
		' slab lines are still read but not parsed, and the slab is not applied.
		Dim StopFlag As Boolean
		' LoadingsStopFlag guards the three loads in the same one-way manner.
		Dim LoadingsStopFlag As Boolean
		Dim i As Long
		' LineNumber counts file lines only from the line holding the first block count onward. It
		' is used only in the range messages for the loads and the section depth.
		Dim LineNumber As Long
		Dim Index As Long
		Dim A As Double
		Dim B As Double
		Dim C As Double
		Dim D As Double
		' SectionName and SectionName2 hold the lookup keys for the top and bottom sections. An
		' empty string means the current section is kept.
		Dim SectionName As String
		Dim SectionName2 As String
		' TempExpPC is the insitu concrete above a precast plank: the slab depth less the plank
		' thickness, both in mm.
		Dim TempExpPC As Double
		
		DeckProfiles(0) = "Holorib"
		DeckProfiles(1) = "Ribdeck AL"
		DeckProfiles(2) = "Ribdeck 80"
		DeckProfiles(3) = "CF46"
		DeckProfiles(4) = "CF51"
		' The empty name at index 5 is never used, because the slab type check rejects deck 5.
		DeckProfiles(5) = ""
		DeckProfiles(6) = "Multideck 50"
		DeckProfiles(7) = "Multideck 60"
		DeckProfiles(8) = "Multideck 80"
		DeckProfiles(9) = "Ribdeck E60"
		DeckProfiles(10) = "R51"
		DeckProfiles(11) = "TR60"
		DeckProfiles(12) = "TR80"
		DeckProfiles(13) = "CF60"
		DeckProfiles(14) = "CF80"
		' Both forms are used here only for the Minimum and Maximum of their inputs in range
		' checks.
		SlabDetails = New FrmSlabDetials(FVS, PD)
		' Loadings is built from FVS alone. Like SlabDetails, it serves only as a source of input
		' limits, and the Finally block disposes it on every exit that follows.
		Loadings = New FrmLoadings(FVS)
		
		' A, B and C hold the occupation, partition and ceiling loads, and D holds the section
		' depth. Each stays at -1, and so is not applied, unless its check accepts it.
		A = -1
		B = -1
		C = -1
		D = -1
		
		' SuccessFlag is ByRef, so the caller sees False after every early exit and True only
		' after the apply step has run.
		SuccessFlag = False
		
		' When OverWriteFlag is False, the slab and loadings are never applied. The span, section
		' depth and top and bottom sections still are, because those steps test neither flag.
		StopFlag = Not OverWriteFlag 'Always stop if not overWriting
		
		' Loadings have their own flag so that a rejected slab does not discard valid loads. It
		' starts from the same value, so OverWriteFlag governs both.
		LoadingsStopFlag = StopFlag
		
        ' CBX numbers carry a decimal point, so the file is read with the invariant culture; what
        ' the form then shows stays in the user's.
        Dim UserCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture switch comes before the Try, so the Finally block always restores the
        ' culture saved here. IsNumeric, CDbl and CLng below all follow this culture, and so do
        ' the numbers joined into the range messages.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        ' There is no Catch. An exception from opening or reading the file reaches the caller
        ' after the Finally block has run, and SuccessFlag stays False.
        Try
        ' The Using block also disposes the reader if an exception occurs. The explicit Close
        ' before each Exit Sub runs before that disposal.
        Using objReader As New System.IO.StreamReader(FileName)

            ' Every ReadLine is preceded by Peek, so a short file ends the import with a message
            ' instead of handing Nothing to the parsing below.
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' The first line is the header. It carries the format version between two "!$"
            ' markers.
            Line = objReader.ReadLine
            ' Pos1 is the first marker and Pos2 the last. For the header "xx!$6.0!$" they are 3
            ' and 8, and Mid from 5 for 8-3-2 = 3 characters gives "6.0".
            Pos1 = InStr(Line, "!$", CompareMethod.Text)
            Pos2 = InStrRev(Line, "!$", -1, CompareMethod.Text)
            ' Pos2 = Pos1 means the header has only one marker, so there is no text between
            ' markers to take.
            If (Pos1 = 0 Or Pos2 = 0 Or Pos2 = Pos1) Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            Else
                ' This is an exact text comparison, so "6.00" or " 6.0" is rejected even though
                ' the number is the same.
                If VB.Mid(Line, Pos1 + 2, Pos2 - Pos1 - 2) <> "6.0" Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
            End If
            If objReader.Peek() < 0 Then 'en
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'na
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'm
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine

            If objReader.Peek() < 0 Then 'm
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'm
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'm
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine

            If objReader.Peek() < 0 Then 'm
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'm
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
           
            '------------------------
            'Line 9: Beam length
            '------------------------
            Line = objReader.ReadLine
            ' Only field 0 of the span line is used. Any further fields are ignored.
            LinePart = Split(Line, ",", , CompareMethod.Binary)
            If Not (IsNumeric(LinePart(0))) Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            TempValue = CDbl(LinePart(0))
            ' Both bounds are inclusive, so a span equal to RalderixTextbox3.Minimum or Maximum is
            ' accepted. An out-of-range span leaves TempSpan at -1 and changes neither stop flag.
            If TempValue < RalderixTextbox3.Minimum Or TempValue > RalderixTextbox3.Maximum Then
                MsgBox("Line 9: Span value: " & LinePart(0) & "m  is out of range (" & RalderixTextbox3.Minimum & "-" & RalderixTextbox3.Maximum & "m)." & vbNewLine & "Current span will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            Else
                TempSpan = TempValue
            End If

            If objReader.Peek() < 0 Then 'Beam Arrangement
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' This read takes the beam arrangement line and discards it. The Peek that follows
            ' guards the slab type line.
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'Deck Details
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------
            'Line 11: Slab Type 
            '------------------------
            Line = objReader.ReadLine
            LinePart = Split(Line, ",", , CompareMethod.Binary)
            ' The three-field minimum applies even when field 0 or field 1 leads to a branch that
            ' never reads field 2. A short line of that kind therefore aborts instead of warning.
            If LinePart.GetUpperBound(0) < 2 Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            If Not (IsNumeric(LinePart(0))) Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' Field 0 selects the deck family and field 1 whether the deck is standard. Only 0 and
            ' 0 lead on to the deck number in field 2, so "0,0,3" selects CF46, while "1,0,3"
            ' shows the non-UK message.
            If CLng(LinePart(0)) = 0 Then

                If Not (IsNumeric(LinePart(1))) Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                If CLng(LinePart(1)) = 0 Then 'Deck is UK
                    If Not (IsNumeric(LinePart(2))) Then
                        objReader.Close()
                        MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                        Exit Sub
                    End If
                    ' CLng rounds a fractional value, so "4.6" is taken as deck 5.
                    If (CLng(LinePart(2)) < 0 Or CLng(LinePart(2)) > 14) Then
                        MsgBox("Line 11: Deck.No value: " & LinePart(2) & " is out of range (0-14)." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                        ' A rejection here sets StopFlag but reading goes on. Later lines are
                        ' still checked for format, and the span, depth, sections and loads can
                        ' still be applied.
                        StopFlag = True
                    ElseIf CLng(LinePart(2)) = 5 Then
                        MsgBox("Line 11: CF70 deck cannot be analysed by this software." & vbNewLine & "Current slab will be retained.")
                        StopFlag = True
                    Else
                        ' This is reached only for deck numbers 0-4 and 6-14.
                        TempAs = CLng(LinePart(2))
                    End If
                Else 'Deck is not UK
                    MsgBox("Deck profile is non-standard.  These decks cannot currently be analysed." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    StopFlag = True
                End If
            Else 'Deck is not UK
                MsgBox("Deck profile is non-UK.  These decks cannot currently be analysed." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                StopFlag = True
            End If
          
            '------------------------
            'Line 12 : Deck thickness
            '------------------------
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' The deck thickness line is read even after the slab is rejected, so the reader stays
            ' at the same position either way.
            Line = objReader.ReadLine
            If StopFlag = False Then
                LinePart = Split(Line, ",", , CompareMethod.Binary)
                ' Three fields are required, but only field 2, the thickness, is used.
                If LinePart.GetUpperBound(0) < 2 Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                If Not (IsNumeric(LinePart(2))) Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' Field 2 is normalised so that ".9" becomes "0.9" and "1" becomes "1.0" before it
                ' is joined into the profile name. Other spellings, such as "1.00", pass unchanged
                ' and must match PD as written.
                LinePart(2) = Trim(LinePart(2))
                ' The field is trimmed first, so " .9" also becomes "0.9".
                If VB.Mid(LinePart(2), 1, 1) = "." Then
                    LinePart(2) = "0" & LinePart(2)
                End If
                If LinePart(2) = "1" Then
                    LinePart(2) = "1.0"
                End If

                ' For deck 3 and thickness ".9", the key is "CF46/0.9". TempAs is a valid index
                ' here, because StopFlag would be True if it had not been set.
                TempBeamText = DeckProfiles(TempAs) & "/" & LinePart(2)
            End If
            If objReader.Peek() < 0 Then 'never, shear connectors
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'na
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'na
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------
            'Line 15 : Slab/Precast
            '------------------------
            Line = objReader.ReadLine
            LinePart = Split(Line, ",", , CompareMethod.Binary)
            ' Two fields are needed even when the floor type is not precast or the slab is already
            ' rejected, because this check is outside the StopFlag test.
            If LinePart.GetUpperBound(0) < 1 Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' Both values stay as raw text. Their numeric checks wait until the floor type is
            ' known.
            TempHoloPlank = LinePart(0)
            TempWeightPlank = LinePart(1)
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = objReader.ReadLine
            If objReader.Peek() < 0 Then 'end element
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' This line is a single value, not a list of fields, so it is trimmed as a whole.
            Line = Trim(objReader.ReadLine)
            If StopFlag = False Then
                If Not (IsNumeric(Line)) Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                    
                End If
                ' CLng rounds before the range test, so "2.6" becomes 3 and is treated as a beam
                ' with no slab.
                If CLng(Line) < 0 Or (CLng(Line) > 3) Then
                    MsgBox("Line 17: Floor type value: " & Line & " is out of range (0-3)." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    StopFlag = True
                ElseIf CLng(Line) = 3 Then
                    MsgBox("Imported beam has no slab." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    StopFlag = True
                Else
                    TempSCType = CLng(Line)
                    ' Each accepted floor type gets its own extra check. A composite deck needs a
                    ' profile known to PD, a precast slab needs plank values within SlabDetails'
                    ' limits, and a solid slab needs none here.
                    If TempSCType = 0 Then
                        'Check for valid profile from imported data and report if not
                        If PD.IndexByName(TempBeamText) = -1 Then
                            MsgBox("Invalid deck profile: " & TempBeamText & ". These decks cannot currently be analysed." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                            StopFlag = True
                        End If
                        
                    ElseIf TempSCType = 1 Then
                        'Check imported precast is valid
                        If (Not (IsNumeric(TempHoloPlank)) Or Not (IsNumeric(TempWeightPlank))) Then
                            ' A non-numeric plank value aborts the whole import, while a numeric
                            ' value out of range only rejects the slab.
                            objReader.Close()
                            MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                            Exit Sub
                        End If
                        ' Both plank checks run, so both out-of-range messages can appear for one
                        ' file.
                        If (CDbl(TempHoloPlank) < SlabDetails.PlankThickness.Minimum Or CDbl(TempHoloPlank) > SlabDetails.PlankThickness.Maximum) Then
                            MsgBox("Line 15: Plank thickness value: " & TempHoloPlank & "mm  is out of range (" & SlabDetails.PlankThickness.Minimum & "-" & SlabDetails.PlankThickness.Maximum & "mm)." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                            StopFlag = True
                        End If
                        If (CDbl(TempWeightPlank) < SlabDetails.PlankWeight.Minimum Or CDbl(TempWeightPlank) > SlabDetails.PlankWeight.Maximum) Then
                            MsgBox("Line 15: Plank weight value: " & TempWeightPlank & "mm  is out of range (" & SlabDetails.PlankWeight.Minimum & "-" & SlabDetails.PlankWeight.Maximum & "mm)." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                            StopFlag = True
                        End If
                    End If
                End If
            End If

            '--------------------------
            '18. Insitu type
            '--------------------------

            If objReader.Peek() < 0 Then 'Deck thickness
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = Trim(objReader.ReadLine)
            If StopFlag = False Then
                LinePart = Split(Line, ",", , CompareMethod.Binary)
                ' Four fields are required. Field 0 is the concrete type and field 3 the slab
                ' depth; fields 1 and 2 are not read.
                If LinePart.GetUpperBound(0) < 3 Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                If (Not (IsNumeric(LinePart(0))) Or Not (IsNumeric(LinePart(3)))) Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' An out-of-range concrete type sets StopFlag, but the slab depth on the same line
                ' is still checked, so one line can produce two messages.
                If (CLng(LinePart(0)) < 0 Or CLng(LinePart(0)) > 1) Then
                    MsgBox("Line 18: Concrete type value: " & LinePart(0) & " is out of range (0-1)." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    StopFlag = True
                Else
                    TempConcType = CLng(LinePart(0))
                End If
                If (Not (IsNumeric(LinePart(3)))) Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' The bounds come from SlabDetails.RalderixTextbox1 and are inclusive at both
                ' ends.
                If (CDbl(LinePart(3)) < SlabDetails.RalderixTextbox1.Minimum Or CDbl(LinePart(3)) > SlabDetails.RalderixTextbox1.Maximum) Then
                    MsgBox("Line 18: Slab depth value: " & LinePart(3) & "mm  is out of range (" & SlabDetails.RalderixTextbox1.Minimum & "-" & SlabDetails.RalderixTextbox1.Maximum & "mm)." & vbNewLine & "Current slab will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    StopFlag = True
                Else
                    TempDepthSC = CDbl(LinePart(3))
                    ' Only a precast slab has a plank under the insitu layer, so only type 1 gets
                    ' the cover test.
                    If (TempSCType = 1) Then
                        ' TempHoloPlank is numeric and within range here; otherwise the plank
                        ' checks would have aborted the import or set StopFlag before this block.
                        TempExpPC = TempDepthSC - CDbl(TempHoloPlank)
                        ' A 200 mm slab on a 150 mm plank leaves 50 mm and passes. On a 160 mm
                        ' plank it leaves 40 mm, and the slab is rejected.
                        If (TempExpPC < 50) Then
                            MsgBox("The imported file provides insufficient insitu concrete above the precast unit for valid vibration analysis." & vbNewLine & "The pre-import data will be retained.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                            StopFlag = True
                        End If
                    End If
                End If
            End If
          
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = Trim(objReader.ReadLine)
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = Trim(objReader.ReadLine)
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = Trim(objReader.ReadLine)
            If Not (IsNumeric(Line)) Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            LineNumber = 21
            ' The block has N*3+1 lines, so N=2 skips 7 lines and N=0 still skips 1. CLng rounds a
            ' fractional count before the multiplication.
            For i = 1 To (CLng(Line) * 3 + 1)

                If objReader.Peek() < 0 Then
                    objReader.Close()
                    MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                Line = Trim(objReader.ReadLine)
                LineNumber = LineNumber + 1
            Next i

            'Line 22
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' This is the count of a further block of lines to skip; a count of 0 skips none.
            Line = Trim(objReader.ReadLine)
            ' Like the first count, this one must be numeric or the import aborts.
            If Not (IsNumeric(Line)) Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' A negative count runs no iterations, the same as a count of 0.
            For i = 1 To CLng(Line)

                If objReader.Peek() < 0 Then
                    objReader.Close()
                    MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                Line = Trim(objReader.ReadLine)
                LineNumber = LineNumber + 1
            Next i

            'Line 23
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' On this load line, field 0 is the imposed occupation load and field 1 the partition
            ' load, both in kN/m2. Once LoadingsStopFlag is set, later load values are neither
            ' checked nor reported.
            Line = Trim(objReader.ReadLine)
            LineNumber = LineNumber + 1

            ' When OverWriteFlag is False, the load line is read but not split. A malformed load
            ' line then cannot abort the import.
            If LoadingsStopFlag = False Then
                LinePart = Split(Line, ",", , CompareMethod.Binary)
                If LinePart.GetUpperBound(0) < 1 Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' A non-numeric load aborts the import, while a numeric load out of range only
                ' keeps the current loadings.
                If (Not (IsNumeric(LinePart(0))) Or Not (IsNumeric(LinePart(1)))) Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' The occupation limits come from Loadings.RalderixTextbox2 and are inclusive.
                If (CDbl(LinePart(0)) < Loadings.RalderixTextbox2.Minimum Or CDbl(LinePart(0)) > Loadings.RalderixTextbox2.Maximum) Then
                    MsgBox("Line " & LineNumber & ": Imposed load occupation value: " & LinePart(0) & "kN/m2  is out of range (" & Loadings.RalderixTextbox2.Minimum & "-" & Loadings.RalderixTextbox2.Maximum & "kN/m2)." & vbNewLine & "Current loadings will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    LoadingsStopFlag = True
                Else
                    ' A is stored before the partition check runs. It can therefore hold a value
                    ' while B stays -1, but the apply step skips all three loads once
                    ' LoadingsStopFlag is True.
                    A = CDbl(LinePart(0))
                End If

                ' The partition load is checked only if the occupation load was accepted.
                If LoadingsStopFlag = False Then
                    ' Field 1 was already confirmed numeric above. Its limits come from
                    ' Loadings.RalderixTextbox3.
                    If (CDbl(LinePart(1)) < Loadings.RalderixTextbox3.Minimum Or CDbl(LinePart(1)) > Loadings.RalderixTextbox3.Maximum) Then
                        MsgBox("Line " & LineNumber & ": Imposed loads, partitions value: " & LinePart(1) & "kN/m2  is out of range (" & Loadings.RalderixTextbox3.Minimum & "-" & Loadings.RalderixTextbox3.Maximum & "kN/m2)." & vbNewLine & "Current loadings will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                        LoadingsStopFlag = True
                    Else
                        B = CDbl(LinePart(1))
                    End If
                End If
            End If

            'Line 24/25
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            Line = Trim(objReader.ReadLine)
            LineNumber = LineNumber + 1
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' Of these two lines, the first is skipped. The second gives the ceilings, services
            ' and finishes load in field 1; its field 0 is not read.
            Line = Trim(objReader.ReadLine)
            LineNumber = LineNumber + 1

            ' If the occupation or partition load was rejected, this line is neither split nor
            ' checked.
            If LoadingsStopFlag = False Then
                LinePart = Split(Line, ",", , CompareMethod.Binary)
                If LinePart.GetUpperBound(0) < 1 Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' Only field 1 must be numeric. Field 0 is neither checked nor read.
                If Not (IsNumeric(LinePart(1))) Then
                    objReader.Close()
                    MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' The ceilings load limits come from Loadings.RalderixTextbox1 and are inclusive.
                If CDbl(LinePart(1)) < Loadings.RalderixTextbox1.Minimum Or CDbl(LinePart(1)) > Loadings.RalderixTextbox1.Maximum Then
                    MsgBox("Line " & LineNumber & ": Ceilings, services and finishes value: " & LinePart(1) & "kN/m2  is out of range (" & Loadings.RalderixTextbox1.Minimum & "-" & Loadings.RalderixTextbox1.Maximum & "kN/m2)." & vbNewLine & "Current loadings will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    LoadingsStopFlag = True
                Else
                    C = CDbl(LinePart(1))
                End If
            End If

            'Skip any extras after line 25 and all precast sizes
            For i = 1 To 10

                ' This block has a fixed length of ten lines and does not depend on any count. A
                ' file that ends inside it stops the import with the usual message.
                If objReader.Peek() < 0 Then
                    objReader.Close()
                    MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' Ten fixed lines are skipped; the tenth holds the two counts used next.
                Line = Trim(objReader.ReadLine)
                LineNumber = LineNumber + 1

            Next i

            '-------------------------------
            ' Beam connections..............
            '-------------------------------
            LinePart = Split(Line, ",", , CompareMethod.Binary)
            ' Fields 0 and 1, P and Q, size the connection block: P+Q+4 lines are skipped, so P=1
            ' and Q=2 skip 7. The last of those lines holds the lower-beam count.
            If LinePart.GetUpperBound(0) < 1 Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' Both counts must be numeric. CLng rounds each one, and a total below 1 runs no
            ' iterations.
            If (Not (IsNumeric(LinePart(0))) Or Not (IsNumeric(LinePart(1)))) Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            For i = 1 To (CLng(LinePart(0)) + CLng(LinePart(1)) + 4)

                If objReader.Peek() < 0 Then
                    objReader.Close()
                    MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                Line = Trim(objReader.ReadLine)
                LineNumber = LineNumber + 1
            Next i

            'Lower beams
            If Not (IsNumeric(Line)) Then
                ' After the skip loop, Line holds the last line the loop read, and that line must
                ' be the lower-beam count.
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' For a lower-beam count L, L*5+5 lines are skipped, so L=0 still skips 5. The last of
            ' them is the beam section line.
            For i = 1 To (CLng(Line) * 5 + 5)

                If objReader.Peek() < 0 Then
                    objReader.Close()
                    MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                Line = Trim(objReader.ReadLine)
                LineNumber = LineNumber + 1

            Next i

            'Beam section and data
            LinePart = Split(Line, ",", , CompareMethod.Binary)
            ' The beam section line needs at least six fields. Field 5, K, gives K+3 further
            ' lines, and the last of these is the top section line.
            If LinePart.GetUpperBound(0) < 5 Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Only field 5 must be numeric. Fields 0 to 4 of the beam section line are not read.
            If Not (IsNumeric(LinePart(5))) Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            For i = 1 To (CLng(LinePart(5)) + 3)

                If objReader.Peek() < 0 Then
                    objReader.Close()
                    MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                Line = Trim(objReader.ReadLine)
                LineNumber = LineNumber + 1

            Next i

            'Skip any remaining pipe info

            'Section type and size of top section
            Line = Replace(Line, """", "", 1, -1, CompareMethod.Text)
            ' Double quotes are stripped before splitting, so a field written as "UB" compares as
            ' UB.
            LinePart = Split(Line, ",", , CompareMethod.Binary)
            ' Two fields are needed: the section type in field 0 and the size in field 1.
            If LinePart.GetUpperBound(0) < 1 Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' The type is upper-cased and the size lower-cased, then joined with a space to form
            ' the SM lookup key, so "ub" becomes "UB " followed by the size. A type other than UB
            ' or UC aborts the whole import. An unknown size only clears SectionName, so the top
            ' section is not applied.
            LinePart(0) = UCase(Trim(LinePart(0)))
            ' The type is compared after UCase, so "ub" and "Ub" both pass.
            If LinePart(0) <> "UB" And LinePart(0) <> "UC" Then
                objReader.Close()
                MsgBox("This software can only read UB or UC sections." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            LinePart(1) = LCase(Trim(LinePart(1)))
            SectionName = LinePart(0) & " " & LinePart(1) 'Make the TC value
            ' An unknown top section only shows a warning. The bottom section is still read and
            ' can be applied on its own.
            If SM.IndexByName(SectionName) < 0 Then
                MsgBox("This software has no data for section: " & SectionName & "." & vbNewLine & "Current top section will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                ' The apply step reads an empty SectionName as "leave the current top section
                ' unchanged".
                SectionName = ""
            End If
            'Section type and size of bottom section
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' The bottom section line follows directly under the same rules; an unknown size
            ' clears SectionName2.
            Line = Trim(objReader.ReadLine)
            LineNumber = LineNumber + 1

            Line = Replace(Line, """", "", 1, -1, CompareMethod.Text)
            LinePart = Split(Line, ",", , CompareMethod.Binary)
            If LinePart.GetUpperBound(0) < 1 Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            LinePart(0) = UCase(Trim(LinePart(0)))
            If LinePart(0) <> "UB" And LinePart(0) <> "UC" Then
                objReader.Close()
                MsgBox("This software can only read UB or UC sections." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            LinePart(1) = LCase(Trim(LinePart(1)))
            SectionName2 = LinePart(0) & " " & LinePart(1) 'Make the BC value
            If SM.IndexByName(SectionName2) < 0 Then
                MsgBox("This software has no data for section: " & SectionName2 & "." & vbNewLine & "Current bottom section will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                SectionName2 = ""
            End If


            'Read in the span details
            If objReader.Peek() < 0 Then
                objReader.Close()
                MsgBox("Unexpected end of file." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' In the span details, fields 0 and 1 are the section overall depth in mm at each end.
            ' They must be equal, or the import aborts.
            Line = Trim(objReader.ReadLine)
            LineNumber = LineNumber + 1

            ' Only fields 0 and 1 of the span details line are read.
            LinePart = Split(Line, ",", , CompareMethod.Binary)
            If LinePart.GetUpperBound(0) < 1 Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            If Not (IsNumeric(LinePart(0))) Or Not (IsNumeric(LinePart(1))) Then
                objReader.Close()
                MsgBox("File format not compatible with this software." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' The values are compared as numbers, so "300" and "300.0" count as equal and are not
            ' treated as tapered.
            If CDbl(LinePart(0)) <> CDbl(LinePart(1)) Then
                objReader.Close()
                MsgBox("This software cannot analyse tapered beams." & vbNewLine & "Import will be aborted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' Only field 0 is range-checked, which is enough because it now equals field 1. The
            ' limits are RalderixTextbox5's, inclusive.
            If CDbl(LinePart(0)) < RalderixTextbox5.Minimum Or CDbl(LinePart(0)) > RalderixTextbox5.Maximum Then
                MsgBox("Line " & LineNumber & ": Section overall depth value: " & LinePart(0) & "mm  is out of range (" & RalderixTextbox5.Minimum & "-" & RalderixTextbox5.Maximum & "mm)." & vbNewLine & "Current section overall depth value will be retained.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                ' This sets the slab flag StopFlag, so an out-of-range depth also keeps the
                ' current slab.
                StopFlag = True
            Else
                ' D keeps the unrounded depth until the apply step rounds it to 2 places.
                D = CDbl(LinePart(0))
            End If
            
            'Close the file
            objReader.Close()
        End Using
        Finally
            ' This runs on every exit from the Try, including each Exit Sub above. An aborted
            ' import therefore still restores the user's culture and disposes both helper forms.
            Threading.Thread.CurrentThread.CurrentCulture = UserCulture
            ' The helper forms are disposed before the apply step, which reads none of their
            ' limits.
            SlabDetails.Dispose()
            Loadings.Dispose()
        End Try

        '--------------------------------------------------------------------------------
        ' Now the checks are done we can start to import the data that passes the checks
        '--------------------------------------------------------------------------------

        If Not (mEditingX) Then
            'Line 9 - set the span
            If TempSpan > -1 Then
                ' mEditingX selects the column FVS.FVSColumn(mEditingBay) instead of the bay
                ' FVS(mEditingBay), and both branches apply the same values. Math.Round to 2
                ' places rounds halves to even, so 7.125 becomes 7.12.
                FVS(mEditingBay).Span = System.Math.Round(TempSpan, 2)
            End If
            ' D above -1 means only that the depth check passed. The depth is applied whatever
            ' StopFlag holds, including when OverWriteFlag is False.
            If D > -1 Then
                FVS(mEditingBay).Depth = System.Math.Round(D, 2)
            End If
            'Top and bottom beams
            If SectionName <> "" Then
                ' The prefix is always UB or UC, because other types aborted. A UB is read from
                ' SM(Index) and a UC from SM.UC(Index), both with the index returned by
                ' SM.IndexByName.
                Index = CLng(SM.IndexByName(SectionName))
                ' StrComp with CompareMethod.Text ignores case, and the first two letters of
                ' SectionName are already upper case.
                If StrComp(VB.Mid(SectionName, 1, 2), "UB", CompareMethod.Text) = 0 Then 'UB
                    ' The six section properties come from the library and the name and type come
                    ' from the import, so every field of SectionTop that this step touches is
                    ' replaced together.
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
            ' The bottom section follows the same rules and is applied independently of the top.
            If SectionName2 <> "" Then
                ' The index is looked up again instead of being kept from the check. SectionName2
                ' has not changed since then, so the lookup finds the same entry.
                Index = CLng(SM.IndexByName(SectionName2))
                If StrComp(VB.Mid(SectionName2, 1, 2), "UB", CompareMethod.Text) = 0 Then 'UB
                    FVS(mEditingBay).SectionBot.Advanced = SM(CInt(Index)).AdvancedSection
                    FVS(mEditingBay).SectionBot.b = SM(CInt(Index)).Width
                    FVS(mEditingBay).SectionBot.h = SM(CInt(Index)).Depth
                    FVS(mEditingBay).SectionBot.root = SM(CInt(Index)).RootRadius
                    FVS(mEditingBay).SectionBot.tflange = SM(CInt(Index)).FlangeThickness
                    FVS(mEditingBay).SectionBot.tweb = SM(CInt(Index)).WebThickness
                    FVS(mEditingBay).SectionBot.SectionName = SectionName2
                    FVS(mEditingBay).SectionBot.SectionType = "UB"
                Else
                    FVS(mEditingBay).SectionBot.Advanced = SM.UC(CInt(Index)).AdvancedSection
                    FVS(mEditingBay).SectionBot.b = SM.UC(CInt(Index)).Width
                    FVS(mEditingBay).SectionBot.h = SM.UC(CInt(Index)).Depth
                    FVS(mEditingBay).SectionBot.root = SM.UC(CInt(Index)).RootRadius
                    FVS(mEditingBay).SectionBot.tflange = SM.UC(CInt(Index)).FlangeThickness
                    FVS(mEditingBay).SectionBot.tweb = SM.UC(CInt(Index)).WebThickness
                    FVS(mEditingBay).SectionBot.SectionName = SectionName2
                    FVS(mEditingBay).SectionBot.SectionType = "UC"
                End If
            End If
        Else
            If TempSpan > -1 Then
                FVS.FVSColumn(mEditingBay).Span = System.Math.Round(TempSpan, 2)
            End If
            If D > -1 Then
                FVS.FVSColumn(mEditingBay).Depth = System.Math.Round(D, 2)
            End If
            If SectionName <> "" Then
                Index = CLng(SM.IndexByName(SectionName))
                If StrComp(VB.Mid(SectionName, 1, 2), "UB", CompareMethod.Text) = 0 Then 'UB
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
            If SectionName2 <> "" Then
                Index = CLng(SM.IndexByName(SectionName2))
                If StrComp(VB.Mid(SectionName2, 1, 2), "UB", CompareMethod.Text) = 0 Then 'UB
                    FVS.FVSColumn(mEditingBay).SectionBot.Advanced = SM(CInt(Index)).AdvancedSection
                    FVS.FVSColumn(mEditingBay).SectionBot.b = SM(CInt(Index)).Width
                    FVS.FVSColumn(mEditingBay).SectionBot.h = SM(CInt(Index)).Depth
                    FVS.FVSColumn(mEditingBay).SectionBot.root = SM(CInt(Index)).RootRadius
                    FVS.FVSColumn(mEditingBay).SectionBot.tflange = SM(CInt(Index)).FlangeThickness
                    FVS.FVSColumn(mEditingBay).SectionBot.tweb = SM(CInt(Index)).WebThickness
                    FVS.FVSColumn(mEditingBay).SectionBot.SectionName = SectionName2
                    FVS.FVSColumn(mEditingBay).SectionBot.SectionType = "UB"
                Else
                    FVS.FVSColumn(mEditingBay).SectionBot.Advanced = SM.UC(CInt(Index)).AdvancedSection
                    FVS.FVSColumn(mEditingBay).SectionBot.b = SM.UC(CInt(Index)).Width
                    FVS.FVSColumn(mEditingBay).SectionBot.h = SM.UC(CInt(Index)).Depth
                    FVS.FVSColumn(mEditingBay).SectionBot.root = SM.UC(CInt(Index)).RootRadius
                    FVS.FVSColumn(mEditingBay).SectionBot.tflange = SM.UC(CInt(Index)).FlangeThickness
                    FVS.FVSColumn(mEditingBay).SectionBot.tweb = SM.UC(CInt(Index)).WebThickness
                    FVS.FVSColumn(mEditingBay).SectionBot.SectionName = SectionName2
                    FVS.FVSColumn(mEditingBay).SectionBot.SectionType = "UC"
                End If
            End If
        End If
        'Do slab details..................................
        If StopFlag = False Then 'Stop if necessary
            ' StopFlag is False only if OverWriteFlag was True and every slab check and the
            ' section depth check passed, so TempSCType is 0, 1 or 2 here.
            If TempSCType = 0 Then 'Composite metal
                FVS.FVSSlabDetails.SlabType = FVSMain.SlabTypes.Composite_Metal

                If TempBeamText <> "" Then

                    ' PD.IndexByName was already checked against -1 for this same key, so Index
                    ' points to an existing profile.
                    Index = PD.IndexByName(TempBeamText)

                    With FVS.FVSSlabDetails.DeckProfile
                        ' Eleven deck properties are copied from PD at the same Index, so the
                        ' profile's name and its geometry stay matched.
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
                ' TempConcType is 0 or 1 here, because an out-of-range concrete type would have
                ' set StopFlag.
                If TempConcType = 0 Then
                    FVS.FVSSlabDetails.ConcreteType = FVSMain.ConcreteTypes.Normal
                ElseIf TempConcType = 1 Then
                    FVS.FVSSlabDetails.ConcreteType = FVSMain.ConcreteTypes.Lightweight
                End If
                
            Else
                ' Types 1 and 2 are both concrete slabs. The concrete type read from the insitu
                ' line is not applied in this branch.
                FVS.FVSSlabDetails.SlabType = FVSMain.SlabTypes.Concrete
                If TempSCType = 1 Then 'Precast
                    FVS.FVSSlabDetails.ConstructionType = FVSMain.ConstructionTypes.PrecastComposite
                    ' The plank text is parsed again with the invariant culture because the user's
                    ' culture has been restored by now. "150.5" therefore still reads as 150.5.
                    FVS.FVSSlabDetails.PlankThickness = System.Math.Round(Double.Parse(TempHoloPlank, Globalization.CultureInfo.InvariantCulture), 2)
                    FVS.FVSSlabDetails.PlankWeight = System.Math.Round(Double.Parse(TempWeightPlank, Globalization.CultureInfo.InvariantCulture), 2)

                ElseIf TempSCType = 2 Then 'Solid
                    ' A solid slab gets only its construction type and the slab depth below. The
                    ' plank values are left unchanged.
                    FVS.FVSSlabDetails.ConstructionType = FVSMain.ConstructionTypes.Solid
                End If
            End If
            ' The slab depth is applied for every accepted slab type.
            FVS.FVSSlabDetails.SlabDepth = System.Math.Round(TempDepthSC, 2)
           
        End If
        'Import loadings................................
        If LoadingsStopFlag = False Then
            ' Reached only when no load check failed, since a failure sets LoadingsStopFlag and
            ' stops further load checks.
            With FVS.FVSLoadings
                ' LoadingsStopFlag is False here only if every load check passed, so A, B and C
                ' each hold an accepted value. The -1 guards still keep any unset value from being
                ' written.
                If A > -1 Then
                    ' Math.Round to 2 places rounds halves to even, as it does for the span.
                    .ImposedLoadOccupation = System.Math.Round(A, 2)
                End If
                If B > -1 Then
                    .ImposedLoadsPartitions = System.Math.Round(B, 2)
                End If
                If C > -1 Then
                    .CeilingServicesFinishes = System.Math.Round(C, 2)
                End If
            End With
        End If

        'set the user interface
        SetInterface()

        ' Both flags are set once the whole file has been read, even if some values were kept at
        ' their current settings.
        ImportSuccessfulFlag = True
        ' SuccessFlag is True even when OverWriteFlag was False and only the span, depth and
        ' sections could be applied.
        SuccessFlag = True

    End Sub

End Class
