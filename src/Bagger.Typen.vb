' Declares three fixed-size record structures nested in Bagger. The first has four 18-element
' Short arrays, the second holds a person's data, and the third holds a long identity string; each
' record carries file and tournament numbers. Every string field has a fixed length for both
' Visual Basic file functions and marshalling, so each record occupies a constant size.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Class Bagger

    Private Structure PlatzZuordnungsTyp1
        Dim TurnierNr As Short
        ''' <summary>
        ''' VBFixedString sets the length seen by the Visual Basic file functions and MarshalAs sets
        ''' the interop length, and both say 40, so the two layouts agree.
        ''' </summary>
        <VBFixedString(40), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=40)> Dim Name As String
        Dim FileNR As Short
        Dim PPar As Short
        Dim PNr As Short
        Dim CR As Single
        Dim Slope As Short
        Dim Farbe As Short
        Dim AbschlagGeschlecht As Short
        Dim Leer3 As Short
        Dim leer4 As Short
        Dim CrDelta As Short
        <VBFixedString(20), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=20)> Dim Platzfolge As String
        Dim Geschlecht As Short
        <VBFixedString(40), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=40)> Dim Altersklassen As String
        <VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Dim NettoKlassen As String

        ''' <summary>
        ''' A bound of 17 means 18 elements, indexed 0 to 17. The attribute fixes the stored size
        ''' but does not allocate the array.
        ''' </summary>
        <VBFixedArray(17)> Dim Par() As Short
        <VBFixedArray(17)> Dim Vor() As Short
        <VBFixedArray(17)> Dim NR() As Short
        <VBFixedArray(17)> Dim Laenge() As Short

        ''' <summary>
        ''' Call this on each new instance before touching the arrays, because a structure starts
        ''' with them as Nothing. ReDim to 17 matches the declared fixed bound.
        ''' </summary>
        Public Sub Initialize()
            ReDim Par(17)
            ReDim Vor(17)
            ReDim NR(17)
            ReDim Laenge(17)
        End Sub
    End Structure

    Private Structure SpielerAlleTyp
        <VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Dim Name As String
        Dim NR As Short
        Dim Geschlecht As Short
        Dim Stamm As Single
        Dim Pro As Boolean
        Dim Alter As Short
        <VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Dim Club As String
        Dim FileNr As Short
        Dim TurnierNr As Short
        Dim LastUpdate As Date
    End Structure

    Private Structure TeamXtyp
        Dim FileNr As Short
        Dim TurnierNr As Short
        <VBFixedString(250), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=250)> Dim Identity As String
    End Structure

End Class
