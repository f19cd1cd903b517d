' Reports the whole screen's size and logical resolution, in pixels and in twips. Each property
' gets a fresh screen device context with GetDC(0), reads GetDeviceCaps, and releases the context
' before returning. No state is shared, so the properties can be read in any order. Twip values
' use 1440 twips per logical inch.
Option Strict Off
Option Explicit On

Module modScreenRes
	
	Private Declare Function GetDC Lib "user32"  (ByVal hwnd As Integer) As Integer
	Private Declare Function GetDeviceCaps Lib "gdi32"  (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
	Private Declare Function ReleaseDC Lib "user32"  (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
	
	''' <summary>
	''' GetDeviceCaps indexes for the screen's width and height in pixels.
	''' </summary>
	Private Const HORZRES As Short = 8
	Private Const VERTRES As Short = 10
	
	''' <summary>
	''' GetDeviceCaps indexes for logical pixels per inch, horizontally and vertically.
	''' </summary>
	Private Const LOGPIXELSX As Short = 88
	Private Const LOGPIXELSY As Short = 90
	
	Public ReadOnly Property dpiX() As Integer
		Get
			Dim hDC As Integer
			Dim lRet As Integer
			hDC = GetDC(0)
			lRet = GetDeviceCaps(hDC, LOGPIXELSX)
			' Releasing at once means no property keeps a screen context between calls.
			ReleaseDC(0, hDC)
			dpiX = lRet
		End Get
	End Property
	Public ReadOnly Property dpiY() As Integer
		Get
			Dim hDC As Integer
			Dim lRet As Integer
			hDC = GetDC(0)
			lRet = GetDeviceCaps(hDC, LOGPIXELSY)
			ReleaseDC(0, hDC)
			dpiY = lRet
		End Get
	End Property
	Public ReadOnly Property ScreenHeightTWIPS() As Single
		Get
			Dim hDC As Integer
			Dim lRet As Integer
			Dim lDpiY As Integer
			hDC = GetDC(0)
			lRet = GetDeviceCaps(hDC, VERTRES)
			lDpiY = GetDeviceCaps(hDC, LOGPIXELSY)
			ReleaseDC(0, hDC)
			' The division runs in floating point before CSng. For example, 1080 pixels at 96 dpi
			' gives 1080 * 15 = 16200 twips.
			ScreenHeightTWIPS = CSng(lRet * (1440 / lDpiY))
		End Get
	End Property
	Public ReadOnly Property ScreenHeightPixels() As Integer
		Get
			Dim hDC As Integer
			Dim lRet As Integer
			hDC = GetDC(0)
			lRet = GetDeviceCaps(hDC, VERTRES)
			ReleaseDC(0, hDC)
			ScreenHeightPixels = lRet
		End Get
	End Property
	Public ReadOnly Property ScreenWidthTWIPS() As Single
		Get
			Dim hDC As Integer
			Dim lRet As Integer
			Dim lDpiX As Integer
			hDC = GetDC(0)
			lRet = GetDeviceCaps(hDC, HORZRES)
			lDpiX = GetDeviceCaps(hDC, LOGPIXELSX)
			ReleaseDC(0, hDC)
			ScreenWidthTWIPS = CSng(lRet * (1440 / lDpiX))
		End Get
	End Property
	Public ReadOnly Property ScreenWidthPixels() As Integer
		Get
			Dim hDC As Integer
			Dim lRet As Integer
			hDC = GetDC(0)
			lRet = GetDeviceCaps(hDC, HORZRES)
			ReleaseDC(0, hDC)
			ScreenWidthPixels = lRet
		End Get
	End Property
	Public ReadOnly Property TwipsPerPixelX() As Single
		Get
			Dim hDC As Integer
			Dim lRet As Integer
			hDC = GetDC(0)
			lRet = GetDeviceCaps(hDC, LOGPIXELSX)
			ReleaseDC(0, hDC)
			' At 96 dpi this gives 15 twips per pixel, and at 120 dpi it gives 12.
			TwipsPerPixelX = CSng(1440 / lRet)
			
		End Get
	End Property
	Public ReadOnly Property TwipsPerPixelY() As Single
		Get
			Dim hDC As Integer
			Dim lRet As Integer
			hDC = GetDC(0)
			lRet = GetDeviceCaps(hDC, LOGPIXELSY)
			ReleaseDC(0, hDC)
			TwipsPerPixelY = CSng(1440 / lRet)
			
		End Get
	End Property
End Module
