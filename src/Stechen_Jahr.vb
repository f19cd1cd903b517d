' Walks the selected tournament dates of a year in the order set by Turnierreihenfolge, reads each
' date's rows from the Jahr table and acts on them according to FlagA. FlagA 3 and 4 count rounds
' per participant, 5 sums one player's per-hole gross scores, and 6 and 7 append that player's
' rounds to Dream.dat. The date file, the shared command and dataReader, and file numbers 1 and 3
' are used one after another, so the reader is closed before the next date's query runs. For FlagA
' 5 the sums are then written to XPL.dat and Einzel.dat as per-hole averages against the reference
' course par.
Partial Friend Class Stechen
	
	''' <summary>
	''' Results come back through the ByRef arguments and the files. Sp(i) is only incremented,
	''' never reset, so the caller supplies its starting counts. FlagA values other than 3 to 7 read
	''' the rows but change nothing.
	''' </summary>
	Sub HoleJahr(ByVal selectedRounds() As Integer, ByRef xPNr As Short, ByRef Einz() As Short, ByRef Su() As Short, ByRef SuR() As Short, ByRef SuP() As Short, ByRef Sp() As Short, ByRef Laufalt() As Short, ByRef Anzahl As Short, ByRef SpNa As String, ByRef GefNr As Short, ByRef FlagA As Short, ByRef IU As Single, ByRef IO As Single, ByRef Teilnehmerzahl As Short, ByRef Nummer() As Short, Optional ByVal List As System.Windows.Forms.ListBox = Nothing, Optional ByRef SpArtx As String = "", Optional ByVal Eclectic As String = "")
		Dim ConnP As Integer
		Dim FreiNr As Long
		Dim GesamtBrutto, GesamtBrutto9, GesamtNetto, GesamtNetto9 As Single
		Dim Differenz, Handi, Hcap As Single
		Dim Einzel As EinzelTyp
		Dim SpNumero As Short
		Dim DatumAnzahl As Short
		Dim Vor, PlatzPP As PlatzZuordnungsTyp
		Dim TuNr, i, StechenNummer, MaxLoch As Short
		Dim Spieler, Handis As Boolean
		Dim Anz, Anz2 As Integer
		Dim Bruttop, Nettop, Bruttop9, Nettop9 As Short
		Dim Platz As PlatzZuordnungsTyp
		Dim direktpar As Single
		Dim BrP, NetP As Short
		Dim i9Min, b9Min As Integer
		Dim k, n, Loch9, LochNr As Integer
		Dim zehn, zehn2, RundenAnz As Integer
		Dim Brutto() As Short
		Dim Netto() As Short
		Dim Par() As Short
		Dim HandiLoch() As Short
		Dim PlatzNr() As Integer
		Dim AltesDatei As String
		Dim Dates As DatumTyp
		Dim dummy As String
		Dim Platzierung(Teilnehmerzahl) As Short
		Dim Halfway(17) As Short
		Dim allPars(18) As Short
		
		' HitNr has one slot per record of the date file, plus slot 0, which is not read. For
		' example, a 1200-byte file with 40-byte records gives indices 0 to 30.
		Dim HitNr(CInt(FileLen("Datum." & File) / Len(Dates))) As Short
		AltesDatei = "Dream.dat"
		' Called on Dream.dat before cases 6 and 7 append records to it.
		Tod(AltesDatei)
		Turnierreihenfolge("Datum." & File, HitNr, selectedRounds)
		ErzeugeRangPkt(allPars)
		FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(Dates))
		TuNr = 0
		Anzahl = 0
		StechenNummer = 0
		' Date records are read in the order listed in HitNr, and the first zero entry ends the
		' list.
		For DatumAnzahl = 1 To CShort(LOF(1) / Len(Dates))
			
			If HitNr(DatumAnzahl) = 0 Then Exit For
			FileGet(1, Dates, HitNr(DatumAnzahl))
			
			' FileNr is compared with Val(File), the numeric value of the date file's suffix.
			command.CommandText = "Select * from Jahr where FileNr = " & Val(File) & " and TurnierNr = " & Dates.TurnierNr & ""
			
			dataReader = command.ExecuteReader()
			
			While dataReader.Read()
				Select Case FlagA
					Case 3
						If dataReader.Item("NR") > 0 And dataReader.Item("NR") < 5000 And dataReader.Item("TurnierNr") = Dates.TurnierNr Then
							
							' When no Nummer matches, i ends at Teilnehmerzahl + 1, and the test
							' two lines down then skips the count.
							For i = 1 To Teilnehmerzahl
								If Nummer(i) = dataReader.Item("NR") Then Exit For
							Next i
							' Vor is passed here, and case 6 later reads Farbe from it.
							HolePlatzFile(Dates.TurnierNr, dataReader.Item("PNr"), Vor)
							If SpeziPlatz2(Dates.TurnierNr, dataReader.Item("PNr"), List, Platz) And i <= Teilnehmerzahl Then Sp(i) = Sp(i) + 1
						End If
					Case 4
						If dataReader.Item("NR") > 0 And dataReader.Item("NR") < 5000 And dataReader.Item("TurnierNr") = Dates.TurnierNr Then
							' Unlike case 3, every round of a listed player is counted, whatever
							' the course.
							For i = 1 To Teilnehmerzahl
								If Nummer(i) = dataReader.Item("NR") Then
									Sp(i) = Sp(i) + 1
									Exit For
								End If
							Next i
						End If
					Case 5
						If (GefNr = dataReader.Item("NR")) And (dataReader.Item("TurnierNr") = Dates.TurnierNr) And (Not Dates.Resultonly) Then
							If SpeziPlatz2(Dates.TurnierNr, dataReader.Item("PNr"), List, Platz) And dataReader.Item("Status") = 0 Then
								' Par is redimensioned for each row, so the handicap strokes are
								' recomputed for every round.
								ReDim Par(17)
								ReDim PlatzNr(1)
								FreiNr = FreeFile()
								' Only record 1 of PP.dat is read. It is the reference course
								' against whose nines the played nines are matched.
								FileOpen(FreiNr, "PP.dat", OpenMode.Random, , , Len(PlatzPP))
								FileGet(FreiNr, PlatzPP, 1)
								FileClose(FreiNr)
								If dataReader.Item("NR") >= 5000 Then
									Handi = Bereinige_ProStamm(dataReader.Item("Stamm"))
								Else
									Handi = Bereinige_ProStamm(dataReader.Item("TeamHandi_0"))
								End If
								SpNumero = 1
								Handis = True
								StechenNummer = StechenNummer + 1
								' Platz.NR(0) and NR(9) identify the played front and back nine.
								' The loop over k walks the reference halves and the loop over n
								' walks the played halves. If reference Laenge(1) equals NR(0),
								' the played front nine (i9Min 0) feeds reference holes 9 to 17
								' (b9Min 9).
								PlatzNr(0) = Platz.NR(0)
								PlatzNr(1) = Platz.NR(9)
								For k = 0 To 1
									Dim Spieler9 As Boolean = False
									ReDim Brutto(8)
									ReDim Netto(8)
									Dim Nine1 As Boolean = False
									Dim Nine2 As Boolean = False
									For n = 0 To 1
										If PlatzPP.Laenge(k) = PlatzNr(n) Then
											Spieler9 = True
											Select Case k
												Case 0
													Nine1 = True : b9Min = 0
												Case 1
													Nine2 = True : b9Min = 9
											End Select
											Select Case n
												Case 0
													i9Min = 0
												Case 1
													i9Min = 9
											End Select
											Exit For
										End If
									Next n
									If Spieler9 Then
										BrP = 0
										NetP = 0
										For Loch9 = 0 To 8
											' A nonzero ShortHoles entry leaves the whole Select
											' for this row. The remaining holes, that nine's
											' totals and Hcap are then not added.
											If Not Dates.ShortHoles(Loch9 + i9Min) = 0 Then Exit Select
											LochNr = Loch9 + i9Min
											' A gross of zero means no score was entered, so par
											' plus handicap strokes plus two is used instead. For
											' example, par 4 with one stroke gives gross 7 and net
											' 6. Handicap is called at most once per row.
											If dataReader.Item("Brutto_" & CStr(LochNr)) = 0 Then
												If Handis Then
													Handis = False
													Handicap(Handi, Platz.Vor, Par)
												End If
												Brutto(Loch9) = Platz.Par(LochNr) + Par(LochNr) + 2
												Netto(Loch9) = Brutto(Loch9) - Par(LochNr)
											Else
												Brutto(Loch9) = dataReader.Item("Brutto_" & LochNr)
												Netto(Loch9) = dataReader.Item("Netto_" & LochNr)
											End If
											Halfway(Loch9 + b9Min) = Halfway(Loch9 + b9Min) + Brutto(Loch9)
											NetP = NetP + Netto(Loch9)
											BrP = BrP + Brutto(Loch9)
										Next Loch9
										' Nine1 marks the reference front nine. Anz and Anz2 count
										' the nines summed into each half and become the divisors
										' for the averages.
										If Nine1 Then
											Bruttop = BrP
											GesamtBrutto = GesamtBrutto + Bruttop
											Nettop = NetP
											GesamtNetto = GesamtNetto + Nettop
											Anz = Anz + 1
										Else
											Bruttop9 = BrP
											GesamtBrutto9 = GesamtBrutto9 + Bruttop9
											Nettop9 = NetP
											GesamtNetto9 = GesamtNetto9 + Nettop9
											Anz2 = Anz2 + 1
										End If
									End If
								Next k
								' Sums the handicaps of the counted rounds, which are written
								' unchanged to Einzel.dat.
								Hcap = IIf(dataReader.Item("NR") >= 5000, Hcap + dataReader.Item("Stamm"), Hcap + dataReader.Item("TeamHandi_0"))
							End If
						End If
					Case 6
						If (GefNr = dataReader.Item("NR")) And (dataReader.Item("TurnierNr") = Dates.TurnierNr) And (Not Dates.Resultonly) Then
							' zehn is the last hole index: 8 for a nine-hole tournament, 17
							' otherwise.
							zehn = IIf(Dates._9Lochturnier, 8, 17)
							FileOpen(3, "Dream.dat", OpenMode.Random, , , Len(Einzel))
							' MaxLoch is the current record count, so the FilePut at MaxLoch + 1
							' appends a record.
							MaxLoch = CShort(LOF(3) / Len(Einzel))
							ReDim Einzel.Netto(17)
							ReDim Einzel.Brutto(17)
							ReDim Einzel.TeamNr(3)
							Einzel.Turnier = Dates.Turnier
							Einzel.Turnierart = Dates.Turnierart
							Einzel.TurnierNr = Dates.TurnierNr
							Einzel.SpNr = dataReader.Item("NR")
							Einzel.Farbe = Vor.Farbe
							Einzel.PNr = dataReader.Item("PNr")
							Einzel.Datum = Dates.Datum
							Einzel.SpArt = IIf(SpArtx <> "", SpArtx, dataReader.Item("SpArt"))
							Einzel.GesBrutto = dataReader.Item("GesBrutto")
							Einzel.GesNetto = dataReader.Item("GesNettostamm")
							Einzel.GesPktBrutto = dataReader.Item("GesPktBrutto")
							Einzel.GesPktNetto = dataReader.Item("GesPktNetto")
							Einzel.Status = dataReader.Item("Status")
							Einzel.Stamm = dataReader.Item("Stamm")
							If dataReader.Item("NR") >= 5000 Then Einzel.Handi = dataReader.Item("Stamm") Else Einzel.Handi = dataReader.Item("TeamHandi_0")
							ReDim HandiLoch(17)
							ReDim Brutto(17)
							ReDim Netto(17)
							Handis = True
							For i = 0 To zehn
								Brutto(i) = dataReader.Item("Brutto_" & i)
								Netto(i) = dataReader.Item("Netto_" & i)
								' A missing hole is filled only when it is not a short hole and
								' Eclectic is empty. Otherwise its zero scores are stored.
								If Brutto(i) = 0 And Dates.ShortHoles(i) = 0 And Eclectic = "" Then
									If Handis Then
										Handis = False
										HolePlatzFile(Dates.TurnierNr, dataReader.Item("PNr"), Vor)
										If dataReader.Item("NR") >= 5000 Then Handi = Bereinige_ProStamm(dataReader.Item("Stamm")) Else Handi = Bereinige_ProStamm(dataReader.Item("TeamHandi_0"))
										Handicap(Handi, Vor.Vor, HandiLoch)
									End If
									Brutto(i) = Vor.Par(i) + HandiLoch(i) + 2
									Netto(i) = Brutto(i) - HandiLoch(i)
								End If
								Einzel.Brutto(i) = Brutto(i)
								Einzel.Netto(i) = Netto(i)
							Next i
							For i = 0 To 3
								Einzel.TeamNr(i) = dataReader.Item("TeamNr_" & i)
							Next i
							FilePut(3, Einzel, MaxLoch + 1)
							FileClose(3)
						End If
					Case 7
						If (GefNr = dataReader.Item("NR")) And (dataReader.Item("TurnierNr") = Dates.TurnierNr) And (Not Dates.Resultonly) Then
							' Unlike case 6, the row's scores are copied without filling missing
							' holes, and SpArt always comes from the row.
							zehn2 = IIf(Dates._9Lochturnier, 8, 17)
							FileOpen(3, "Dream.dat", OpenMode.Random, , , Len(Einzel))
							MaxLoch = CShort(LOF(3) / Len(Einzel))
							ReDim Einzel.Netto(17)
							ReDim Einzel.Brutto(17)
							ReDim Einzel.TeamNr(3)
							Einzel.Turnier = Dates.Turnier
							Einzel.Turnierart = Dates.Turnierart
							Einzel.TurnierNr = Dates.TurnierNr
							Einzel.SpNr = dataReader.Item("NR")
							Einzel.Farbe = Vor.Farbe
							Einzel.PNr = dataReader.Item("PNr")
							Einzel.Datum = Dates.Datum
							Einzel.SpArt = dataReader.Item("SpArt")
							Einzel.GesBrutto = dataReader.Item("GesBrutto")
							Einzel.GesNetto = dataReader.Item("GesNettostamm")
							Einzel.GesPktBrutto = dataReader.Item("GesPktBrutto")
							Einzel.GesPktNetto = dataReader.Item("GesPktNetto")
							Einzel.Status = dataReader.Item("Status")
							Einzel.Stamm = dataReader.Item("Stamm")
							If dataReader.Item("NR") >= 5000 Then Einzel.Handi = dataReader.Item("Stamm") Else Einzel.Handi = dataReader.Item("TeamHandi_0")
							ReDim Brutto(17)
							ReDim Netto(17)
							Handis = True
							For i = 0 To zehn2
								Einzel.Brutto(i) = dataReader.Item("Brutto_" & i)
								Einzel.Netto(i) = dataReader.Item("Netto_" & i)
							Next i
							For i = 0 To 3
								Einzel.TeamNr(i) = dataReader.Item("TeamNr_" & i)
							Next i
							FilePut(3, Einzel, MaxLoch + 1)
							FileClose(3)
						End If
				End Select
			End While
			dataReader.Close()
		Next DatumAnzahl
		' FileClose with no arguments closes every open file number, including the date file on
		' number 1.
		FileClose()
		If FlagA = 5 Then
			AltesDatei = "XPL.dat"
			Tod(AltesDatei)
			ConnP = FreeFile()
			' Stores the course as it stood after the last row processed.
			FileOpen(ConnP, "XPL.dat", OpenMode.Random, , , Len(Platz))
			FilePut(ConnP, Platz, 1)
			FileClose(ConnP)
			dummy = Plätze(List)
			AltesDatei = "Einzel.dat"
			Tod(AltesDatei)
			FileOpen(1, "Einzel.dat", OpenMode.Output)
			' The field order of this header line is fixed, and the 18 per-hole lines follow it.
			WriteLine(1, Spieler, "", "", "", dummy, SpNa, GefNr, SpNumero, xPNr, StechenNummer, Hcap, GesamtBrutto, GesamtBrutto9, Anz, GesamtNetto, GesamtNetto9, Anz2)
			If StechenNummer > 0 Then
				For i = 0 To 17
					' Holes 0 to 8 divide by Anz and holes 9 to 17 by Anz2. For example, a Halfway
					' sum of 45 over 10 nines gives 4.5, and against par 4 the Differenz is 0.5.
					RundenAnz = IIf(i <= 8, Anz, Anz2)
					If RundenAnz > 0 Then
						direktpar = Halfway(i) / RundenAnz
						Differenz = direktpar - PlatzPP.Par(i)
					Else
						direktpar = 0
						Differenz = 0
					End If
					WriteLine(1, direktpar, Differenz)
				Next i
			End If
			FileClose(1)
		End If
	End Sub
End Class
