' Declares the data records the rest of the program passes around, named for players, flights,
' teams, courses, settings, rankings and prizes, plus a few stateless formatting helpers and a
' lazily created resource manager. Most records combine fixed-width strings with fixed-bound
' arrays, so every record has the same shape whatever it holds. The array fields start as Nothing,
' and the owning structure's Initialize must run before any element is read or written. Vorz and
' DatumZeit turn numbers and dates into text, MaxLabel shortens text to fit a pixel width on a
' form, and VersNr reads the running assembly's version. The only shared state is in the resource
' module: one cached ResourceManager and an optional culture.
Option Strict Off
Option Explicit On
Imports System.Reflection
Imports VB = Microsoft.VisualBasic
Partial Module MODULE1
	''' <summary>
	''' Every string field here has a fixed width: the VB file functions read and write exactly the
	''' declared number of characters, padding short values and cutting long ones, and interop
	''' marshals each as an inline buffer of that size. The record holds four winner lines and five
	''' scoring lines of 80 characters each.
	''' </summary>
	Structure SiegerHTMLType
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public Titel As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public SiegerZeile_0 As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public SiegerZeile_1 As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public SiegerZeile_2 As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public SiegerZeile_3 As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public WertungZeile_0 As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public WertungZeile_1 As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public WertungZeile_2 As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public WertungZeile_3 As String
		<VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public WertungZeile_4 As String
		<VBFixedString(15), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=15)> Public Gewinner As String
		<VBFixedString(60), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=60)> Public NameSieger As String
		<VBFixedString(4), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=4)> Public SpVg As String
		<VBFixedString(4), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=4)> Public Hcp As String
		<VBFixedString(6), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=6)> Public Brutto As String
		<VBFixedString(6), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=6)> Public Ergebnis As String
		<VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=8)> Public Stechen_Renamed As String
		Public SiegerNr As Short
		Public Zahlsieger As Short
		Public PreisNr As Short
		Public TeamNr As Short
		Public Sieg As Integer
	End Structure
	Public Structure PreisTyp
		Public TurnierNr As Short
		Public BruttovorNetto As Boolean
		Public Anzahl As Short
		Public Klasse As Short
		Public Geschlecht As Short
		Public Spielgroup As Short
		''' <summary>
		''' The class lists are stored as fixed-width text, not arrays, so anything longer than 40
		''' or 30 characters is cut when it goes through the VB file functions.
		''' </summary>
		<VBFixedString(40), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=40)> Public Altersklassen As String
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public NettoKlassen As String
		Public Plazierung As Integer
		Public Dionys As Boolean
	End Structure
	''' <summary>
	''' Two teams are held side by side: MannNR1 with Mannschaftsname1 and Ergebnis1, and MannNR2
	''' with Mannschaftsname2 and Ergebnis2. The results are 10-character text, not numbers.
	''' </summary>
	Public Structure LochMannschaftTyp
		Public File As Short
		Public TurnierNr As Short
		Public LaufNr As Short
		Public MannNR1 As Short
		Public MannNR2 As Short
		Public StartNr As Short
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public MannschaftAB As String
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Mannschaftsname1 As String
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Mannschaftsname2 As String
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Mannschaftsname As String
		<VBFixedString(10), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=10)> Public Ergebnis1 As String
		<VBFixedString(10), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=10)> Public Ergebnis2 As String
		Public MannNr As Short
		Public Startreihe As Short
		Public StV As Single
		Public SpV As Single
		<VBFixedString(10), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=10)> Public TSpV As String
	End Structure
	''' <summary>
	''' Holds only value fields, so unlike the array-bearing records it can be used as soon as it is
	''' declared, with no Initialize call.
	''' </summary>
	Public Structure MannFlightTyp
		Public TurnierNr As Short
		Public MannNR As Short
		Public TeamNr As Short
		Public Lauf As Short
	End Structure
	Public Structure MannschaftTyp
		Public File As Short
		Public TurnierNr As Short
		Public MannNR As Short
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Mannschaftsname As String
		Public GesBrutto As Short
		Public GesNettostamm As Single
		Public crErgebnis As Single
	End Structure
	Public Structure StammvorgabeTyp
		Public Stamm1 As Short
		Public Stamm2 As Short
		Public Diff As Single
		Public Nr As Integer
		Public sex As Short
		<VBFixedString(40), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=40)> Public SpName As String
	End Structure
	Public Structure StVorgabeTyp
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Name As String
		Public SpNr As Short
		Public Stamm As Single
	End Structure
	Public Structure SiegerTyp
		Public TeamNr As Short
		Public PNr As Short
		Public Stamm As Single
		Public GesStamm As Single
		Public Status As Short
		Public Rang As Short
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt As String
		<VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public Wertung As String
	End Structure
	Public Structure SpielerTyp
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Name As String
		Public NR As Short
		Public Geschlecht As Short
		Public Stamm As Single
		Public Pro As Boolean
		Public Alter As Short
		Public Jahrgang As Integer
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Club As String
		Public LastUpdate As Date
		Public TurnierNr As Short
	End Structure
	''' <summary>
	''' Four 32-bit Integers in left, top, right, bottom order, the layout Win32 rectangle calls
	''' expect. Left_Renamed and Right_Renamed keep that field order.
	''' </summary>
	Public Structure RECT
		Public Left_Renamed As Integer
		Public Top As Integer
		Public Right_Renamed As Integer
		Public Bottom As Integer
	End Structure
	Public Structure POINTAPI
		Public X As Integer
		Public Y As Integer
	End Structure
	''' <summary>
	''' Dim inside a Structure declares Public fields, so these three are as accessible as the
	''' Public fields in the other records.
	''' </summary>
	Public Structure SECURITY_ATTRIBUTES
		Dim nLength As Integer
		Dim lpSecurityDescriptor As Integer
		Dim bInheritHandle As Integer
	End Structure
	Public Structure SHFILEOPSTRUCT
		Dim hwnd As Integer
		Dim wFunc As Integer
		Dim pFrom As String
		Dim pTo As String
		Dim fFlags As Short
		Dim fAnyOperationsAborted As Integer
		Dim hNameMappings As Integer
		Dim lpszProgressTitle As String
	End Structure
	''' <summary>
	''' One 64-bit Windows time value split into two 32-bit halves. Treat both halves as unsigned
	''' and rebuild the value as high * 2^32 + low.
	''' </summary>
	Public Structure FILETIME
		Dim dwLowDateTime As Integer
		Dim dwHighDateTime As Integer
	End Structure
	''' <summary>
	''' SpNr, TeamNr, StartNr and Startreihe are parallel arrays indexed 0 to 4, so slot i of each
	''' array refers to the same entry.
	''' </summary>
	Public Structure FlightTyp
		Public TurnierNr As Short
		Public NR As Short
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt As String
		Public Leer1 As Short
		Public Leer2 As Short
		Public Geschlecht As Short
		Public Kanone As Short
		Public Zahl As Short
		Public Tee As Short
		Public Tee2 As Short
		<VBFixedString(5), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=5)> Public Startzeit As String
		Public Abstand As Short
		<VBFixedArray(4)> Public SpNr() As Short
		<VBFixedArray(4)> Public TeamNr() As Short
		<VBFixedArray(4)> Public StartNr() As Short
		<VBFixedArray(4)> Public Startreihe() As Short
		''' <summary>
		''' VBFixedArray(4) means an upper bound of 4, which gives five elements and matches these
		''' ReDims. Each ReDim creates a fresh zero-filled array, so calling Initialize again
		''' discards earlier contents.
		''' </summary>
		Public Sub Initialize()
			ReDim TeamNr(4)
			ReDim SpNr(4)
			ReDim StartNr(4)
			ReDim Startreihe(4)
		End Sub
	End Structure
	''' <summary>
	''' Chooses the format by sign: zero and positive values get a literal plus prefix, and
	''' negatives rely on Format's own minus sign. Both are rounded to one decimal place using the
	''' current culture's separator. For example 2.34 gives "+2.3", 0 gives "+0.0" and -1.5 gives
	''' "-1.5" (with a comma under a German culture).
	''' </summary>
	Public Function Vorz(ByVal Wert As Single) As String
		Dim Zahl As String
		
		' IIf returns Object; Option Strict Off lets that value go into a String without a cast.
		Zahl = IIf(Wert < 0, "", "+")
		Zahl = VB.Format(Wert, Zahl & "0.0")
		Vorz = Zahl
	End Function
	''' <summary>
	''' Measures the text with the form's Graphics and the given font, dropping one trailing
	''' character per pass until the measured width is at most Laenge. The text is trimmed first, so
	''' leading and trailing spaces never count. A string that needs 7 characters removed costs 8
	''' measurements. Empty text measures zero width, so it is returned at once whenever Laenge is
	''' zero or more.
	''' </summary>
	Public Function MaxLabel(ByVal frm As System.Windows.Forms.Form, ByVal stringfont As System.Drawing.Font, ByVal Laenge As Single, ByVal Txt As String) As String
		Dim objGraphic As System.Drawing.Graphics
		Dim MaxString As String
		Dim Size As System.Drawing.SizeF
		objGraphic = frm.CreateGraphics
		MaxString = Trim(Txt)
		Do 
			Size = objGraphic.MeasureString(MaxString, stringfont)
			If Size.Width <= Laenge Then Exit Do
			MaxString = VB.Left(MaxString, Len(MaxString) - 1)
		Loop 
		' The Graphics object from CreateGraphics is owned by this function and is released before
		' the result is returned.
		objGraphic.Dispose()
		MaxLabel = MaxString
	End Function
	''' <summary>
	''' Brutto and Netto hold 18 entries each (indexes 0 to 17) next to the totals GesBrutto and
	''' GesNetto. The totals are plain fields, so nothing here keeps them in step with the arrays.
	''' </summary>
	Public Structure EinzelTyp
		Public _9LochTurnier As Boolean
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Turnier As String
		Public Turnierart As Short
		Public TurnierNr As Short
		Public SpNr As Short
		<VBFixedArray(3)> Public TeamNr() As Short
		Public Farbe As Short
		Public PNr As Short
		<VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=8)> Public Datum As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt As String
		Public Handi As Single
		Public Stamm As Single
		<VBFixedArray(17)> Public Brutto() As Short
		<VBFixedArray(17)> Public Netto() As Short
		Public GesBrutto As Short
		Public GesNetto As Short
		Public GesPktBrutto As Short
		Public GesPktNetto As Short
		Public Status As Short
		
		''' <summary>
		''' Allocates the three arrays; the other fields keep their defaults (zero, False, Nothing).
		''' </summary>
		Public Sub Initialize()
			ReDim TeamNr(3)
			ReDim Brutto(17)
			ReDim Netto(17)
		End Sub
	End Structure
	''' <summary>
	''' Builds a 14-digit stamp: eight date digits in year-month-day order, then hour, minute and
	''' second, each padded to two digits. VB.Hour is 24-hour, so a time of 21:05:03 ends the stamp
	''' with 210503. Because every part has a fixed width and the order runs from largest to
	''' smallest unit, the stamps sort chronologically as plain text.
	''' </summary>
	Public Function DatumZeit(ByVal Datum As Date) As String
		DatumZeit = String.Format("{0:yyyyMMdd}", Datum) & String.Format("{0:00}", VB.Hour(Datum)) & String.Format("{0:00}", VB.Minute(Datum)) & String.Format("{0:00}", VB.Second(Datum))
	End Function
	''' <summary>
	''' Reads the version of the assembly running this code and joins Major, Minor and Build with
	''' dots. The Revision part is left out, so two builds that differ only in revision give the
	''' same text.
	''' </summary>
	Public Function VersNr() As String
		Dim Anwendung As Reflection.Assembly = Assembly.GetExecutingAssembly
		Dim Versionsinfo As AssemblyName = Anwendung.GetName
		VersNr = Versionsinfo.Version.Major.ToString & "." & Versionsinfo.Version.Minor.ToString & "." & Versionsinfo.Version.Build.ToString
	End Function
	''' <summary>
	''' Dim fields in a Structure are Public. Vor and Brutto are parallel arrays of 18 entries, both
	''' allocated only by Initialize.
	''' </summary>
	Structure EclecticStech
        <VBFixedArray(17)> Dim Vor() As Short
        <VBFixedArray(17)> Dim Brutto() As Short
        Public Sub Initialize()
            ReDim Vor(17)
            ReDim Brutto(17)
        End Sub
	End Structure
	''' <summary>
	''' SpNr holds four entries (0 to 3) and stays Nothing until Initialize runs.
	''' </summary>
	Public Structure TeamNeutyp
		Public FileNr As Short
		Public TurnierNr As Short
		Public TeamNr As Short
		<VBFixedArray(3)> Public SpNr() As Short
		Public LaufId As Short
		
		Public Sub Initialize()
			ReDim SpNr(3)
		End Sub
	End Structure
	''' <summary>
	''' Combines per-entry scores (Brutto and Netto, 18 each) and team data (TeamNr and TeamHandi, 4
	''' each, indexed together) with several rank fields. All four arrays need Initialize before
	''' use.
	''' </summary>
	Structure Rangtyp
		Public NR As Short
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt As String
		<VBFixedArray(3)> Public TeamNr() As Short
		<VBFixedArray(3)> Public TeamHandi() As Short
		Public Stamm As Single
		Public Pro As Boolean
		Public AK As Short
		Public PNr As Short
		Public AlterKlasse As Short
		Public NettoKlasse As Short
		Public CrErgebnis As Single
		Public Leer2 As Short
		Public Neun_1 As Short
		Public Neun_2 As Short
		<VBFixedArray(17)> Public Brutto() As Short
		<VBFixedArray(17)> Public Netto() As Short
		Public GesBrutto As Short
		Public GesNettostamm As Single
		Public GesPktBrutto As Short
		Public GesPktNetto As Short
		Public GewNettoPkt As Short
		Public RangBruttoSpArt As Short
		Public RangNettoSpArt As Short
		Public RangNettoKlasse As Short
		Public Status As Short
		Public Farbe As Short
		Public TurnierNr As Short
		Public Geschlecht As Short
		Public MannNr As Short
		
		Public Sub Initialize()
			ReDim TeamNr(3)
			ReDim TeamHandi(3)
			ReDim Brutto(17)
			ReDim Netto(17)
		End Sub
	End Structure
	''' <summary>
	''' The largest record, with array fields ScrHcpTeiler1 and ScrHcpTeiler2 (4 each), ShortHoles
	''' (18), RG (3) and four KlHandi arrays (6 each). The twelve one-character SpArt fields are
	''' separate members, not an array, so code must address them by name rather than by index.
	''' </summary>
	Public Structure DatumTyp
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Turnier As String
		Public Turnierart As Short
		<VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=8)> Public Datum As String
		''' <summary>
		''' Datum holds eight characters of text while DatumUhrzeit holds a real Date; nothing in
		''' this record keeps the two consistent.
		''' </summary>
		Public DatumUhrzeit As Date
		Public vw As Boolean
		Public updated As Boolean
		Public Gew As Short
		'UPGRADE_WARNING: Fixed array ScrHcpTeiler1 may need to be initialized before it can be used.
		<VBFixedArray(3)> Public ScrHcpTeiler1() As Short
		'UPGRADE_WARNING: Fixed array ScrHcpTeiler2 may need to be initialized before it can be used.
		<VBFixedArray(3)> Public ScrHcpTeiler2() As Short
		Public ScrTeamHcpKomma As Boolean
		Public Stechen_Renamed As Short
		Public TurnierNr As Short
		Public HandiIndivMax As Single
		Public CSA As Short
		Public Gespielt As Boolean
		Public Leer2 As Short
		Public CrAusgleich As Short
		Public Laenge As Short
		Public Teilnehmer As Short
		Public ShortCourse As Boolean
		<VBFixedArray(17)> Public ShortHoles() As Short
		<VBFixedArray(2)> Public RG() As Short
		Public Ergebnis As Short
		Public Pro As Boolean
		Public Klasse As Short
		Public KlasseE As Short
		Public Mannschaft As Boolean
		Public MannGrösse As Short
		Public MannStreich As Short
		Public Resultonly As Boolean
		Public Gruppengrösse As Short
		Public GewerteteErgebnisse As Short
		Public _9Lochturnier As Boolean
		'UPGRADE_WARNING: Fixed array KlHandi_m may need to be initialized before it can be used.
		<VBFixedArray(5)> Public KlHandi_m() As Single
		'UPGRADE_WARNING: Fixed array KlHandi_f may need to be initialized before it can be used.
		<VBFixedArray(5)> Public KlHandi_f() As Single
		'UPGRADE_WARNING: Fixed array KlHandiE_m may need to be initialized before it can be used.
		<VBFixedArray(5)> Public KlHandiE_m() As Single
		'UPGRADE_WARNING: Fixed array KlHandiE_f may need to be initialized before it can be used.
		<VBFixedArray(5)> Public KlHandiE_f() As Single
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt_0 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt_1 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt_2 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt_3 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt_4 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt_5 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArtE_0 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArtE_1 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArtE_2 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArtE_3 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArtE_4 As String
		<VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArtE_5 As String
		Public StammIndivMax As Single
		Public HandiViererMax As Single
		Public HandiViererGem As Single
		Public Lochspiel As Boolean '11.02.06
		Public LochDiff1 As Short 'Schlagdifferenz jedes 1. Spieler 11.02.2006
		Public LochDiff2 As Short 'Schlagdifferenz jedes 2. Spieler

		''' <summary>
		''' Allocates every array field of the record in one call; without it, any index into those
		''' fields fails because the arrays are still Nothing.
		''' </summary>
		Public Sub Initialize()
			ReDim ScrHcpTeiler1(3)
			ReDim ScrHcpTeiler2(3)
			ReDim ShortHoles(17)
			ReDim RG(2)
			ReDim KlHandi_m(5)
			ReDim KlHandi_f(5)
			ReDim KlHandiE_m(5)
			ReDim KlHandiE_f(5)
		End Sub
	End Structure
	''' <summary>
	''' Par, Vor, NR and Laenge are parallel arrays of 18 entries each, allocated together by
	''' Initialize. CR and Slope are single values for the whole assignment.
	''' </summary>
	Public Structure PlatzZuordnungsTyp
		Public TurnierNr As Short
		<VBFixedString(40), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=40)> Public Name As String
		Public PPar As Short
		Public PNr As Short
		Public CR As Single
		Public Slope As Short
		Public Farbe As Short
		Public AbschlagGeschlecht As Short
		Public Leer3 As Short
		Public leer4 As Short
		Public CrDelta As Short
		<VBFixedString(20), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=20)> Public Platzfolge As String
		Public Geschlecht As Short
		<VBFixedString(40), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=40)> Public Altersklassen As String
		<VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public NettoKlassen As String
		'UPGRADE_WARNING: Fixed array Par may need to be initialized before it can be used.
		<VBFixedArray(17)> Public Par() As Short
		<VBFixedArray(17)> Public Vor() As Short
		<VBFixedArray(17)> Public NR() As Short
		<VBFixedArray(17)> Public Laenge() As Short
		
		Public Sub Initialize()
			ReDim Par(17)
			ReDim Vor(17)
			ReDim NR(17)
			ReDim Laenge(17)
		End Sub
	End Structure
	''' <summary>
	''' Par, Vor1 and Vor2 span 27 entries (0 to 26) and NR spans 28 (0 to 27). CR_m, CR_f, Slope_m,
	''' Slope_f and Laenge are two-dimensional and are indexed as (row, column).
	''' </summary>
	Public Structure PlatzTyp
		<VBFixedString(40), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=40)> Public Name As String
		Public Version As Short
		Public PPar As Short
		Public PStandard As Short
		<VBFixedArray(2, 5)> Public CR_m(,) As Single
		<VBFixedArray(2, 5)> Public CR_f(,) As Single
		Public BahnenName As Short
		Public Leer2 As Single
		Public Leer3 As Short
		Public Bahnen As Short
		<VBFixedArray(2, 5)> Public Slope_m(,) As Short
		<VBFixedArray(2, 5)> Public Slope_f(,) As Short
		<VBFixedArray(26)> Public Par() As Short
		<VBFixedArray(26)> Public Vor1() As Short
		<VBFixedArray(26)> Public Vor2() As Short
		<VBFixedArray(27)> Public NR() As Short
		<VBFixedArray(1, 26)> Public Laenge(,) As Short
		''' <summary>
		''' Initialize makes the rating and slope tables 3 by 7 and Laenge 7 by 27. These allocated
		''' bounds are the ones that later indexing must stay within.
		''' </summary>
		Public Sub Initialize()
			ReDim CR_m(2, 6)
			ReDim CR_f(2, 6)
			ReDim Slope_m(2, 6)
			ReDim Slope_f(2, 6)
			ReDim Par(26)
			ReDim Vor1(26)
			ReDim Vor2(26)
			ReDim NR(27)
			ReDim Laenge(6, 26)
		End Sub
	End Structure
	''' <summary>
	''' Seven Integer arrays of 6 entries each (Klasse, BZdown18, BZup18, BZdown9, BZup9,
	''' Überspielung, Unterspielung) share the index range 0 to 5. They are followed by six low/high
	''' pairs stored as plain fields.
	''' </summary>
	Public Structure Einstellungtyp
		Public FileNr As Short
		Public TurnierNr As Short
		Public HandiMax As Integer
		Public StammMax As Integer
		'UPGRADE_WARNING: Fixed array Klasse may need to be initialized before it can be used.
		<VBFixedArray(5)> Public Klasse() As Integer
		'UPGRADE_WARNING: Fixed array BZdown18 may need to be initialized before it can be used.
		<VBFixedArray(5)> Public BZdown18() As Integer
		'UPGRADE_WARNING: Fixed array BZup18 may need to be initialized before it can be used.
		<VBFixedArray(5)> Public BZup18() As Integer
		'UPGRADE_WARNING: Fixed array BZdown9 may need to be initialized before it can be used.
		<VBFixedArray(5)> Public BZdown9() As Integer
		'UPGRADE_WARNING: Fixed array BZup9 may need to be initialized before it can be used.
		<VBFixedArray(5)> Public BZup9() As Integer
		'UPGRADE_WARNING: Fixed array Überspielung may need to be initialized before it can be used.
		<VBFixedArray(5)> Public Überspielung() As Integer
		'UPGRADE_WARNING: Fixed array Unterspielung may need to be initialized before it can be used.
		<VBFixedArray(5)> Public Unterspielung() As Integer
		Public Vierer_low As Integer
		Public Vierer_high As Integer
		Public Vierball_low As Integer
		Public Vierball_high As Integer
		Public Chapman_low As Integer
		Public Chapman_high As Integer
		Public Aggregat_low As Integer
		Public Aggregat_high As Integer
		Public Auswahl_low As Integer
		Public Auswahl_high As Integer
		Public Australien_low As Integer
		Public Australien_high As Integer
		Public Sub Initialize()
			ReDim Klasse(5)
			ReDim BZdown18(5)
			ReDim BZup18(5)
			ReDim BZdown9(5)
			ReDim BZup9(5)
			ReDim Überspielung(5)
			ReDim Unterspielung(5)
		End Sub
	End Structure
End Module
Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module Resources

    ''' <summary>
    ''' Stays Nothing until the ResourceManager property is first read; after that it holds the
    ''' single cached manager.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Stays Nothing unless Culture is set. The ResourceManager property does not read this field.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' The first read builds a manager for the embedded resource base name given below,
            ' taken from this module's assembly. Every later read returns that same instance.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' temp is fully constructed before it is stored, so resourceMan is either Nothing
                ' or a finished manager.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ValteVio.Resources", GetType(Resources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '<summary>
    '  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property
End Module
End Namespace
