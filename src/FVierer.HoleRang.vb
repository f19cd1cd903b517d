Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FVierer
	Inherits System.Windows.Forms.Form
	'Holt die Mannschaftsergebnisse
	Private Sub HoleRang_Einzel_Mannschaft(ByRef crAusgleichAktuell As Boolean, ByRef a As String, ByRef SpArt As String, ByRef AnzahlMannschaft As Short, ByRef AnzahlEinzel() As Short, ByRef EinzelErgebnis(,) As Single, ByRef GesErgebnis() As Single, ByRef crResult(,) As Single, ByRef GescrResult() As Single, ByRef Laufalt() As Short, ByVal Mannschaftsname() As String, ByRef MannschaftNr() As Short)
		
		' The Stechen instance only supplies Multi.Multi(SpArt), the factor by which every
		' placeholder value below is scaled.
		Dim Multi As New Stechen
		Dim Datum As DatumTyp
		
		Dim Spiel As Rangtyp
		Dim ML As Short
		Dim ML1 As MannschaftTyp
		
		Dim y As Short
		Dim MlF() As Single
		Dim ML2F() As Single
		Dim EinzelF() As Single
		Dim Einzel2F() As Single
		Dim NettoF() As Single
		Dim Index() As Short
		Dim IndexF() As Single
		Dim Mannschaft As Short
		
		Dim IndexD As Integer
		Dim AusgleichAktiv As Boolean
		Dim M2 As Short
		Dim j As Short
		Dim M1 As Short
		Dim M As Short
		Dim A1 As Boolean
		Dim ENr As Short
		Dim Gewertet As Short
		Dim cr As Short
		
		'Öffnen der Spieldateien
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
		FileGet(1, Datum, 1)
		FileClose(1)
		
		FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(Spiel))
		' y is the number of player records; file 1 stays open through the whole team loop because
		' each team rescans all of Spiel.dat.
		y = LOF(1) / Len(Spiel)
		
		
		' FreeFile is taken while file 1 is open, so ENr cannot clash with the Spiel.dat handle.
		ENr = FreeFile
		FileOpen(ENr, "Mannschaft." & File, OpenMode.Random, , , Len(ML1))
		
		AnzahlMannschaft = 0
		For Mannschaft = 1 To LOF(ENr) / Len(ML1)
			
			FileGet(ENr, ML1, Mannschaft)
			' Only teams of the current tournament get a slot, and AnzahlMannschaft is that slot's
			' index.
			If ML1.TurnierNr = TurnAktuellNr Then
				AnzahlMannschaft = AnzahlMannschaft + 1
				ReDim Preserve MlF(AnzahlMannschaft)
				ReDim Preserve ML2F(AnzahlMannschaft)
				Laufalt(AnzahlMannschaft) = AnzahlMannschaft
				Mannschaftsname(AnzahlMannschaft) = RTrim(ML1.Mannschaftsname)
				AusgleichAktiv = False
				
				For j = 1 To y
					FileGet(1, Spiel, j)
					' SpArt is copied only while team record 1 is processed, and only if that team
					' belongs to the current tournament, so it ends as the game type of the last
					' Spiel.dat record.
					If Mannschaft = 1 Then
						SpArt = Spiel.SpArt
					End If
					' A player belongs to the team when his MannNr matches and his NR is positive;
					' AusgleichAktiv records that the team has at least one such player.
					If Spiel.MannNr = ML1.MannNR And Spiel.NR > 0 Then
						
						AusgleichAktiv = True
						ReDim Preserve AnzahlEinzel(AnzahlMannschaft)
						AnzahlEinzel(AnzahlMannschaft) = AnzahlEinzel(AnzahlMannschaft) + 1
						' For status 0, when a equals res("187"), the GesBrutto or GesPktBrutto
						' value is kept in step with CrErgebnis; otherwise only the net value is
						' kept.
						If Spiel.Status = 0 Then
							If a = res("187") Then
								ReDim Preserve EinzelF(AnzahlEinzel(AnzahlMannschaft))
								ReDim Preserve Einzel2F(AnzahlEinzel(AnzahlMannschaft))
								EinzelF(AnzahlEinzel(AnzahlMannschaft)) = IIf(Spiel.SpArt = "Z", Spiel.GesBrutto, Spiel.GesPktBrutto)
								Einzel2F(AnzahlEinzel(AnzahlMannschaft)) = Spiel.CrErgebnis
							Else
								
								ReDim Preserve NettoF(AnzahlEinzel(AnzahlMannschaft))
								NettoF(AnzahlEinzel(AnzahlMannschaft)) = IIf(Spiel.SpArt = "Z", Spiel.GesNettostamm, Spiel.GesPktNetto)
							End If
						Else
							' Statuses 1, 2 and 3 store 10000, 10100 or 10200 times the factor,
							' which the absolute-value test below catches; any other status leaves
							' 0.
							ReDim Preserve EinzelF(AnzahlEinzel(AnzahlMannschaft))
							ReDim Preserve Einzel2F(AnzahlEinzel(AnzahlMannschaft))
							If a = res("187") Then
								Select Case Spiel.Status
									Case 3
										EinzelF(AnzahlEinzel(AnzahlMannschaft)) = 10200 * Multi.Multi(Spiel.SpArt)
										Einzel2F(AnzahlEinzel(AnzahlMannschaft)) = 10200 * Multi.Multi(Spiel.SpArt)
									Case 1
										EinzelF(AnzahlEinzel(AnzahlMannschaft)) = 10000 * Multi.Multi(Spiel.SpArt)
										Einzel2F(AnzahlEinzel(AnzahlMannschaft)) = 10000 * Multi.Multi(Spiel.SpArt)
									Case 2
										EinzelF(AnzahlEinzel(AnzahlMannschaft)) = 10100 * Multi.Multi(Spiel.SpArt)
										Einzel2F(AnzahlEinzel(AnzahlMannschaft)) = 10100 * Multi.Multi(Spiel.SpArt)
								End Select
							Else
								
								ReDim Preserve NettoF(AnzahlEinzel(AnzahlMannschaft))
								Select Case Spiel.Status
									Case 3
										NettoF(AnzahlEinzel(AnzahlMannschaft)) = 10200 * Multi.Multi(Spiel.SpArt)
									Case 1
										NettoF(AnzahlEinzel(AnzahlMannschaft)) = 10000 * Multi.Multi(Spiel.SpArt)
									Case 2
										NettoF(AnzahlEinzel(AnzahlMannschaft)) = 10100 * Multi.Multi(Spiel.SpArt)
								End Select
								
							End If
						End If
						
					End If
					
				Next j
				
				If AusgleichAktiv Then
					ReDim Index(AnzahlEinzel(AnzahlMannschaft))
					ReDim IndexF(AnzahlEinzel(AnzahlMannschaft))
					If a = res("187") Then
						If crAusgleichAktuell Then
							M = 1
							' Sorts by the CrErgebnis values, then applies the same Index order to
							' EinzelF so the two arrays stay paired.
							Sortiere_SingleM(M, AnzahlEinzel(AnzahlMannschaft), Einzel2F, Index, Multi.Multi(Spiel.SpArt))
							For IndexD = 1 To AnzahlEinzel(AnzahlMannschaft)
								IndexF(IndexD) = EinzelF(Index(IndexD))
							Next IndexD
							EinzelF = IndexF
							
						Else
							M = 1
							' Mirror case: EinzelF is sorted, and Einzel2F follows through Index.
							Sortiere_SingleM(M, AnzahlEinzel(AnzahlMannschaft), EinzelF, Index, Multi.Multi(Spiel.SpArt))
							For IndexD = 1 To AnzahlEinzel(AnzahlMannschaft)
								IndexF(IndexD) = Einzel2F(Index(IndexD))
							Next IndexD
							Einzel2F = IndexF
						End If
						
						' Row AnzahlMannschaft of EinzelErgebnis and crResult receives the sorted
						' player values in columns 1 to the team's player count.
						For M1 = 1 To AnzahlEinzel(AnzahlMannschaft)
							EinzelErgebnis(AnzahlMannschaft, M1) = EinzelF(M1)
							crResult(AnzahlMannschaft, M1) = Einzel2F(M1)
						Next M1
						
						MlF(AnzahlMannschaft) = ML1.GesBrutto
						ML2F(AnzahlMannschaft) = ML1.crErgebnis
					Else
						M = 1
						Sortiere_SingleM(M, AnzahlEinzel(AnzahlMannschaft), NettoF, Index, Multi.Multi(Spiel.SpArt))
						For M2 = 1 To AnzahlEinzel(AnzahlMannschaft)
							EinzelErgebnis(AnzahlMannschaft, M2) = NettoF(M2)
						Next M2
						MlF(AnzahlMannschaft) = ML1.GesNettostamm
					End If
					' ML is the number of leading results checked, MannGrösse minus MannStreich or
					' fewer if the team is smaller; e.g. with size 6 and strike 2, a team of 5
					' gives 4 and a team of 3 gives 3.
					If AnzahlEinzel(AnzahlMannschaft) >= Datum.MannGrösse - Datum.MannStreich Then
						ML = Datum.MannGrösse - Datum.MannStreich
					Else
						' Laufalt(AnzahlMannschaft) still equals AnzahlMannschaft here, so this
						' reads the current team's own count.
						ML = AnzahlEinzel(Laufalt(AnzahlMannschaft))
					End If
					A1 = False
					Gewertet = 0
					' Counts the checked results that are real scores; an absolute value of 10000
					' or more is a placeholder and marks the team.
					For cr = 1 To ML
						If crAusgleichAktuell Then
							
							If Math.Abs(crResult(AnzahlMannschaft, cr)) >= 10000 Then
								A1 = True
							Else
								Gewertet = Gewertet + 1
							End If
							
						Else
							If Math.Abs(EinzelErgebnis(AnzahlMannschaft, cr)) >= 10000 Then
								A1 = True
							Else
								Gewertet = Gewertet + 1
							End If
						End If
					Next cr
					'mannschwertung
					If Gewertet < Datum.MannGrösse - Datum.MannStreich And Spiel.SpArt <> "S" Then
						' Too few real scores also mark the team unless SpArt is "S"; e.g. size 4
						' with strike 1 needs 3, and checked results 70, 72, 10000 give Gewertet
						' 2, so the team is marked.
						A1 = True
					End If
					If A1 = True Then
						
						' A marked team's two totals are overwritten with 10100 times the factor,
						' replacing the values taken from the team record.
						MlF(AnzahlMannschaft) = 10100 * Multi.Multi(Spiel.SpArt)
						ML2F(AnzahlMannschaft) = 10100 * Multi.Multi(Spiel.SpArt)
					End If
				Else
					' A team with no matching player gets count 1 and 10200 times the factor as
					' both totals.
					ReDim Preserve AnzahlEinzel(AnzahlMannschaft)
					AnzahlEinzel(AnzahlMannschaft) = AnzahlEinzel(AnzahlMannschaft) + 1
					MlF(AnzahlMannschaft) = 10200 * Multi.Multi(Spiel.SpArt)
					ML2F(AnzahlMannschaft) = 10200 * Multi.Multi(Spiel.SpArt)
				End If
				MannschaftNr(AnzahlMannschaft) = ML1.MannNR
				
			End If
			
		Next Mannschaft
		FileClose(1)
		FileClose(ENr)
		' Teams are ranked by ML2F only when a equals res("187") and crAusgleichAktuell is set,
		' otherwise by MlF; the factor comes from the last Spiel record read.
		If a = res("187") And crAusgleichAktuell Then
			M = 1
			Sortiere_SingleM(M, AnzahlMannschaft, ML2F, Laufalt, Multi.Multi(Spiel.SpArt))
		Else
			M = 1
			Sortiere_SingleM(M, AnzahlMannschaft, MlF, Laufalt, Multi.Multi(Spiel.SpArt))
		End If
		For Mannschaft = 1 To AnzahlMannschaft
			' Both totals are copied per team slot into the output arrays.
			GesErgebnis(Mannschaft) = MlF(Mannschaft)
			GescrResult(Mannschaft) = ML2F(Mannschaft)
		Next Mannschaft
		
		Multi = Nothing
	End Sub
	
	
	Private Sub HoleRang_Vierer(ByRef Anzahl As Short, ByRef Turnierart As Short, ByRef ProAm(,) As Short, ByRef a As String, ByRef Status() As Short, ByRef AK() As Short, ByRef Laufalt() As Short, ByRef SpNr(,) As Short, ByRef SpHandi(,) As Single, ByRef TeamHandi() As Single, ByRef Rgpkt() As Short, ByRef Nummer() As Short, ByRef ErgebnisNetto() As Single, ByRef Ergebnisbrutto() As Single)
		
		Dim Datum As DatumTyp
		
		Dim Spiel As Rangtyp
		Dim Spieler As Rangtyp
		
		Dim i As Short
		Dim j As Short
		Dim k As Short
		Dim n As Short
		Dim DNr As Integer
		Dim Spielername As String
		Dim Handi As Single
		
		'Öffnen der Spieldateien
		DNr = FreeFile
		FileOpen(DNr, "Datum.dat", OpenMode.Random, , , Len(Datum))
		FileGet(DNr, Datum, 1)
		FileClose(DNr)
		
		' DNr is reused for Spiel.dat once Datum.dat has been closed.
		FileOpen(DNr, "Spiel.dat", OpenMode.Random, , , Len(Spiel))
		k = LOF(DNr) / Len(Spiel)
		Anzahl = 0
		For i = 1 To k
			FileGet(DNr, Spiel, i)
			' Each record accepted by Prüfe becomes entry Anzahl.
			If Prüfe(Spiel.NR, Spiel.SpArt, Turnierart, Spiel.Geschlecht, Spiel.AlterKlasse, Spiel.NettoKlasse, Spiel.Pro, Spiel.PNr, Datum.Mannschaft, Spiel.MannNr) Then
				Anzahl = Anzahl + 1
				Laufalt(Anzahl) = Anzahl
				For j = 0 To 3
					SpNr(j, Anzahl) = Spiel.TeamNr(j)
					' For Turnierart 6, or Datum.Turnierart 1 or 8, a member's handicap is the
					' Stamm of his own Spiel.dat record, or else the Handi set through NameVonNr,
					' and ProAm keeps the team's TeamHandi entry; otherwise SpHandi takes
					' TeamHandi directly and ProAm is left unchanged.
					If (Turnierart = 6 Or Datum.Turnierart = 1 Or Datum.Turnierart = 8) And SpNr(j, Anzahl) > 0 Then
						For n = 1 To k
							' Reading by explicit record number keeps this inner scan from
							' disturbing the outer loop, which fetches record i itself, and
							' reading into Spieler leaves Spiel intact.
							FileGet(DNr, Spieler, n)
							If Spieler.NR = SpNr(j, Anzahl) Then
								SpHandi(j, Anzahl) = Spieler.Stamm
								GoTo test
							End If
						Next n
						Spielername = NameVonNr(SpNr(j, Anzahl), Nothing, Handi, 0, False, 0, True)
						SpHandi(j, Anzahl) = Handi
' Reached both after a match in Spiel.dat and after the NameVonNr fallback.
test: 
						ProAm(j, Anzahl) = Spiel.TeamHandi(j)
					Else
						SpHandi(j, Anzahl) = Spiel.TeamHandi(j)
					End If
				Next j
				
				Nummer(Anzahl) = Spiel.NR
				TeamHandi(Anzahl) = Spiel.Stamm
				Status(Anzahl) = Spiel.Status
				AK(Anzahl) = Spiel.AK
				' When SpArt is "Z", the GesNettostamm and GesBrutto fields are taken, otherwise
				' the GesPkt fields.
				ErgebnisNetto(Anzahl) = IIf(SpArt = "Z", Spiel.GesNettostamm, Spiel.GesPktNetto)
				Ergebnisbrutto(Anzahl) = IIf(SpArt = "Z", Spiel.GesBrutto, Spiel.GesPktBrutto)
				
				' Rgpkt takes RangBruttoSpArt when a equals res("187"), otherwise RangNettoSpArt.
				If a = res("187") Then
					Rgpkt(Anzahl) = Spiel.RangBruttoSpArt
				Else
					Rgpkt(Anzahl) = Spiel.RangNettoSpArt
				End If
			End If
		Next i
		FileClose(DNr)
		
	End Sub
End Class
