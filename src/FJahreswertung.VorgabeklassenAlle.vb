' Builds the class limits shown in the six rows of List3. NettoKl is called either once for a
' shared set of classes or once each for men and women. Its lower limits (m1) and upper limits
' (m2) are copied into the Gback and Mback tables by group. Each row's base text from List3Items
' then gets the matching ranges appended. ComboGeschlecht picks whether men's, women's or both
' sets appear, and the ausserhalb block writes both genders side by side when one shared line
' cannot be used.
Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form

    Dim HandiMax As Short
    Dim m As String
    Dim w As String

    ''' <summary>
    ''' Recomputes the limits and rewrites all six List3 rows. It reads Tage, Einstellung and
    ''' ComboGeschlecht and returns nothing, so its only visible effect is the list text.
    ''' </summary>
    Private Sub VorgabeklassenAlle()
        Dim k As Short
        Dim DName As String
        Dim Weibl As Boolean
        Dim ok As Boolean
        Dim Herr As Boolean
        Dim k_nach As Short
        Dim i As Short
        Dim m1(), m2() As Single
        Dim KlNamen As Object
        Dim g1_m As Single, Ma_m As Single, g1_f As Single, Ma_f As Single
        Dim g1 As Single, Ma As Single
        Dim MaxV As Short
        Dim h As Short
        Dim Text, p As String
        Dim a(5) As String
        Dim Anz(2) As Short
        ' Both tables are indexed (group, count-1, class). Group 0 holds men, 1 women, and 2 the
        ' single set used when the class setting is 3. Gback takes upper limits from m2 and Mback
        ' takes lower limits from m1.
        Dim Gback(2, 5, 5) As Single
        Dim Mback(2, 5, 5) As Single
        Dim c As Short

        MaxV = 6
        ' m1 and m2 get indices 0 to 6. The copy loops read them from index 1 upward, so slot 0 is
        ' never shown.
        ReDim m1(MaxV), m2(MaxV)
        KlNamen = New Object() {"A", "B", "C", "D", "E", "F"}
        Weibl = False
        ok = False
        Herr = False
        ' Each group starts with a count of 1, so Anz(g)-1 addresses table row 0 unless NettoKl
        ' changes the count it is handed.
        For i = 0 To 2
            Anz(i) = 1
        Next i
        Text = Tage.Datum
        ' ok is False here, so k_nach is 36.
        k_nach = IIf(ok, 72, 36)
        h = Einstellung.HandiMax / 10
        ' Herr is fixed to False above, so only this branch runs. The Else branch, using KlasseE
        ' and the E limit lists, is reached only if Herr is set to True.
        If Not Herr Then
            ' Setting 3 computes one shared set into group 2. Any other value computes men's and
            ' women's sets separately into groups 0 and 1.
            If Tage.Klasse = 3 Then
                NettoKl(ok, k, Anz(2), m1, m2, Tage.KlHandi_m, Text)
                c = Anz(2)
                For i = 0 To 5
                    ' Only the first Anz entries are copied. With a count of 4, classes 0 to 3 are
                    ' filled and classes 4 and 5 stay 0, since the tables are local.
                    If i <= Anz(2) - 1 Then
                        Gback(2, Anz(2) - 1, i) = m2(i + 1)
                        Mback(2, Anz(2) - 1, i) = m1(i + 1)
                    End If
                Next i
            Else
                NettoKl(ok, k, Anz(0), m1, m2, Tage.KlHandi_m, Text)
                c = Anz(0)
                For i = 0 To 5
                    If i <= Anz(0) - 1 Then
                        Gback(0, Anz(0) - 1, i) = m2(i + 1)
                        Mback(0, Anz(0) - 1, i) = m1(i + 1)
                    End If
                Next i
                ' m1 and m2 are reused for the women's call, so the men's values must be copied
                ' out first, as the loop above does.
                NettoKl(ok, k, Anz(1), m1, m2, Tage.KlHandi_f, Text)
                c = Anz(1)
                For i = 0 To 5
                    If i <= Anz(1) - 1 Then
                        Gback(1, Anz(1) - 1, i) = m2(i + 1)
                        Mback(1, Anz(1) - 1, i) = m1(i + 1)
                    End If
                Next i
            End If
        Else
            If Tage.KlasseE = 3 Then
                NettoKl(ok, k, Anz(2), m1, m2, Tage.KlHandiE_m, Text)
                c = Anz(2)
                For i = 0 To 5
                    If i <= Anz(2) - 1 Then
                        Gback(2, Anz(2) - 1, i) = m2(i + 1)
                        Mback(2, Anz(2) - 1, i) = m1(i + 1)
                    End If
                Next i
            Else
                NettoKl(ok, k, Anz(0), m1, m2, Tage.KlHandiE_m, Text)
                c = Anz(0)
                For i = 0 To 5
                    If i <= Anz(0) - 1 Then
                        Gback(0, Anz(0) - 1, i) = m2(i + 1)
                        Mback(0, Anz(0) - 1, i) = m1(i + 1)
                    End If
                Next i
                NettoKl(ok, k, Anz(1), m1, m2, Tage.KlHandiE_f, Text)
                c = Anz(1)
                For i = 0 To 5
                    If i <= Anz(1) - 1 Then
                        Gback(1, Anz(1) - 1, i) = m2(i + 1)
                        Mback(1, Anz(1) - 1, i) = m1(i + 1)
                    End If
                Next i
            End If
        End If

        ' This is the same condition that chose group 2 above, so these rows are drawn from the
        ' shared set.
        If (Herr And Tage.KlasseE = 3) Or (Not Herr And Tage.Klasse = 3) Then
            For i = 1 To 6
                ' Each row starts again from its base text. A row beyond the count is written back
                ' with only that text, which removes limits left from an earlier run.
                p = List3Items(i - 1)
                If i <= Anz(2) Then
                    g1 = Gback(2, Anz(2) - 1, i - 1)
                    Ma = Mback(2, Anz(2) - 1, i - 1)
                    p = p & " "
                    ' -100 marks a class with no lower limit. A lower limit of 12.5 with an upper
                    ' limit of 20 gives " 12.5 - 20.0", while -100 with 20 gives " -20.0".
                    If Not Ma = -100 Then
                        p = p & String.Format("{0:0.0}", Ma)
                        DName = " - "
                    Else
                        DName = "-"
                    End If
                    p = p & DName & String.Format("{0:0.0}", g1)
                End If
                'UPGRADE_WARNING: Couldn't resolve default property of object List3.Items(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                List3.Items(i - 1) = p
            Next i
        Else
            ' Index 0 shows both genders, 1 men only and 2 women only. Any other index leaves
            ' List3 unchanged.
            If ComboGeschlecht.SelectedIndex = 0 Then
                ' One shared line per class is shown only when both sets have the same count and
                ' equal upper limits; lower limits are not compared. Any difference jumps to
                ' ausserhalb.
                If Anz(0) = Anz(1) Then
                    For i = 1 To Anz(0)
                        If Not Gback(0, Anz(0) - 1, i - 1) = Gback(1, Anz(1) - 1, i - 1) Then GoTo ausserhalb
                    Next i
                    For i = 1 To 6
                        p = List3Items(i - 1)
                        If i <= Anz(0) Then
                            g1_m = Gback(0, Anz(0) - 1, i - 1)
                            Ma_m = Mback(0, Anz(0) - 1, i - 1)
                            p = p & " "

                            If Not Ma_m = -100 Then
                                p = p & String.Format("{0:0.0}", Ma_m)
                                DName = " - "
                            Else
                                DName = "-"
                            End If

                            p = p & DName & String.Format("{0:0.0}", g1_m)
                        End If
                        'UPGRADE_WARNING: Couldn't resolve default property of object List3.Items(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        List3.Items(i - 1) = p
                    Next i
                Else
                    GoTo ausserhalb
                End If
            ElseIf ComboGeschlecht.SelectedIndex = 1 Then
                ' Shows men's limits only, taken from group 0, in the same row format as above.
                For i = 1 To 6
                    p = List3Items(i - 1)
                    If i <= Anz(0) Then
                        g1_m = Gback(0, Anz(0) - 1, i - 1)
                        Ma_m = Mback(0, Anz(0) - 1, i - 1)
                        p = p & " "

                        If Not Ma_m = -100 Then
                            p = p & String.Format("{0:0.0}", Ma_m)
                            DName = " - "
                        Else
                            DName = "-"
                        End If

                        p = p & DName & String.Format("{0:0.0}", g1_m)
                    End If
                    'UPGRADE_WARNING: Couldn't resolve default property of object List3.Items(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    List3.Items(i - 1) = p
                Next i
            ElseIf ComboGeschlecht.SelectedIndex = 2 Then
                ' Shows women's limits only, taken from group 1, in the same row format as above.
                For i = 1 To 6
                    p = List3Items(i - 1)
                    If i <= Anz(1) Then
                        g1_f = Gback(1, Anz(1) - 1, i - 1)
                        Ma_f = Mback(1, Anz(1) - 1, i - 1)
                        p = p & " "
                        If Not Ma_f = -100 Then
                            p = p & String.Format("{0:0.0}", Ma_f)
                            DName = " - "
                        Else
                            DName = "-"
                        End If

                        p = p & DName & String.Format("{0:0.0}", g1_f)
                    End If
                    'UPGRADE_WARNING: Couldn't resolve default property of object List3.Items(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    List3.Items(i - 1) = p
                Next i
            End If
        End If
        ' Keeps the normal paths from falling through into the combined display below.
        Exit Sub
ausserhalb:
        ' Writes men's and women's ranges into one row as "m …, w …". A row is filled if either
        ' gender has that class, so the row count is the larger of the two counts.
        For i = 1 To 6
            p = List3Items(i - 1)
            If i <= Anz(0) Or i <= Anz(1) Then
                g1_m = Gback(0, Anz(0) - 1, i - 1)
                Ma_m = Mback(0, Anz(0) - 1, i - 1)
                g1_f = Gback(1, Anz(1) - 1, i - 1)
                Ma_f = Mback(1, Anz(1) - 1, i - 1)
                p = p & " "
                ' Where both genders have the class, only the men's lower limit is checked for
                ' -100; when it is -100, both genders show only their upper limits.
                If i > Anz(0) Then
                    p = p & " w " & IIf(Ma_f = -100, "-", String.Format("{0:0.0}", Ma_f) & " - ") & String.Format("{0:0.0}", g1_f)
                ElseIf i > Anz(1) Then
                    p = p & " m " & IIf(Ma_m = -100, "-", String.Format("{0:0.0}", Ma_m) & " - ") & String.Format("{0:0.0}", g1_m)
                ElseIf Not Ma_m = -100 Then
                    p = p & " m " & String.Format("{0:0.0}", Ma_m) & " - " & String.Format("{0:0.0}", g1_m) & ", w " & String.Format("{0:0.0}", Ma_f) & " - " & String.Format("{0:0.0}", g1_f)
                Else
                    p = p & " m -" & String.Format("{0:0.0}", g1_m) & ", w -" & String.Format("{0:0.0}", g1_f)
                End If
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object List3.Items(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            List3.Items(i - 1) = p
        Next i
    End Sub

End Class
