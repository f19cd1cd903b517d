Option Strict Off
Option Explicit On

Imports VBShell
Module modShell
	'/// ----------------------------------------------------------------------------
	' Module used to interact with the shell API.
	'///--------------------------------------------------------------------------
	
	Public Enum SpecialFolderIDs
		sfidDESKTOP = &H0
		sfidPROGRAMS = &H2
		sfidPERSONAL = &H5
		''' <summary>
		''' Members without a value take the previous value plus one, so this is 6 and the next
		''' three follow.
		''' </summary>
		sfidFAVORITES
		sfidSTARTUP
		sfidRECENT
		sfidSENDTO
		sfidSTARTMENU = &HB
		
		sfidDESKTOPDIRECTORY = &H10
		sfidNETHOOD = &H13
		''' <summary>
		''' Takes &amp;H14 from the member above; inserting a member before it shifts this and every
		''' later value.
		''' </summary>
		sfidFONTS
		sfidTEMPLATES
		sfidCOMMON_STARTMENU
		sfidCOMMON_PROGRAMS
		sfidCOMMON_STARTUP
		sfidCOMMON_DESKTOPDIRECTORY
		sfidAPPDATA
		sfidPRINTHOOD
		sfidProgramFiles = &H10000
		sfidCommonFiles
	End Enum
	
	
	Public Const NOERROR As Short = 0
	Public Const gintMAX_PATH_LEN As Short = 260
	Public Const gstrSEP_URLDIR As String = "/"
	Public Const gstrSEP_DIR As String = "\"
	Public Declare Function SHGetSpecialFolderLocation Lib "shell32"  (ByVal hwndOwner As Integer, ByVal nFolder As SpecialFolderIDs, ByRef pIdl As Integer) As Integer
	Public Declare Function SHGetPathFromIDListA Lib "shell32"  (ByVal pIdl As Integer, ByVal pszPath As String) As Integer
	Public Declare Function SHGetDesktopFolder Lib "shell32"  (ByRef pshf As IVBShellFolder) As Integer
	Public Declare Function SHGetMalloc Lib "shell32"  (ByRef pMalloc As IVBMalloc) As Integer
	Public Declare Function AddFontResource Lib "gdi32"  Alias "AddFontResourceA"(ByVal lpFilename As String) As Integer
	

	
	Public Sub AddDirSep(ByRef strPathName As String )
		
		strPathName = RTrim(strPathName)
		
		' A trailing "/" or "\" counts as a separator. An empty string becomes "\".
		If Right(strPathName, Len(gstrSEP_URLDIR)) <> gstrSEP_URLDIR Then
			If Right(strPathName, Len(gstrSEP_DIR)) <> gstrSEP_DIR Then
				strPathName = strPathName & gstrSEP_DIR
			End If
		End If
	End Sub
	
	Public Function StringFromBuffer(ByRef Buffer As String) As String
		
		Dim nPos As Integer
		
		' The API pads the buffer with nulls, so the text ends at the first one; with no null the
		' whole buffer is returned.
		nPos = InStr(Buffer, vbNullChar)
		
		If nPos > 0 Then
			StringFromBuffer = Left(Buffer, nPos - 1)
		Else
			StringFromBuffer = Buffer
		End If
		
	End Function
	
	Public Function GetWindowsFontDir() As String
		' returns the fully qualified path (UNC) for the Windows Font folder
		
		Dim sPath As String
		Dim nhIdl As Integer
		Dim rtn As Integer
		Dim pShlMalloc As IVBMalloc
		
		sPath = ""
		rtn = SHGetSpecialFolderLocation(0, SpecialFolderIDs.sfidFONTS, nhIdl)
		
		If rtn = NOERROR Then
			' The A-suffixed API writes into this string, so it needs room for a full path before
			' the call.
			sPath = New String(Chr(0), gintMAX_PATH_LEN)
			
			SHGetPathFromIDListA(nhIdl, sPath)
			SHGetMalloc(pShlMalloc)
			
			' The ID list was allocated by the shell and must be freed with the shell allocator
			' once the path has been read.
			pShlMalloc.Free(nhIdl)
			sPath = StringFromBuffer(sPath)
		End If
		
		' If the folder lookup fails, sPath is still empty here and the result is "\".
		AddDirSep(sPath)
		
		GetWindowsFontDir = sPath
		
	End Function
	
	Public Function LongPath(ByRef Path As String) As String
		
		' *****************************************************************
		' * This routine converts short filenames to their long equivalent.
		' * If the user passes a filename without a path, relative to the
		' * current directory, then the short filename is converted to the
		' * long filename and relative path.  This routine fails if the
		' * path is not valid.  If the user is in the root directory and
		' * she types "Short.data" as a filename, then the conversion will
		' * result in "Long Filename.data" (the current path) not
		' * "C:\Long Filename.data".  Likewise, if the filename is in a
		' * folder in the root then Short.data could be converted to
		' * "Long Folder\Long Filename.data" not "C:\Long Folder\Long Filename.data".
		' *****************************************************************
		Dim LongPathName As String
		Dim PathPointer As Integer
		Dim ShellFolder As IVBShellFolder
		Dim LongPathBuffer As String
		Dim pShlMalloc As IVBMalloc
		Dim nRequired As Integer
		LongPathName = ""
		
		' An empty input skips the shell calls and returns an empty string.
		If Len(Path) > 0 Then
			SHGetDesktopFolder(ShellFolder)
			ShellFolder.ParseDisplayName(0, 0, Path, nRequired, PathPointer, 0)
			LongPathBuffer = New String(Chr(0), gintMAX_PATH_LEN)
			SHGetPathFromIDListA(PathPointer, LongPathBuffer)
			' Free the memory Windows uses to pass the Pointer.
			SHGetMalloc(pShlMalloc)
			pShlMalloc.Free(PathPointer)
			LongPathName = StringFromBuffer(LongPathBuffer)
		End If
		
		LongPath = LongPathName
		
		
	End Function
	
	Public Sub MakeLongPath(ByRef Path As String)
		' If LongPath raises an error, the assignment is skipped and Path keeps its original
		' value.
		On Error Resume Next
		Path = LongPath(Path)
	End Sub
	
	''' <summary>
	''' ByVal keeps the caller's string unchanged; the result is the long form, or the input when
	''' conversion fails.
	''' </summary>
	Public Function GetLongPathName(ByVal strShortPath As String) As String
		MakeLongPath(strShortPath)
		GetLongPathName = strShortPath
	End Function
End Module
