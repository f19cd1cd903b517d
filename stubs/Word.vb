' Stand-in for Word automation (Microsoft.Office.Interop.Word), used by FWeb to fill the document
' templates and to write them as HTML or print them. Only the members FWeb calls.
' A document holds its paragraphs, tables (with cells) and shapes (text boxes, pictures) and their
' text. Open reads a .docx (WordprocessingML: paragraphs, tables, text boxes) or an HTML file this
' stand-in wrote; SaveAs writes HTML (format 8) or .docx (format 0); PrintOut prints the text plainly
' on the default printer. Formatting (font, colour, borders) is only stored; bold, paragraph alignment
' and column widths show in the HTML and the printout, the left margin in the printout.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Compression
Imports System.Xml
Imports System.Xml.Linq

Namespace Global.Microsoft.Office.Interop.Word

    Public Enum WdSaveFormat
        wdFormatDocument = 0
        wdFormatHTML = 8
    End Enum

    Public Enum WdSaveOptions
        wdDoNotSaveChanges = 0
    End Enum

    Public Enum WdPrintOutRange
        wdPrintAllDocument = 0
        wdPrintCurrentPage = 2
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft = 0
        wdAlignParagraphCenter = 1
    End Enum

    Public Enum WdCellVerticalAlignment
        wdCellAlignVerticalTop = 0
        wdCellAlignVerticalCenter = 1
    End Enum

    Public Enum WdRowHeightRule
        wdRowHeightAtLeast = 1
        wdRowHeightExactly = 2
    End Enum

    Public Enum WdRowAlignment
        wdAlignRowLeft = 0
    End Enum

    Public Enum WdColor
        wdColorBlack = 0
        wdColorGray625 = 6316128
    End Enum

    Public Enum WdBorderType
        wdBorderTop = -1
        wdBorderBottom = -3
    End Enum

    Public Enum WdLineWidth
        wdLineWidth150pt = 12
        wdLineWidth225pt = 18
    End Enum

    Public Enum WdTextureIndex
        wdTextureNone = 0
    End Enum

    Public Enum WdUnderline
        wdUnderlineNone = 0
    End Enum

    Public Enum WdCollapseDirection
        wdCollapseEnd = 0
    End Enum

    ' Only put into a list of table styles (FWeb.7); the values just tell them apart.
    Public Enum WdTableFormat
        wdTableFormatNone
        wdTableFormat3DEffects1
        wdTableFormat3DEffects3
        wdTableFormatClassic1
        wdTableFormatClassic2
        wdTableFormatClassic3
        wdTableFormatClassic4
        wdTableFormatColorful1
        wdTableFormatColorful2
        wdTableFormatColorful3
        wdTableFormatColumns1
        wdTableFormatColumns2
        wdTableFormatColumns3
        wdTableFormatColumns4
        wdTableFormatColumns5
        wdTableFormatContemporary
        wdTableFormatElegant
        wdTableFormatGrid1
        wdTableFormatGrid2
        wdTableFormatGrid3
        wdTableFormatGrid4
        wdTableFormatGrid5
        wdTableFormatGrid6
        wdTableFormatGrid7
        wdTableFormatGrid8
        wdTableFormatList1
        wdTableFormatList2
        wdTableFormatList3
        wdTableFormatList4
        wdTableFormatList5
        wdTableFormatList6
        wdTableFormatList7
        wdTableFormatList8
        wdTableFormatProfessional
        wdTableFormatSimple1
        wdTableFormatSimple2
        wdTableFormatSimple3
        wdTableFormatSubtle1
        wdTableFormatSubtle2
        wdTableFormatWeb1
        wdTableFormatWeb2
        wdTableFormatWeb3
    End Enum

    <System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Private ReadOnly mDocuments As New Documents(Me)
        Friend mAktiv As Document

        Public ReadOnly Property Documents As Documents
            Get
                Return mDocuments
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Document
            Get
                If mAktiv Is Nothing Then Throw New InvalidOperationException("No document is open.")
                Return mAktiv
            End Get
        End Property

        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            mDocuments.Liste.Clear()
            mAktiv = Nothing
        End Sub
    End Class

    <System.Reflection.DefaultMember("Item")>
    Public Class Documents
        Private ReadOnly mApp As Application
        Friend ReadOnly Liste As New List(Of Document)

        Friend Sub New(App As Application)
            mApp = App
        End Sub

        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Document
            Dim Doc As New Document(mApp, Dateien.Pfad(CStr(FileName)))
            If Not File.Exists(Doc.FullName) Then Throw New FileNotFoundException("Document not found.", Doc.FullName)
            Dim Endung As String = Path.GetExtension(Doc.FullName).ToLowerInvariant()
            If Endung = ".htm" OrElse Endung = ".html" Then
                Dateien.LeseHtml(Doc)
            Else
                Dateien.LeseDocx(Doc)
            End If
            Liste.Add(Doc)
            mApp.mAktiv = Doc
            Return Doc
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property

        ' By number (1-based), by full path or by document name.
        Default Public ReadOnly Property Item(Index As Object) As Document
            Get
                If TypeOf Index Is String Then
                    Dim Name As String = Dateien.Pfad(CStr(Index))
                    For Each Doc As Document In Liste
                        If String.Equals(Doc.FullName, Path.GetFullPath(Name), StringComparison.OrdinalIgnoreCase) _
                            OrElse String.Equals(Doc.Geöffnet, Path.GetFullPath(Name), StringComparison.OrdinalIgnoreCase) _
                            OrElse String.Equals(Doc.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return Doc
                    Next
                    Throw New ArgumentException("The document is not open: " & Name)
                End If
                Return Liste(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Document
        Private ReadOnly mApp As Application
        Friend FullName As String
        Friend ReadOnly Geöffnet As String              ' the path it was opened from; callers find it by that after SaveAs
        Friend ReadOnly Inhalt As New List(Of Object)   ' Paragraph and Table, in document order
        Friend ReadOnly ShapeListe As New List(Of Shape)
        Private ReadOnly mPageSetup As New PageSetup

        Friend Sub New(App As Application, Datei As String)
            mApp = App
            FullName = Path.GetFullPath(Datei)
            Geöffnet = FullName
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(FullName)
            End Get
        End Property

        Public Sub Activate()
            mApp.mAktiv = Me
        End Sub

        ''' <summary>
        ''' Start and End are ignored, so the range is always the whole document body. In Word they
        ''' select character positions.
        ''' </summary>
        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
            Return New Range(Me, Inhalt, Nothing)
        End Function

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return Range().Paragraphs
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return Range().Tables
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me)
            End Get
        End Property

        Friend ReadOnly Property PageSetup As PageSetup
            Get
                Return mPageSetup
            End Get
        End Property

        ' Without an extension of its own, the file gets .htm (format 8) or .docx (format 0).
        Public Sub SaveAs(FileName As Object, Optional FileFormat As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing)
            ' Format 0 writes a .docx package here, even under a .doc name. Word's
            ' wdFormatDocument (0) writes the older binary format. ReadOnlyRecommended is ignored.
            Dim Datei As String = Dateien.Pfad(CStr(FileName))
            Dim Html As Boolean = FileFormat IsNot Nothing AndAlso CInt(FileFormat) = WdSaveFormat.wdFormatHTML
            Dim Endung As String = Path.GetExtension(Datei).ToLowerInvariant()
            If Html Then
                If Endung <> ".htm" AndAlso Endung <> ".html" Then Datei &= ".htm"
            ElseIf Endung <> ".docx" AndAlso Endung <> ".doc" Then
                Datei &= ".docx"
            End If
            Dim Ordner As String = Path.GetDirectoryName(Path.GetFullPath(Datei))
            If Not Directory.Exists(Ordner) Then Directory.CreateDirectory(Ordner)
            If Html Then
                Dateien.SchreibeHtml(Me, Datei)
            Else
                Dateien.SchreibeDocx(Me, Datei)
            End If
            FullName = Path.GetFullPath(Datei)
        End Sub

        Public Sub Close()
            mApp.Documents.Liste.Remove(Me)
            If mApp.mAktiv Is Me Then
                mApp.mAktiv = If(mApp.Documents.Liste.Count > 0, mApp.Documents.Liste(mApp.Documents.Liste.Count - 1), Nothing)
            End If
        End Sub

        Public Sub PrintOut(Optional Range As Object = Nothing, Optional Copies As Object = Nothing, Optional Background As Object = Nothing)
            ' The parameter order differs from Word, whose PrintOut begins with Background, Append
            ' and Range and takes Copies much later, so only named arguments reach the same
            ' parameters. Background is ignored. wdPrintCurrentPage prints the first page here,
            ' not the page holding the selection as in Word.
            Dim NurErsteSeite As Boolean = Range IsNot Nothing AndAlso CInt(Range) = WdPrintOutRange.wdPrintCurrentPage
            Dim Anzahl As Short = If(Copies Is Nothing, CShort(1), CShort(Copies))
            Dim Druck As New Ausdruck(Me, NurErsteSeite)
            Druck.Drucke(Anzahl)
        End Sub
    End Class

    Public Class PageSetup
        Public Property LeftMargin As Single = 51
    End Class

    Public Class Paragraph
        Friend Text As String = ""
        Friend ReadOnly Behälter As List(Of Object)
        Friend FontName As String = "Arial"
        Friend FontSize As Single = 10
        Friend FontColor As Integer
        Friend FontStrikeThrough As Integer
        Friend Fett As Integer
        Friend Unterstrichen As Integer
        Friend ReadOnly Schattierung As New Shading
        Private ReadOnly mTabStops As New TabStops

        Friend Sub New(Behälter As List(Of Object))
            Me.Behälter = Behälter
        End Sub

        ' A new paragraph takes over the formatting of its neighbour, as a paragraph mark does.
        Friend Function Kopie(Optional Ziel As List(Of Object) = Nothing) As Paragraph
            Dim P As New Paragraph(If(Ziel, Behälter))
            P.Alignment = Alignment : P.FontName = FontName : P.FontSize = FontSize : P.FontColor = FontColor
            P.Fett = Fett : P.Unterstrichen = Unterstrichen
            Return P
        End Function

        Public Property Alignment As WdParagraphAlignment

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Nothing, Behälter, Me)
            End Get
        End Property

        Public ReadOnly Property TabStops As TabStops
            Get
                Return mTabStops
            End Get
        End Property
    End Class

    Public Class TabStops
        Friend ReadOnly Positionen As New List(Of Single)

        ''' <summary>
        ''' Word's TabStops.Add also takes an alignment and a leader and returns the new tab stop.
        ''' Here only the position is kept, and nothing reads it: tabs print as four spaces and are
        ''' saved as plain w:tab.
        ''' </summary>
        Public Sub Add(Position As Single)
            Positionen.Add(Position)
        End Sub
    End Class

    <System.Reflection.DefaultMember("Item")>
    Public Class Paragraphs
        Private ReadOnly mRange As Range

        Friend Sub New(R As Range)
            mRange = R
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Paragraph
            Get
                Return mRange.Absätze()(Index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mRange.Absätze().Count
            End Get
        End Property

        Public WriteOnly Property Alignment As WdParagraphAlignment
            Set(value As WdParagraphAlignment)
                For Each P As Paragraph In mRange.Absätze()
                    P.Alignment = value
                Next
            End Set
        End Property

        ' A new empty paragraph at the end of the range's text.
        Public Function Add() As Paragraph
            Dim Alle As List(Of Paragraph) = Dateien.AbsätzeIn(mRange.Behälter)
            Dim P As Paragraph = If(Alle.Count > 0, Alle(Alle.Count - 1).Kopie(), New Paragraph(mRange.Behälter))
            mRange.Behälter.Add(P)
            Return P
        End Function
    End Class

    ' A piece of text: a whole story (document body, cell, text box) or one paragraph of it.
    Public Class Range
        Private ReadOnly mDoc As Document
        Friend ReadOnly Behälter As List(Of Object)
        Friend ReadOnly Absatz As Paragraph

        Friend Sub New(Doc As Document, Behälter As List(Of Object), Absatz As Paragraph)
            mDoc = Doc
            Me.Behälter = Behälter
            Me.Absatz = Absatz
        End Sub

        Friend Function Absätze() As List(Of Paragraph)
            If Absatz IsNot Nothing Then Return New List(Of Paragraph) From {Absatz}
            Dim Alle As List(Of Paragraph) = Dateien.AbsätzeIn(Behälter)
            If Alle.Count = 0 Then
                Dim P As New Paragraph(Behälter)
                Behälter.Add(P)
                Alle.Add(P)
            End If
            Return Alle
        End Function

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(Me)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Behälter)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Absätze())
            End Get
        End Property

        Public Property Bold As Integer
            Get
                ' The getter reads only the first paragraph. Word answers wdUndefined when the
                ' range mixes bold and plain text. The setter stores -1 for any nonzero value.
                Return Absätze()(0).Fett
            End Get
            Set(value As Integer)
                For Each P As Paragraph In Absätze()
                    P.Fett = If(value <> 0, -1, 0)
                Next
            End Set
        End Property

        Public Property Underline As Integer
            Get
                ' As with Bold, the getter reports only the first paragraph instead of Word's
                ' wdUndefined for mixed underlining. The value is stored, but neither the HTML,
                ' the .docx nor the printout shows it.
                Return Absätze()(0).Unterstrichen
            End Get
            Set(value As Integer)
                For Each P As Paragraph In Absätze()
                    P.Unterstrichen = value
                Next
            End Set
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return Absätze()(0).Schattierung
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                ' A range of a cell, a text box or a single paragraph carries no document, so it
                ' gets a fresh PageSetup, and a LeftMargin set on it is lost. Word returns the
                ' page setup of the section the range lies in.
                If mDoc Is Nothing Then Return New PageSetup
                Return mDoc.PageSetup
            End Get
        End Property

        ' A paragraph mark (vbCr, or vbCrLf) in the text starts a new paragraph.
        Public Sub InsertBefore(Text As String)
            If Text Is Nothing Then Text = ""
            Dim Teile() As String = Text.Replace(vbCrLf, vbCr).Split(CChar(vbCr))
            Dim Ziel As Paragraph = Absätze()(0)
            For i As Integer = 0 To Teile.Length - 2
                Dim P As Paragraph = Ziel.Kopie()
                P.Text = Teile(i)
                Behälter.Insert(Behälter.IndexOf(Ziel), P)
            Next
            Ziel.Text = Teile(Teile.Length - 1) & Ziel.Text
        End Sub

        ' A paragraph goes with its mark; a whole story is emptied down to one empty paragraph.
        Public Sub Delete()
            If Absatz IsNot Nothing Then
                If Dateien.AbsätzeIn(Behälter).Count > 1 Then
                    Behälter.Remove(Absatz)
                Else
                    Absatz.Text = ""
                End If
            Else
                Dim Erster As Paragraph = Absätze()(0)
                Behälter.Clear()
                Erster.Text = ""
                Behälter.Add(Erster)
            End If
        End Sub

        Public Sub InsertParagraphBefore()
            Dim Ziel As Paragraph = Absätze()(0)
            Behälter.Insert(Behälter.IndexOf(Ziel), Ziel.Kopie())
        End Sub

        Public Sub InsertParagraphAfter()
            Dim Alle As List(Of Paragraph) = Absätze()
            Dim Ziel As Paragraph = Alle(Alle.Count - 1)
            Behälter.Insert(Behälter.IndexOf(Ziel) + 1, Ziel.Kopie())
        End Sub

        ' The range is not used after collapsing, so nothing moves.
        Public Sub Collapse(Optional Direction As Object = Nothing)
        End Sub
    End Class

    Public Class Font
        Private ReadOnly mAbsätze As List(Of Paragraph)

        Friend Sub New(Absätze As List(Of Paragraph))
            mAbsätze = Absätze
        End Sub

        Public Property Name As String
            Get
                ' Each getter of this class reads the first paragraph only. Word gives an empty
                ' name, or wdUndefined for the other properties, when the range mixes formats.
                ' Only the size reaches the printout; the others are stored alone.
                Return mAbsätze(0).FontName
            End Get
            Set(value As String)
                For Each P As Paragraph In mAbsätze : P.FontName = value : Next
            End Set
        End Property

        Public Property Size As Single
            Get
                Return mAbsätze(0).FontSize
            End Get
            Set(value As Single)
                For Each P As Paragraph In mAbsätze : P.FontSize = value : Next
            End Set
        End Property

        Public Property Color As Integer
            Get
                Return mAbsätze(0).FontColor
            End Get
            Set(value As Integer)
                For Each P As Paragraph In mAbsätze : P.FontColor = value : Next
            End Set
        End Property

        Public Property StrikeThrough As Integer
            Get
                Return mAbsätze(0).FontStrikeThrough
            End Get
            Set(value As Integer)
                For Each P As Paragraph In mAbsätze : P.FontStrikeThrough = value : Next
            End Set
        End Property
    End Class

    Public Class Shading
        Public Property Texture As Integer
        Public Property BackgroundPatternColor As Integer
    End Class

    <System.Reflection.DefaultMember("Item")>
    Public Class Tables
        Private ReadOnly mBehälter As List(Of Object)

        Friend Sub New(Behälter As List(Of Object))
            mBehälter = Behälter
        End Sub

        Private Function Liste() As List(Of Table)
            Dim L As New List(Of Table)
            For Each O As Object In mBehälter
                If TypeOf O Is Table Then L.Add(DirectCast(O, Table))
            Next
            Return L
        End Function

        Default Public ReadOnly Property Item(Index As Integer) As Table
            Get
                Return Liste()(Index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Liste().Count
            End Get
        End Property
    End Class

    Public Class Table
        Friend ReadOnly Zeilen As New List(Of Row)
        Friend ReadOnly Breiten As New List(Of Single)   ' column widths in points, 0 = not set

        Friend Function NeueZelle(Zeile As Row) As Cell
            Return New Cell(Me, Zeile)
        End Function

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(Me)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(Me)
            End Get
        End Property

        ' A cell covered by a merge answers with the cell it was merged into.
        Public Function Cell(Row As Integer, Column As Integer) As Cell
            ' Word raises an error when asked for a cell inside a vertically merged area. Here a
            ' covered cell yields the cell it was merged into.
            Dim C As Cell = Zeilen(Row - 1).Zellen(Column - 1)
            Return If(C.VerdecktVon, C)
        End Function
    End Class

    Public Class Cell
        Private ReadOnly mTabelle As Table
        Friend ReadOnly Zeile As Row
        Friend ReadOnly Inhalt As New List(Of Object)
        Friend VerdecktVon As Cell
        Friend Zeilenspanne As Integer = 1
        Friend Spaltenspanne As Integer = 1

        Friend Sub New(Tabelle As Table, Zeile As Row)
            mTabelle = Tabelle
            Me.Zeile = Zeile
            Inhalt.Add(New Paragraph(Inhalt))
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Nothing, Inhalt, Nothing)
            End Get
        End Property

        Public Property VerticalAlignment As WdCellVerticalAlignment
        Public Property WordWrap As Boolean = True

        Public ReadOnly Property ColumnIndex As Integer
            Get
                Return Zeile.Zellen.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property RowIndex As Integer
            Get
                Return mTabelle.Zeilen.IndexOf(Zeile) + 1
            End Get
        End Property

        ' The cells of the rectangle up to MergeTo become one; their text is kept as paragraphs.
        Public Sub Merge(MergeTo As Cell)
            Dim R1 As Integer = Math.Min(RowIndex, MergeTo.RowIndex), R2 As Integer = Math.Max(RowIndex, MergeTo.RowIndex)
            Dim C1 As Integer = Math.Min(ColumnIndex, MergeTo.ColumnIndex), C2 As Integer = Math.Max(ColumnIndex, MergeTo.ColumnIndex)
            Dim Ziel As Cell = mTabelle.Zeilen(R1 - 1).Zellen(C1 - 1)
            For R As Integer = R1 To R2
                For C As Integer = C1 To C2
                    Dim Z As Cell = mTabelle.Zeilen(R - 1).Zellen(C - 1)
                    If Z Is Ziel OrElse Z.VerdecktVon IsNot Nothing Then Continue For
                    If Dateien.TextVon(Z.Inhalt) <> "" Then
                        If Dateien.TextVon(Ziel.Inhalt) = "" Then Ziel.Inhalt.Clear()
                        For Each O As Object In Z.Inhalt
                            If TypeOf O Is Paragraph Then
                                Dim P As Paragraph = DirectCast(O, Paragraph).Kopie(Ziel.Inhalt)
                                P.Text = DirectCast(O, Paragraph).Text
                                Ziel.Inhalt.Add(P)
                            End If
                        Next
                    End If
                    Z.Inhalt.Clear()
                    Z.VerdecktVon = Ziel
                Next
            Next
            Ziel.Zeilenspanne = Math.Max(Ziel.Zeilenspanne, R2 - R1 + 1)
            Ziel.Spaltenspanne = Math.Max(Ziel.Spaltenspanne, C2 - C1 + 1)
        End Sub
    End Class

    Public Class Row
        Friend ReadOnly Zellen As New List(Of Cell)
        Friend ReadOnly Rahmen As New Dictionary(Of Integer, Border)
        Public Property Height As Single
        Public Property HeightRule As WdRowHeightRule

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property
    End Class

    <System.Reflection.DefaultMember("Item")>
    Public Class Rows
        Private ReadOnly mTabelle As Table

        Friend Sub New(Tabelle As Table)
            mTabelle = Tabelle
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Row
            Get
                ' Rows are reached one by one even when cells are merged vertically, where Word
                ' refuses access to individual rows.
                Return mTabelle.Zeilen(Index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mTabelle.Zeilen.Count
            End Get
        End Property

        ' A new last row with as many cells as the table has columns, formatted like the row above.
        Public Function Add() As Row
            Dim Neu As New Row
            Dim Vorige As Row = If(mTabelle.Zeilen.Count > 0, mTabelle.Zeilen(mTabelle.Zeilen.Count - 1), Nothing)
            For C As Integer = 1 To mTabelle.Breiten.Count
                Dim Z As Cell = mTabelle.NeueZelle(Neu)
                If Vorige IsNot Nothing Then
                    Dim Oben As Paragraph = Dateien.AbsätzeIn(Vorige.Zellen(C - 1).Inhalt).FirstOrDefault()
                    If Oben IsNot Nothing Then
                        Z.Inhalt.Clear()
                        Z.Inhalt.Add(Oben.Kopie(Z.Inhalt))
                        DirectCast(Z.Inhalt(0), Paragraph).Text = ""
                    End If
                End If
                Neu.Zellen.Add(Z)
            Next
            If Vorige IsNot Nothing Then Neu.Height = Vorige.Height : Neu.HeightRule = Vorige.HeightRule
            mTabelle.Zeilen.Add(Neu)
            Return Neu
        End Function

        ''' <summary>
        ''' The row alignment is only stored; neither the HTML, the .docx nor the printout uses it.
        ''' </summary>
        Public Property Alignment As WdRowAlignment

        Public Property HeightRule As WdRowHeightRule
            Get
                Return If(mTabelle.Zeilen.Count > 0, mTabelle.Zeilen(0).HeightRule, WdRowHeightRule.wdRowHeightAtLeast)
            End Get
            Set(value As WdRowHeightRule)
                For Each R As Row In mTabelle.Zeilen : R.HeightRule = value : Next
            End Set
        End Property

        Public Property Height As Single
            Get
                Return If(mTabelle.Zeilen.Count > 0, mTabelle.Zeilen(0).Height, 0)
            End Get
            Set(value As Single)
                For Each R As Row In mTabelle.Zeilen : R.Height = value : Next
            End Set
        End Property
    End Class

    <System.Reflection.DefaultMember("Item")>
    Public Class Borders
        Private ReadOnly mZeile As Row

        Friend Sub New(Zeile As Row)
            mZeile = Zeile
        End Sub

        Default Public ReadOnly Property Item(Index As WdBorderType) As Border
            Get
                If Not mZeile.Rahmen.ContainsKey(Index) Then mZeile.Rahmen(Index) = New Border
                Return mZeile.Rahmen(Index)
            End Get
        End Property
    End Class

    Public Class Border
        Public Property Color As Integer
        Public Property LineWidth As WdLineWidth
    End Class

    <System.Reflection.DefaultMember("Item")>
    Public Class Columns
        Private ReadOnly mTabelle As Table

        Friend Sub New(Tabelle As Table)
            mTabelle = Tabelle
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Column
            Get
                If Index < 1 OrElse Index > mTabelle.Breiten.Count Then Throw New ArgumentOutOfRangeException(NameOf(Index))
                Return New Column(mTabelle, Index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mTabelle.Breiten.Count
            End Get
        End Property
    End Class

    Public Class Column
        Private ReadOnly mTabelle As Table
        Private ReadOnly mIndex As Integer

        Friend Sub New(Tabelle As Table, Index As Integer)
            mTabelle = Tabelle
            mIndex = Index
        End Sub

        Public Property Width As Single
            Get
                Return mTabelle.Breiten(mIndex - 1)
            End Get
            Set(value As Single)
                mTabelle.Breiten(mIndex - 1) = value
            End Set
        End Property

        Public Sub Delete()
            For Each R As Row In mTabelle.Zeilen
                If R.Zellen.Count >= mIndex Then R.Zellen.RemoveAt(mIndex - 1)
            Next
            mTabelle.Breiten.RemoveAt(mIndex - 1)
        End Sub
    End Class

    <System.Reflection.DefaultMember("Item")>
    Public Class Shapes
        Private ReadOnly mDoc As Document

        Friend Sub New(Doc As Document)
            mDoc = Doc
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Shape
            Get
                Return mDoc.ShapeListe(Index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mDoc.ShapeListe.Count
            End Get
        End Property

        Public Function AddPicture(FileName As String, Optional LinkToFile As Object = Nothing, Optional SaveWithDocument As Object = Nothing,
                                   Optional Left As Object = Nothing, Optional Top As Object = Nothing, Optional Width As Object = Nothing,
                                   Optional Height As Object = Nothing, Optional Anchor As Object = Nothing) As Shape
            ' LinkToFile, SaveWithDocument and Anchor are ignored. The picture shows only in the
            ' HTML, as an img that points to the original file by its absolute file URI, with no
            ' copy made. SchreibeDocx and the printout skip it.
            Dim S As New Shape
            S.Bild = Path.GetFullPath(Dateien.Pfad(FileName))
            If Left IsNot Nothing Then S.Left = CSng(Left)
            If Top IsNot Nothing Then S.Top = CSng(Top)
            If Width IsNot Nothing Then S.Width = CSng(Width)
            If Height IsNot Nothing Then S.Height = CSng(Height)
            mDoc.ShapeListe.Add(S)
            Return S
        End Function
    End Class

    ' A text box (with its text) or a picture (Bild = its file).
    Public Class Shape
        Friend Bild As String
        Private ReadOnly mTextFrame As New TextFrame
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single

        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return mTextFrame
            End Get
        End Property
    End Class

    Public Class TextFrame
        Friend ReadOnly Inhalt As New List(Of Object)

        Public ReadOnly Property TextRange As Range
            Get
                Return New Range(Nothing, Inhalt, Nothing)
            End Get
        End Property
    End Class

    ' Reading and writing the document files.
    Friend NotInheritable Class Dateien
        Private Shared ReadOnly W As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
        Private Shared ReadOnly V As XNamespace = "urn:schemas-microsoft-com:vml"

        ' The program writes paths with "\"; here the separator of the system counts.
        Friend Shared Function Pfad(Datei As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then Return Datei.Replace("\"c, Path.DirectorySeparatorChar)
            Return Datei
        End Function

        Friend Shared Function AbsätzeIn(Behälter As List(Of Object)) As List(Of Paragraph)
            Dim L As New List(Of Paragraph)
            For Each O As Object In Behälter
                If TypeOf O Is Paragraph Then L.Add(DirectCast(O, Paragraph))
            Next
            Return L
        End Function

        Friend Shared Function TextVon(Behälter As List(Of Object)) As String
            Dim T As String = ""
            For Each P As Paragraph In AbsätzeIn(Behälter)
                T &= P.Text
            Next
            Return T
        End Function

        ' --- .docx: word/document.xml with w:p, w:tbl and text boxes (w:txbxContent) ---

        Friend Shared Sub LeseDocx(Doc As Document)
            Dim Xml As XDocument
            Using Zip As ZipArchive = ZipFile.OpenRead(Doc.FullName)
                Using S As Stream = Zip.GetEntry("word/document.xml").Open()
                    Xml = XDocument.Load(S)
                End Using
            End Using
            Dim Body As XElement = Xml.Root.Element(W + "body")
            LeseWInhalt(Body, Doc.Inhalt)
            Dim Rand As XElement = Body.Descendants(W + "pgMar").FirstOrDefault()
            If Rand IsNot Nothing AndAlso Rand.Attribute(W + "left") IsNot Nothing Then
                Doc.PageSetup.LeftMargin = CSng(Val(Rand.Attribute(W + "left").Value) / 20)
            End If
            For Each Box As XElement In Body.Descendants(W + "txbxContent")
                If Box.Ancestors(W + "txbxContent").Any() Then Continue For
                Dim S As New Shape
                LeseWInhalt(Box, S.TextFrame.Inhalt)
                Doc.ShapeListe.Add(S)
            Next
        End Sub

        Private Shared Sub LeseWInhalt(Quelle As XElement, Behälter As List(Of Object))
            For Each E As XElement In Quelle.Elements()
                If E.Name = W + "p" Then
                    Dim P As New Paragraph(Behälter)
                    For Each T As XElement In E.Descendants()
                        If T.Ancestors(W + "txbxContent").Any(Function(A) A IsNot Quelle AndAlso A.Ancestors().Contains(E)) Then Continue For
                        If T.Name = W + "t" Then P.Text &= T.Value
                        If T.Name = W + "tab" AndAlso T.Parent.Name = W + "r" Then P.Text &= vbTab
                    Next
                    Dim Jc As XElement = E.Element(W + "pPr")?.Element(W + "jc")
                    If Jc IsNot Nothing AndAlso Jc.Attribute(W + "val")?.Value = "center" Then P.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
                    If E.Descendants(W + "b").Any() Then P.Fett = -1
                    Behälter.Add(P)
                ElseIf E.Name = W + "tbl" Then
                    Dim Tab As New Table
                    For Each Tr As XElement In E.Elements(W + "tr")
                        Dim Zeile As New Row
                        For Each Tc As XElement In Tr.Elements(W + "tc")
                            Dim Z As Cell = Tab.NeueZelle(Zeile)
                            Z.Inhalt.Clear()
                            LeseWInhalt(Tc, Z.Inhalt)
                            Zeile.Zellen.Add(Z)
                        Next
                        Tab.Zeilen.Add(Zeile)
                    Next
                    Dim Spalten As Integer = If(Tab.Zeilen.Count > 0, Tab.Zeilen.Max(Function(R) R.Zellen.Count), 0)
                    For i As Integer = 1 To Spalten : Tab.Breiten.Add(0) : Next
                    Behälter.Add(Tab)
                End If
            Next
        End Sub

        Friend Shared Sub SchreibeDocx(Doc As Document, Datei As String)
            Dim Body As New XElement(W + "body")
            Dim Erster As XElement = Nothing
            For Each E As XElement In WInhalt(Doc.Inhalt)
                Body.Add(E)
                If Erster Is Nothing AndAlso E.Name = W + "p" Then Erster = E
            Next
            If Erster Is Nothing Then Erster = New XElement(W + "p") : Body.AddFirst(Erster)
            For Each S As Shape In Doc.ShapeListe
                If S.Bild IsNot Nothing Then Continue For
                Erster.Add(New XElement(W + "r", New XElement(W + "pict", New XElement(V + "shape",
                    New XAttribute("style", String.Format(Globalization.CultureInfo.InvariantCulture,
                        "position:absolute;margin-left:{0}pt;margin-top:{1}pt;width:{2}pt;height:{3}pt", S.Left, S.Top, S.Width, S.Height)),
                    New XElement(V + "textbox", New XElement(W + "txbxContent", WInhalt(S.TextFrame.Inhalt)))))))
            Next
            Body.Add(New XElement(W + "sectPr", New XElement(W + "pgMar", New XAttribute(W + "left", CInt(Doc.PageSetup.LeftMargin * 20)))))
            Dim Xml As New XDocument(New XElement(W + "document", New XAttribute(XNamespace.Xmlns + "w", W.NamespaceName),
                                                  New XAttribute(XNamespace.Xmlns + "v", V.NamespaceName), Body))
            If File.Exists(Datei) Then File.Delete(Datei)
            Using Zip As ZipArchive = ZipFile.Open(Datei, ZipArchiveMode.Create)
                SchreibeTeil(Zip, "[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" &
                    "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">" &
                    "<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/>" &
                    "<Default Extension=""xml"" ContentType=""application/xml""/>" &
                    "<Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/></Types>")
                SchreibeTeil(Zip, "_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" &
                    "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" &
                    "<Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/></Relationships>")
                SchreibeTeil(Zip, "word/document.xml", Xml.Declaration?.ToString() & Xml.ToString(SaveOptions.DisableFormatting))
            End Using
        End Sub

        Private Shared Sub SchreibeTeil(Zip As ZipArchive, Name As String, Text As String)
            Using Sw As New StreamWriter(Zip.CreateEntry(Name).Open(), New Text.UTF8Encoding(False))
                Sw.Write(Text)
            End Using
        End Sub

        Private Shared Function WInhalt(Behälter As List(Of Object)) As List(Of XElement)
            Dim L As New List(Of XElement)
            For Each O As Object In Behälter
                If TypeOf O Is Paragraph Then
                    Dim P As Paragraph = DirectCast(O, Paragraph)
                    Dim E As New XElement(W + "p")
                    If P.Alignment = WdParagraphAlignment.wdAlignParagraphCenter Then E.Add(New XElement(W + "pPr", New XElement(W + "jc", New XAttribute(W + "val", "center"))))
                    Dim R As New XElement(W + "r")
                    If P.Fett <> 0 Then R.Add(New XElement(W + "rPr", New XElement(W + "b")))
                    Dim Stücke() As String = P.Text.Split(CChar(vbTab))
                    For i As Integer = 0 To Stücke.Length - 1
                        If i > 0 Then R.Add(New XElement(W + "tab"))
                        If Stücke(i) <> "" Then R.Add(New XElement(W + "t", New XAttribute(XNamespace.Xml + "space", "preserve"), Stücke(i)))
                    Next
                    E.Add(R)
                    L.Add(E)
                Else
                    Dim Tab As Table = DirectCast(O, Table)
                    Dim E As New XElement(W + "tbl")
                    For Each Zeile As Row In Tab.Zeilen
                        Dim Tr As New XElement(W + "tr")
                        For Each Z As Cell In Zeile.Zellen
                            Dim Innen As List(Of XElement) = WInhalt(Z.Inhalt)
                            If Innen.Count = 0 Then Innen.Add(New XElement(W + "p"))
                            Tr.Add(New XElement(W + "tc", Innen))
                        Next
                        E.Add(Tr)
                    Next
                    L.Add(E)
                End If
            Next
            Return L
        End Function

        ' --- HTML: shapes first (text boxes as div, pictures as img), then paragraphs and tables ---

        Friend Shared Sub SchreibeHtml(Doc As Document, Datei As String)
            Dim Body As New XElement("body")
            For Each S As Shape In Doc.ShapeListe
                If S.Bild IsNot Nothing Then
                    Body.Add(New XElement("img", New XAttribute("class", "shape"), New XAttribute("src", New Uri(S.Bild).AbsoluteUri),
                                          New XAttribute("alt", "")))
                Else
                    Body.Add(New XElement("div", New XAttribute("class", "shape"), HtmlInhalt(S.TextFrame.Inhalt)))
                End If
            Next
            Body.Add(HtmlInhalt(Doc.Inhalt))
            Dim Html As New XElement("html",
                New XElement("head", New XElement("meta", New XAttribute("charset", "utf-8")),
                             New XElement("title", Path.GetFileNameWithoutExtension(Datei)),
                             New XElement("style", "p { margin: 0; white-space: pre-wrap; font-family: Arial, sans-serif; } " &
                                                   "table { border-collapse: collapse; } td { border: 1px solid #808080; padding: 1px 3px; }")),
                Body)
            Dim Einstellung As New XmlWriterSettings With {.OmitXmlDeclaration = True, .Indent = True, .Encoding = New Text.UTF8Encoding(False)}
            Using Wr As XmlWriter = XmlWriter.Create(Datei, Einstellung)
                Wr.WriteDocType("html", Nothing, Nothing, Nothing)
                Html.WriteTo(Wr)
            End Using
        End Sub

        Private Shared Function HtmlInhalt(Behälter As List(Of Object)) As List(Of XElement)
            Dim L As New List(Of XElement)
            For Each O As Object In Behälter
                If TypeOf O Is Paragraph Then
                    Dim P As Paragraph = DirectCast(O, Paragraph)
                    Dim E As New XElement("p")
                    Dim Stil As String = If(P.Alignment = WdParagraphAlignment.wdAlignParagraphCenter, "text-align: center; ", "") &
                                         If(P.Fett <> 0, "font-weight: bold; ", "")
                    If Stil <> "" Then E.Add(New XAttribute("style", Stil.TrimEnd()))
                    E.Add(If(P.Text = "", ChrW(160), P.Text))
                    L.Add(E)
                Else
                    Dim Tab As Table = DirectCast(O, Table)
                    Dim E As New XElement("table")
                    If Tab.Breiten.Exists(Function(B) B > 0) Then
                        E.Add(New XElement("colgroup", Tab.Breiten.Select(Function(B) New XElement("col", If(B > 0, New XAttribute("style", "width: " & Str(B).Trim() & "pt"), Nothing)))))
                    End If
                    For Each Zeile As Row In Tab.Zeilen
                        Dim Tr As New XElement("tr")
                        For Each Z As Cell In Zeile.Zellen
                            If Z.VerdecktVon IsNot Nothing Then Continue For
                            Dim Td As New XElement("td", HtmlInhalt(Z.Inhalt))
                            If Z.Spaltenspanne > 1 Then Td.Add(New XAttribute("colspan", Z.Spaltenspanne))
                            If Z.Zeilenspanne > 1 Then Td.Add(New XAttribute("rowspan", Z.Zeilenspanne))
                            Tr.Add(Td)
                        Next
                        E.Add(Tr)
                    Next
                    L.Add(E)
                End If
            Next
            Return L
        End Function

        ' Reads back an HTML file that SchreibeHtml wrote (for printing a saved preview).
        Friend Shared Sub LeseHtml(Doc As Document)
            Dim Einstellung As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore}
            Dim Xml As XDocument
            Using R As XmlReader = XmlReader.Create(Doc.FullName, Einstellung)
                Xml = XDocument.Load(R)
            End Using
            Dim Body As XElement = Xml.Root.Element("body")
            For Each E As XElement In Body.Elements()
                If E.Name = "div" Then
                    Dim S As New Shape
                    LeseHtmlInhalt(E, S.TextFrame.Inhalt)
                    Doc.ShapeListe.Add(S)
                ElseIf E.Name = "img" Then
                    Dim S As New Shape
                    S.Bild = New Uri(E.Attribute("src").Value).LocalPath
                    Doc.ShapeListe.Add(S)
                End If
            Next
            LeseHtmlInhalt(Body, Doc.Inhalt)
        End Sub

        Private Shared Sub LeseHtmlInhalt(Quelle As XElement, Behälter As List(Of Object))
            For Each E As XElement In Quelle.Elements()
                If E.Name = "p" Then
                    Dim P As New Paragraph(Behälter)
                    P.Text = If(E.Value = ChrW(160), "", E.Value)
                    Dim Stil As String = CStr(E.Attribute("style"))
                    If Stil IsNot Nothing AndAlso Stil.Contains("font-weight: bold") Then P.Fett = -1
                    If Stil IsNot Nothing AndAlso Stil.Contains("text-align: center") Then P.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
                    Behälter.Add(P)
                ElseIf E.Name = "table" Then
                    Dim Tab As New Table
                    Dim Belegt As New Dictionary(Of String, Cell)   ' "row,column" of cells covered by a span
                    Dim Spalten As Integer = 0
                    For Each Tr As XElement In E.Elements("tr")
                        Dim Zeile As New Row
                        Tab.Zeilen.Add(Zeile)
                        Dim Rn As Integer = Tab.Zeilen.Count
                        For Each Td As XElement In Tr.Elements("td")
                            While Belegt.ContainsKey(Rn & "," & (Zeile.Zellen.Count + 1))
                                Dim Leer As Cell = Tab.NeueZelle(Zeile)
                                Leer.Inhalt.Clear()
                                Leer.VerdecktVon = Belegt(Rn & "," & (Zeile.Zellen.Count + 1))
                                Zeile.Zellen.Add(Leer)
                            End While
                            Dim Z As Cell = Tab.NeueZelle(Zeile)
                            Z.Inhalt.Clear()
                            LeseHtmlInhalt(Td, Z.Inhalt)
                            Z.Spaltenspanne = If(Td.Attribute("colspan") Is Nothing, 1, CInt(Td.Attribute("colspan").Value))
                            Z.Zeilenspanne = If(Td.Attribute("rowspan") Is Nothing, 1, CInt(Td.Attribute("rowspan").Value))
                            Dim Cn As Integer = Zeile.Zellen.Count + 1
                            Zeile.Zellen.Add(Z)
                            For R As Integer = Rn To Rn + Z.Zeilenspanne - 1
                                For C As Integer = Cn To Cn + Z.Spaltenspanne - 1
                                    If R <> Rn OrElse C <> Cn Then Belegt(R & "," & C) = Z
                                Next
                            Next
                            While Belegt.ContainsKey(Rn & "," & (Zeile.Zellen.Count + 1)) AndAlso Belegt(Rn & "," & (Zeile.Zellen.Count + 1)) Is Z
                                Dim Leer As Cell = Tab.NeueZelle(Zeile)
                                Leer.Inhalt.Clear()
                                Leer.VerdecktVon = Z
                                Zeile.Zellen.Add(Leer)
                            End While
                        Next
                        While Belegt.ContainsKey(Rn & "," & (Zeile.Zellen.Count + 1))
                            Dim Leer As Cell = Tab.NeueZelle(Zeile)
                            Leer.Inhalt.Clear()
                            Leer.VerdecktVon = Belegt(Rn & "," & (Zeile.Zellen.Count + 1))
                            Zeile.Zellen.Add(Leer)
                        End While
                        Spalten = Math.Max(Spalten, Zeile.Zellen.Count)
                    Next
                    Dim Cols As List(Of XElement) = E.Elements("colgroup").Elements("col").ToList()
                    For i As Integer = 1 To Spalten
                        Tab.Breiten.Add(If(i <= Cols.Count AndAlso Cols(i - 1).Attribute("style") IsNot Nothing, CSng(Val(Cols(i - 1).Attribute("style").Value.Replace("width:", ""))), 0))
                    Next
                    Behälter.Add(Tab)
                End If
            Next
        End Sub
    End Class

    ' Prints a document plainly: text boxes, paragraphs and table rows one below the other.
    Friend Class Ausdruck
        Private ReadOnly mZeilen As New List(Of Object)   ' Paragraph, or Row with its table
        Private ReadOnly mTabelleVon As New Dictionary(Of Row, Table)
        Private ReadOnly mNurErsteSeite As Boolean
        Private ReadOnly mLinks As Single               ' the document's left margin in points
        Private mNächste As Integer

        Friend Sub New(Doc As Document, NurErsteSeite As Boolean)
            mNurErsteSeite = NurErsteSeite
            mLinks = Doc.PageSetup.LeftMargin
            For Each S As Shape In Doc.ShapeListe
                If S.Bild Is Nothing Then Sammle(S.TextFrame.Inhalt)
            Next
            Sammle(Doc.Inhalt)
        End Sub

        Private Sub Sammle(Behälter As List(Of Object))
            For Each O As Object In Behälter
                If TypeOf O Is Paragraph Then
                    mZeilen.Add(O)
                Else
                    For Each R As Row In DirectCast(O, Table).Zeilen
                        mZeilen.Add(R)
                        mTabelleVon(R) = DirectCast(O, Table)
                    Next
                End If
            Next
        End Sub

        ' The fonts live until the printout is done: under Mono the page is drawn out later.
        Private ReadOnly mSchriften As New Dictionary(Of String, System.Drawing.Font)

        Private Function Schrift(Größe As Single, Fett As Boolean) As System.Drawing.Font
            Dim Schlüssel As String = Größe & "/" & Fett
            If Not mSchriften.ContainsKey(Schlüssel) Then
                mSchriften(Schlüssel) = New System.Drawing.Font("Arial", Größe, If(Fett, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
            End If
            Return mSchriften(Schlüssel)
        End Function

        Friend Sub Drucke(Kopien As Short)
            Using Pd As New System.Drawing.Printing.PrintDocument
                Pd.PrinterSettings.Copies = Kopien
                AddHandler Pd.PrintPage, AddressOf Seite
                mNächste = 0
                Pd.Print()
            End Using
            For Each F As System.Drawing.Font In mSchriften.Values : F.Dispose() : Next
        End Sub

        Private Sub Seite(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
            ' Drawn in points, from the document's left margin, as wide as the page less both margins; text
            ' is drawn and measured through the program's print mends (DruckText, DruckMass).
            e.Graphics.PageUnit = System.Drawing.GraphicsUnit.Point
            Dim M As System.Drawing.Rectangle = e.MarginBounds
            Dim Rand As New System.Drawing.RectangleF(mLinks, M.Top * 0.72F, e.PageBounds.Width * 0.72F - 2 * mLinks, M.Height * 0.72F)
            Dim Y As Single = Rand.Top
            While mNächste < mZeilen.Count
                Dim Höhe As Single = Zeichne(e.Graphics, mZeilen(mNächste), Rand.Left, Y, Rand.Width, False)
                If Y + Höhe > Rand.Bottom AndAlso Y > Rand.Top Then Exit While
                Zeichne(e.Graphics, mZeilen(mNächste), Rand.Left, Y, Rand.Width, True)
                Y += Höhe
                mNächste += 1
            End While
            e.HasMorePages = mNächste < mZeilen.Count AndAlso Not mNurErsteSeite
        End Sub

        ' Line height in points.
        Private Shared Function Zeilenhöhe(F As System.Drawing.Font) As Single
            Return F.SizeInPoints * 1.25F
        End Function

        ' Text is drawn line by line at a point and cut to the width (no StringFormat, no measuring
        ' with a width: under Mono a printout then draws no more text into rectangles).
        Private Shared Function Passend(G As System.Drawing.Graphics, Text As String, F As System.Drawing.Font, Breite As Single) As String
            While Text.Length > 0 AndAlso Global.ValteVio.MODULE1.DruckMass(G, Text, F).Width > Breite
                Text = Text.Substring(0, Text.Length - 1)
            End While
            Return Text
        End Function

        ' Draws one paragraph or table row (only measures it when Malen is False); returns its height.
        Private Function Zeichne(G As System.Drawing.Graphics, O As Object, X As Single, Y As Single, Breite As Single, Malen As Boolean) As Single
            If TypeOf O Is Paragraph Then
                Dim P As Paragraph = DirectCast(O, Paragraph)
                Dim PF As System.Drawing.Font = Schrift(Math.Max(P.FontSize, 4), P.Fett <> 0)
                Dim Text As String = Passend(G, P.Text.Replace(vbTab, "    "), PF, Breite)
                Dim H As Single = Zeilenhöhe(PF)
                Dim Start As Single = X
                If P.Alignment = WdParagraphAlignment.wdAlignParagraphCenter Then Start = X + (Breite - Global.ValteVio.MODULE1.DruckMass(G, Text, PF).Width) / 2
                If Malen Then Global.ValteVio.MODULE1.DruckText(G, Text, PF, System.Drawing.Brushes.Black, Start, Y)
                Return H
            End If
            Dim Zeile As Row = DirectCast(O, Row)
            Dim Tab As Table = mTabelleVon(Zeile)
            ' Unset column widths share what is left.
            Dim Breiten(Zeile.Zellen.Count - 1) As Single
            Dim Gesetzt As Single = 0, Offen As Integer = 0
            For i As Integer = 0 To Breiten.Length - 1
                Breiten(i) = If(i < Tab.Breiten.Count, Tab.Breiten(i), 0)
                Gesetzt += Breiten(i)
                If Breiten(i) = 0 Then Offen += 1
            Next
            For i As Integer = 0 To Breiten.Length - 1
                If Breiten(i) = 0 Then Breiten(i) = Math.Max(Breite - Gesetzt, Breite / 2) / Math.Max(Offen, 1)
            Next
            Dim Höhe As Single = 0
            Dim F As System.Drawing.Font = Schrift(8, False)
            Dim Links As Single = X
            For i As Integer = 0 To Breiten.Length - 1
                Dim Z As Cell = Zeile.Zellen(i)
                If Z.VerdecktVon Is Nothing Then
                    Dim W As Single = Breiten(i)
                    For k As Integer = i + 1 To Math.Min(i + Z.Spaltenspanne - 1, Breiten.Length - 1) : W += Breiten(k) : Next
                    Dim Absätze As List(Of Paragraph) = Dateien.AbsätzeIn(Z.Inhalt)
                    Höhe = Math.Max(Höhe, Zeilenhöhe(F) * Absätze.Count + 2)
                    If Malen Then
                        For k As Integer = 0 To Absätze.Count - 1
                            Global.ValteVio.MODULE1.DruckText(G, Passend(G, Absätze(k).Text.Replace(vbTab, " "), F, W - 4), F, System.Drawing.Brushes.Black, Links + 2, Y + 1 + k * Zeilenhöhe(F))
                        Next
                    End If
                End If
                Links += Breiten(i)
            Next
            Höhe = Math.Max(Höhe, Zeile.Height)
            If Malen Then
                Links = X
                For i As Integer = 0 To Breiten.Length - 1
                    G.DrawRectangle(System.Drawing.Pens.Gray, Links, Y, Breiten(i), Höhe)
                    Links += Breiten(i)
                Next
            End If
            Return Höhe
        End Function
    End Class

End Namespace
