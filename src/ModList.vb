Module ModList
    ''' <summary>
    ''' Reads a start time such as "08:10" or "08:10 PM" (myDTFI) into Zeit and returns it in the
    ''' start list's format: hh:mm tt with AMPM, else HH:mm. The callers then add the interval to Zeit.
    ''' </summary>
    Function stringTimeadd(ByRef Zeit As Date, ByVal Text As String) As String
        Zeit = Date.Parse(Text, myDTFI)
        stringTimeadd = Zeit.ToString(IIf(AMPM, "hh", "HH") & ":mm", myDTFI) & RTrim(Zeit.ToString(" tt", myDTFI))
    End Function
End Module
