' Builds display text for a form that also hosts a web browser: class labels from stored range
' limits, strings trimmed to fit a width, and a filled-in Word profile sheet. VorgabeklassenAlle
' reads the first record of Datum.dat and turns the limits NettoKl returns into labels "Klasse A
' (…)" to "Klasse F (…)", written back into the caller's array. MaxText, MaxTextmm and MaxTextP2
' drop one character at a time from the right until the text measures within a width. SProfil_Html
' reads SProfil1.dat and fills a Word template through the shared objWord, using MaxText for one
' field. It then either saves and prints the sheet, or saves it as HTML and can show it in
' WebBrowser1. DocName, DocNameDruck and Eröffnet are set there, and the error handler reads
' Eröffnet.
Partial Friend Class FWeb
	Inherits System.Windows.Forms.Form
	
	Private Sub VorgabeklassenAlle(ByRef List3Items() As String)
		Dim v1 As Single
		Dim v2 As Single
		Dim Waffenkl As String
		Dim GewichtsK As Boolean
		Dim HandiKlas As Boolean
		Dim NeuMannscahft As Boolean
		Dim Startgew As Short
		Dim Anz As Short
		Dim Halb As String
		Dim J As Short
		Dim bun As Short
		Dim AnzSeite As Short
		Dim DTyp As DatumTyp
		Dim SpGew(2, 5, 5), SpSpez(2, 5, 5) As Single
		Dim AuswWerte() As Single
		Dim SpSpezKl() As Single
		Dim K As Object
		Dim AKMaxAnz As Short
		Dim bnr As Long
		Dim SpBereichAnz(2) As Short
		Dim Text As String
		
		' AuswWerte and SpSpezKl get indices 0 to 6, and the copy loops below read only 1 to 6.
		AKMaxAnz = 6
		ReDim AuswWerte(AKMaxAnz)
		ReDim SpSpezKl(AKMaxAnz)
		K = New Object(5) {"A", "B", "C", "D", "E", "F"}
		GewichtsK = False
		NeuMannscahft = False
		HandiKlas = False
		
		' Only the first record of Datum.dat is read, and it decides between shared and
		' gender-split classes.
		bnr = FreeFile
		FileOpen(bnr, "Datum.dat", OpenMode.Random, , , Len(DTyp))
		FileGet(bnr, DTyp, 1)
		FileClose(bnr)
		
		For J = 0 To 2
			SpBereichAnz(J) = 1 'Vorgabe:  Anz = 1
		Next J
		
		Text = DTyp.Datum
		
		' NeuMannscahft and HandiKlas are both set to False above, so Startgew is 36 and only the
		' DTyp.Klasse branch runs.
		Startgew = IIf(NeuMannscahft, 72, 36)
		bun = (Einstellung.HandiMax / 10)
		If HandiKlas Then
			If DTyp.KlasseE = 3 Then 'geschlechterunabhängig
				Call NettoKl(NeuMannscahft, Anz, SpBereichAnz(2), AuswWerte, SpSpezKl, DTyp.KlHandiE_m, Text)
				AnzSeite = SpBereichAnz(2)
				' NettoKl returns 1-based arrays, and they are stored 0-based under the slot for
				' the range count. For example, with a count of 3, SpGew(2, 2, 0..2) gets
				' SpSpezKl(1..3). The second index allows a count of at most 6.
				For J = 0 To 5
					If J <= SpBereichAnz(2) - 1 Then
						SpGew(2, SpBereichAnz(2) - 1, J) = SpSpezKl(J + 1)
						SpSpez(2, SpBereichAnz(2) - 1, J) = AuswWerte(J + 1)
					End If
				Next J
			Else 'getrennte Klassen
				' Gender-split classes fill set 0 from the _m limits and set 1 from the _f limits.
				' AnzSeite ends up holding the last count.
				Call NettoKl(NeuMannscahft, Anz, SpBereichAnz(0), AuswWerte, SpSpezKl, DTyp.KlHandiE_m, Text)
				AnzSeite = SpBereichAnz(0)
				For J = 0 To 5
					If J <= SpBereichAnz(0) - 1 Then
						SpGew(0, SpBereichAnz(0) - 1, J) = SpSpezKl(J + 1)
						SpSpez(0, SpBereichAnz(0) - 1, J) = AuswWerte(J + 1)
					End If
				Next J
				Call NettoKl(NeuMannscahft, Anz, SpBereichAnz(1), AuswWerte, SpSpezKl, DTyp.KlHandiE_f, Text)
				AnzSeite = SpBereichAnz(1)
				For J = 0 To 5
					If J <= SpBereichAnz(1) - 1 Then
						SpGew(1, SpBereichAnz(1) - 1, J) = SpSpezKl(J + 1)
						SpSpez(1, SpBereichAnz(1) - 1, J) = AuswWerte(J + 1)
					End If
				Next J
			End If
		Else
			If DTyp.Klasse = 3 Then 'geschlechterunabhängig
				Call NettoKl(NeuMannscahft, Anz, SpBereichAnz(2), AuswWerte, SpSpezKl, DTyp.KlHandi_m, Text)
				AnzSeite = SpBereichAnz(2)
				For J = 0 To 5
					If J <= SpBereichAnz(2) - 1 Then
						SpGew(2, SpBereichAnz(2) - 1, J) = SpSpezKl(J + 1)
						SpSpez(2, SpBereichAnz(2) - 1, J) = AuswWerte(J + 1)
					End If
				Next J
			Else 'getrennte Klassen
				Call NettoKl(NeuMannscahft, Anz, SpBereichAnz(0), AuswWerte, SpSpezKl, DTyp.KlHandi_m, Text)
				AnzSeite = SpBereichAnz(0)
				For J = 0 To 5
					If J <= SpBereichAnz(0) - 1 Then
						SpGew(0, SpBereichAnz(0) - 1, J) = SpSpezKl(J + 1)
						SpSpez(0, SpBereichAnz(0) - 1, J) = AuswWerte(J + 1)
					End If
				Next J
				Call NettoKl(NeuMannscahft, Anz, SpBereichAnz(1), AuswWerte, SpSpezKl, DTyp.KlHandi_f, Text)
				AnzSeite = SpBereichAnz(1)
				For J = 0 To 5
					If J <= SpBereichAnz(1) - 1 Then
						SpGew(1, SpBereichAnz(1) - 1, J) = SpSpezKl(J + 1)
						SpSpez(1, SpBereichAnz(1) - 1, J) = AuswWerte(J + 1)
					End If
				Next J
			End If
		End If
		
		' Only range set 2 feeds the labels, and only when the classes are shared by both
		' genders. Other classes keep just the list text in brackets. List3Items needs at least
		' 6 entries and is overwritten in place.
		For J = 1 To 6
			Waffenkl = List3Items(J - 1)
			' With shared classes and a count of 4, classes A to D get limits and E and F keep
			' only the list text.
			If J <= SpBereichAnz(2) And ((HandiKlas And DTyp.KlasseE = 3) Or (Not HandiKlas And DTyp.Klasse = 3)) Then
				v1 = SpGew(2, SpBereichAnz(2) - 1, J - 1)
				v2 = SpSpez(2, SpBereichAnz(2) - 1, J - 1)
				Waffenkl = Waffenkl & " "
				' A lower limit of -100 means none is printed. "Foil" with 2.5 and 7.0 gives "Foil
				' 2.5 - 7.0", and with -100 and 7.0 it gives "Foil -7.0". The decimal mark follows
				' the current culture.
				If v2 <> -100 Then
					Waffenkl = Waffenkl & String.Format("{0:0.0}", v2)
					Halb = " - "
				Else
					Halb = "-"
				End If
				Waffenkl = Waffenkl & Halb & String.Format("{0:0.0}", v1)
			End If
			List3Items(J - 1) = "Klasse " & K(J - 1) & " (" & Waffenkl & ")"
		Next J
		
	End Sub
	
	
	Public Function MaxText(ByVal Laenge As Single, ByVal Txt As String, ByRef Size As Single, Optional ByVal Fett As Boolean = False) As String
		Dim Font As System.Drawing.Font
		Dim FontStyle As System.Drawing.FontStyle
		Dim Graphic As System.Drawing.Graphics
		Dim TxtINFO As System.Drawing.SizeF
		
		' Laenge in Points
		
		FontStyle = CInt(IIf(Fett, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
		
		' Size is only read even though it is passed ByRef. The font is always Arial, and bold
		' only when Fett is set.
		Font = New System.Drawing.Font("Arial", Size, FontStyle)
		TxtINFO = New System.Drawing.SizeF
		Graphic = CreateGraphics
		Graphic.PageUnit = System.Drawing.GraphicsUnit.Point
		
		' A 2-point margin is kept. With Laenge 30, the text must measure at most 28 points.
		Laenge = Laenge - 2.0#
		
		Do 
			TxtINFO = Graphic.MeasureString(Txt, Font)
			' The Graphics and Font are disposed only on this return path.
			If TxtINFO.Width <= Laenge Then
				MaxText = Txt
				Graphic.Dispose()
				Font.Dispose()
				Exit Function
			Else
				Txt = Strings.Left(Txt, Len(Txt) - 1)
			End If
		Loop 
	End Function
	
	
	
	Public Function MaxTextmm(ByVal Laenge As Single, ByVal Txt As String, ByRef Size As Single, Optional ByVal Fett As Boolean = False) As String
		Dim Font As System.Drawing.Font
		Dim FontStyle As System.Drawing.FontStyle
		Dim Graphic As System.Drawing.Graphics
		Dim TxtINFO As System.Drawing.SizeF
		
		' Laenge in mm
		
		FontStyle = CInt(IIf(Fett, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
		
		Font = New System.Drawing.Font("Arial", Size, FontStyle)
		TxtINFO = New System.Drawing.SizeF
		Graphic = CreateGraphics
		' Measured in pixels and turned into millimetres by the screen resolution (Mono measures in
		' pixels whatever the PageUnit).
		Graphic.PageUnit = System.Drawing.GraphicsUnit.Pixel
		
		' As in MaxText, 2 is taken off, here in millimetres.
		Laenge = Laenge - 2
		
		Do 
			TxtINFO = Graphic.MeasureString(Txt, Font)
			' Pixels become millimetres through the horizontal DPI. At 96 DPI, 192 px gives 50.8
			' mm, which fails a Laenge of 50 (limit 48), so one character is cut and the text is
			' measured again.
			If TxtINFO.Width * 25.4 / Graphic.DpiX <= Laenge Then
				MaxTextmm = Txt
				Graphic.Dispose()
				Font.Dispose()
				Exit Function
			Else
				Txt = Strings.Left(Txt, Len(Txt) - 1)
			End If
		Loop 
	End Function
	
	
	Public Function MaxTextP2(ByRef Laenge As Single, ByRef Fontsize As Single, ByRef Fontbold As Integer, ByVal Txt As String) As String
		Dim Font As System.Drawing.Font
		Dim FontStyle As System.Drawing.FontStyle
		Dim Graphic As System.Drawing.Graphics
		Dim TxtINFO As System.Drawing.SizeF
		
		' Only the value 1 selects bold, and any other value gives regular.
		If Fontbold = 1 Then
			FontStyle = System.Drawing.FontStyle.Bold
		Else
			FontStyle = System.Drawing.FontStyle.Regular
		End If
		Font = New System.Drawing.Font("Arial", Fontsize, FontStyle)
		TxtINFO = New System.Drawing.SizeF
		' PageUnit is left at the default of CreateGraphics, and no margin is subtracted, so
		' Laenge is compared in that unit as given.
		Graphic = CreateGraphics
		Do 
			TxtINFO = Graphic.MeasureString(Txt, Font)
			If TxtINFO.Width <= Laenge Then
				MaxTextP2 = Txt
				Graphic.Dispose()
				Font.Dispose()
				Exit Function
			Else
				Txt = Strings.Left(Txt, Len(Txt) - 1)
			End If
		Loop 
	End Function
	
	
	Public Sub SProfil_Html(ByVal SpeicherPfad As String, ByRef NurDruck As Boolean, ByRef MitAnzeige As Boolean, ByVal copies As Short)
		
		Dim SpName(17) As String
		Dim SpZuteilung(17) As String
		Dim SpLand(17) As String
		Dim j As String
		Dim dateiname As String
		Dim dnr As Integer
		Dim I As Short
		Dim LogoLinks, LogoRechts, Vorsitzender, Wettkampfleiter, KaMel, OG, AG, AG2, Datum As String
		Dim SGNnameHtm, SpFehlerHtm, ZielverHtm1, ZielverHtm2 As String
		Dim SpZuteilungKn(17) As String
		Dim SpLandKn(17) As String
		Dim SpNameKn(17) As String
		Dim ZielverKn1, ZielverKn2 As String
		Dim oSel As Word.Range
		Dim oTable As Word.Table
		Dim X As Long
		Dim AutoStellung As String
		Dim SGNnameDatei, Stil, Titel As String
		
		
		' Values are read one by one in a fixed order: 5 header fields, 18 triples, 8 fields, 18
		' triples and then 2 fields. A shorter or differently ordered file shifts every later
		' value or ends in the error handler.
		dateiname = TempO & "\Profil\SProfil1.dat"
		On Error GoTo Err_SProfil2
		
		
		dnr = FreeFile
		FileOpen(dnr, dateiname, OpenMode.Input)
		Input(dnr, LogoLinks)
		Input(dnr, OG)
		Input(dnr, AG)
		Input(dnr, SGNnameHtm)
		Input(dnr, Datum)
		
		For I = 0 To 17
			Input(dnr, SpName(I))
			Input(dnr, SpZuteilung(I))
			Input(dnr, SpLand(I))
		Next I
		
		Input(dnr, Vorsitzender)
		Input(dnr, Wettkampfleiter)
		Input(dnr, ZielverHtm1)
		Input(dnr, ZielverHtm2)
		Input(dnr, SpFehlerHtm)
		Input(dnr, LogoRechts)
		Input(dnr, AG2)
		Input(dnr, KaMel)
		
		For I = 0 To 17
			Input(dnr, SpNameKn(I))
			Input(dnr, SpZuteilungKn(I))
			Input(dnr, SpLandKn(I))
		Next I
		
		Input(dnr, ZielverKn1)
		Input(dnr, ZielverKn2)
		FileClose(dnr)
		
		SGNnameDatei = SpNameHtm(SGNnameHtm)
		' j is the file name for either kind of save, made from a resource text and the name
		' derived from SGNnameHtm.
		j = res("691") & "_" & SGNnameDatei
		
		If Not NurDruck Then
			With FWarteDruck
				.Label1.Text = res("713")
				.Label2.Text = res("714") & ": " & SGNnameHtm
			End With
		Else
			With FWarteDruck
				.Label1.Text = res("715")
				.Label2.Text = res("714") & ": " & SGNnameHtm
			End With
		End If
		Aktiviere_FWarteDruck(1, 100)
		objWord = CreateObject("Word.Application")
		With objWord
			' The template is opened read-only, so each run starts from an unchanged copy and
			' needs SaveAs to keep the result.
			.Documents.Open(CurDir() & "\SProfil.docx", , True)
			.Documents.Item(CurDir() & "\SProfil.docx").Activate()
			
			Aktiviere_FWarteDruck(1, 100)
11: 
			' Shapes are addressed by their position in the template: 1 to 5 header, 6 to 23 and
			' 24 to 41 the two sets of 18 entries, 42 the table, and 43 to 47 footer and signature
			' boxes. Reordering shapes in the template misplaces every value.
			.ActiveDocument.Shapes.Item(42).Left = 101.0#
			.ActiveDocument.Shapes.Item(46).Top = 156.0#
			.ActiveDocument.Shapes.Item(47).Top = 219.0#
			
			oSel = .ActiveDocument.Shapes.Item(1).TextFrame.TextRange
			With oSel
				.Paragraphs.Item(1).Range.InsertBefore(LogoLinks)
			End With
			
			oSel = .ActiveDocument.Shapes.Item(2).TextFrame.TextRange
			With oSel
				' OG is trimmed to fit 338 points at Arial 11 before it goes into the first
				' paragraph of shape 2.
				.Paragraphs.Item(1).Range.InsertBefore(MaxText(340, OG, 11))
				.Paragraphs.Item(2).Range.InsertBefore(AG)
			End With
			
			oSel = .ActiveDocument.Shapes.Item(4).TextFrame.TextRange
			With oSel
				.Paragraphs.Item(1).Range.InsertBefore(SGNnameHtm)
			End With
			
			oSel = .ActiveDocument.Shapes.Item(5).TextFrame.TextRange
			With oSel
				.Paragraphs.Item(1).Range.InsertBefore(Datum)
				' The template's second paragraph is replaced by a new one with the caption at 10
				' pt. Paragraph 1 keeps its formatting and only gets the date put in front.
				.Paragraphs.Item(2).Range.Delete()
				.Paragraphs.Add()
				With .Paragraphs.Item(2).Range
					.Font.Size = 10
					.InsertBefore(res(1133)) 'Datum
				End With
			End With
			
			oSel = .ActiveDocument.Shapes.Item(46).TextFrame.TextRange
			With oSel
				.Paragraphs.Item(1).Range.InsertBefore(Vorsitzender)
			End With
			
			oSel = .ActiveDocument.Shapes.Item(47).TextFrame.TextRange
			With oSel
				.Paragraphs.Item(1).Range.InsertBefore(Wettkampfleiter)
			End With
			
			Aktiviere_FWarteDruck(40, 100)
			For I = 0 To 17
				oSel = .ActiveDocument.Shapes.Item(6 + I).TextFrame.TextRange
				With oSel
					' InsertBefore puts text ahead of any text already in the template paragraph
					' instead of replacing it.
					.Paragraphs.Item(1).Range.InsertBefore("PAR " & SpName(I))
					.Paragraphs.Item(2).Range.InsertBefore(SpZuteilung(I))
					.Paragraphs.Item(3).Range.InsertBefore(res("712") & "  " & SpLand(I))
				End With
			Next I
			
			oTable = .ActiveDocument.Shapes.Item(42).TextFrame.TextRange.Tables.Item(1)
			' The header cells are cleared before their new labels go in. The value cells only get
			' text put in front.
			oTable.Cell(1, 4).Range.Delete()
			oTable.Cell(1, 4).Range.InsertBefore("Total")
			oTable.Cell(2, 1).Range.Delete()
			oTable.Cell(2, 1).Range.InsertBefore(res("187"))
			oTable.Cell(3, 1).Range.Delete()
			oTable.Cell(3, 1).Range.InsertBefore(res("188"))
			oTable.Cell(4, 1).Range.Delete()
			oTable.Cell(4, 1).Range.InsertBefore(res("520"))
			oTable.Cell(1, 2).Range.InsertBefore(Vorsitzender)
			oTable.Cell(2, 2).Range.InsertBefore(ZielverHtm1)
			oTable.Cell(2, 3).Range.InsertBefore(ZielverHtm2)
			oTable.Cell(2, 4).Range.InsertBefore(SpFehlerHtm)
			oTable.Cell(1, 3).Range.InsertBefore(Wettkampfleiter)
			
			oTable.Cell(3, 2).Range.InsertBefore(LogoRechts)
			oTable.Cell(3, 3).Range.InsertBefore(AG2)
			oTable.Cell(3, 4).Range.InsertBefore(KaMel)
			
			
			Aktiviere_FWarteDruck(70, 100)
			For I = 0 To 17
				oSel = .ActiveDocument.Shapes.Item(24 + I).TextFrame.TextRange
				With oSel
					.Paragraphs.Item(1).Range.InsertBefore("PAR " & SpNameKn(I))
					.Paragraphs.Item(2).Range.InsertBefore(SpZuteilungKn(I))
					.Paragraphs.Item(3).Range.InsertBefore(res("712") & "  " & SpLandKn(I))  ' Country
				End With
			Next I
			
			Aktiviere_FWarteDruck(90, 100)
			oSel = .ActiveDocument.Shapes.Item(43).TextFrame.TextRange
			With oSel
				' The first paragraph of shape 43 is cleared and refilled with the signature
				' caption.
				.Paragraphs.Item(1).Range.Delete()
				.Paragraphs.Item(1).Range.InsertBefore(res("717")) 'Unterschrift Wettkampfleiter
			End With
			oSel = .ActiveDocument.Shapes.Item(44).TextFrame.TextRange
			With oSel
				.Paragraphs.Item(1).Range.InsertBefore(ZielverKn1)
				.Paragraphs.Item(2).Range.InsertBefore(ZielverKn2)
				' As in shape 5, the third paragraph is rebuilt so the caption gets Arial 10.
				.Paragraphs.Item(3).Range.Delete()
				.Paragraphs.Add()
				With .Paragraphs.Item(3).Range
					.Font.Name = "Arial"
					.Font.Size = 10
					.InsertBefore(res("716")) 'Datum/Ort
				End With
			End With
			
			oSel = .ActiveDocument.Shapes.Item(45).TextFrame.TextRange
			With oSel
				.Paragraphs.Item(1).Range.InsertBefore(EndeDokument1)
				.Paragraphs.Item(2).Range.InsertBefore(EndeDokument2)
			End With
			
			
10: 
			Aktiviere_FWarteDruck(100, 100)
			If NurDruck = True Then
				' Print mode saves in Word format under SpeicherPfad. It prints only the current
				' page, as often as copies says, and then calls Tod with the saved path.
				.ActiveDocument.SaveAs(FileName:=SpeicherPfad & j, FileFormat:=Word.WdSaveFormat.wdFormatDocument)
				' The name is read before Close, because the document can no longer be reached
				' afterwards.
				DocName = .ActiveDocument.Name
				.ActiveDocument.PrintOut(Range:=Word.WdPrintOutRange.wdPrintCurrentPage, Copies:=copies)
				.ActiveDocument.Close()
				Tod((SpeicherPfad & DocName))
			Else
				' The HTML goes to HTML_Pfad. With MitAnzeige, the saved page is opened in
				' WebBrowser1, the wait form is hidden and this form is shown modally, so the call
				' returns only when it closes.
				.ActiveDocument.SaveAs(FileName:=HTML_Pfad & j, FileFormat:=Word.WdSaveFormat.wdFormatHTML)
				DocName = .ActiveDocument.Name
				DocNameDruck = .ActiveDocument.Name
				.ActiveDocument.Close()
				If MitAnzeige = True Then
					DocNameDruck = DocName
					Eröffnet = False
					WebBrowser1.Navigate(HTML_Pfad & DocName)
					FStart.TopMost = False
					FWarteDruck.Hide()
					Me.ShowDialog()
				Else
					Eröffnet = False
				End If
			End If
		End With
		FWarteDruck.Close()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		Exit Sub
Err_SProfil2: 
		
		FWarteDruck.Close()
		' FileClose with no argument closes every open file, including SProfil1.dat when a read
		' failed.
		FileClose()
		' Eröffnet is set to False only in the HTML branch. Errors before that see whatever value
		' it already had.
		If Eröffnet Then
			AutoStellung = res("569") 'Error while printing! Please close open Word files
			' 16 is the critical-message style of MsgBox.
			Stil = 16
			Titel = "Master of Tournaments©"
			X = MsgBox(AutoStellung, Stil, Titel)
		Else
			Call Wordexists()
		End If
		
	End Sub
End Class
