' Stand-in for the VB6 type library VBShell (IShellFolder and IMalloc as VB interfaces).
' Only the members modShell calls; nothing in the program reaches them under Mono.
Namespace Global.VBShell
    Public Interface IVBShellFolder
        Function ParseDisplayName(ByVal hwndOwner As Integer, ByVal pbcReserved As Integer, ByVal lpszDisplayName As String, ByRef pchEaten As Integer, ByRef ppidl As Integer, ByVal pdwAttributes As Integer) As Integer
    End Interface
    Public Interface IVBMalloc
        Sub Free(ByVal pv As Integer)
    End Interface
End Namespace
