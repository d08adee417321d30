' Declares Win32 functions, structures and constants from user32, kernel32, gdi32 and comctl32 for
' the rest of the program. They cover creating and driving tooltip windows through SendMessageA,
' keeping windows on top, short path names, INI file access, loading fonts from memory and
' reparenting windows. GetShortPath, SiempreEncima and NoSiempreEncima wrap some of these calls
' for direct use. Older declarations pass handles as Integer, while the Auto ones at the end use
' IntPtr.
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices

Public Module funApi

	Public Declare Function CreateWindowEx Lib "user32.dll" Alias "CreateWindowExA" (ByVal dwExStyle As Integer, _
			ByVal lpClassName As String, ByVal lpWindowName As String, ByVal dwStyle As Integer, ByVal X As Integer, _
			ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As Integer, _
			ByVal hMenu As Integer, ByVal hInstance As Integer, ByRef lpParam As Integer) As Integer

	<DllImport("user32.DLL", EntryPoint:="DestroyWindow")> _
	Public Function DestroyWindow(ByVal hwnd As Integer) As Integer
	End Function

	''' <summary>
	''' Three aliases of SendMessageA differ only in lParam: a TOOLINFO passed by reference, a
	''' string, or a plain integer.
	''' </summary>
	Public Declare Function SendMessageBT Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As TOOLINFO) As Integer

	Public Declare Function SendMessageStr Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
	Public Declare Function SendMessageLong Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

	''' <summary>
	''' Passed by reference to SendMessageBT, so the field order must match the native tooltip
	''' structure.
	''' </summary>
	Public Structure TOOLINFO
		Dim lSize As Integer
		Dim lFlags As Integer
		Dim hwnd As Integer
		Dim lId As Integer
		Dim lpRect As RECT
		Dim hInstance As Integer
		Dim lpStr As String
		Dim lParam As Integer
	End Structure

	Public Structure RECT
		Dim left As Integer
		Dim top As Integer
		Dim right As Integer
		Dim bottom As Integer
	End Structure

	Public Structure POINTAPI
		Dim X As Integer
		Dim Y As Integer
	End Structure

	<DllImport("user32.DLL", EntryPoint:="ClientToScreen")> _
	Public Function ClientToScreen(ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
	End Function

	<DllImport("user32.DLL", EntryPoint:="SetWindowPos")> _
	Public Sub SetWindowPos(ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer)
	End Sub

	<DllImport("kernel32.dll", EntryPoint:="GetShortPathName")> _
	Public Function GetShortPathName(ByVal lpszLongPath As String, ByVal lpszShortPath As StringBuilder, ByVal cchBuffer As Integer) As Integer
	End Function

	Public Const SWP_NOSIZE = 1
	Public Const SWP_NOMOVE = 2
	Public Const SWP_NOACTIVATE = 16
	''' <summary>
	''' 2 Or 1 Or 16 gives 19, so SetWindowPos changes only the z-order and leaves size, position
	''' and activation as they are.
	''' </summary>
	Public Const wFlags = SWP_NOMOVE Or SWP_NOSIZE Or SWP_NOACTIVATE
	Public Const HWND_TOPMOST = -1
	Public Const HWND_NOTOPMOST = -2

	Public Const TTF_IDISHWND As Short = &H1S
	Public Const TTF_CENTERTIP As Short = &H2S
	Public Const TTF_SUBCLASS As Short = &H10S
	Public Const TTF_TRACK As Short = &H20S
	Public Const TTF_TRANSPARENT As Short = &H100S

	Public Const TTS_ALWAYSTIP As Short = &H1S
	Public Const TTS_NOPREFIX As Short = &H2S
	Public Const TTS_NOANIMATE As Short = &H10S
	Public Const TTS_NOFADE As Short = &H20S
	Public Const TTS_BALLOON As Short = &H40S
	Public Const TTS_CLOSE As Short = &H80S

	''' <summary>
	''' Tooltip messages are offsets from WM_USER (&amp;H400); for example TTM_ADDTOOLA is
	''' &amp;H404.
	''' </summary>
	Public Const TTM_ACTIVATE As Integer = (WM_USER + 1)
	Public Const TTM_ADDTOOLA As Integer = (WM_USER + 4)
	Public Const TTM_UPDATETIPTEXTA As Integer = (WM_USER + 12)
	Public Const TTM_SETMAXTIPWIDTH As Integer = (WM_USER + 24)
	Public Const TTM_SETTIPBKCOLOR As Integer = (WM_USER + 19)
	Public Const TTM_SETTIPTEXTCOLOR As Integer = (WM_USER + 20)
	Public Const TTM_SETTITLE As Integer = (WM_USER + 32)
	Public Const TTM_SETWINDOWTHEME As Integer = &H200B
	Public Const TTM_SETDELAYTIME As Integer = &H403
	Public Const TTM_TRACKACTIVATE As Integer = &H411
	Public Const TTM_TRACKPOSITION As Integer = &H412

	''' <summary>
	''' Passed as wParam with TTM_SETDELAYTIME to choose which delay to set.
	''' </summary>
	Public Const TTDT_AUTOPOP As Short = 2
	Public Const TTDT_INITIAL As Short = 3

	'Si tiene un String:
	'TTM_ADDTOOLA
	'TTM_UPDATETIPTEXTA
	'TTM_SETTITLE

	'Si tiene un Long:
	'TTM_SETDELAYTIME
	'TTM_SETMAXTIPWIDTH
	'TTM_SETTIPBKCOLOR
	'TTM_SETTIPTEXTCOLOR

	Public Const CW_USEDEFAULT = &H80000000
	Public Const SC_SIZE As Integer = &HF000
	Public Const SC_MAXIMIZE As Integer = &HF030
	Public Const SC_MINIMIZE As Integer = &HF020
	Public Const SC_CLOSE As Integer = &HF060
	Public Const SC_RESTORE As Integer = &HF120
	Public Const WM_DESTROY As Integer = &H2
	Public Const WM_CLOSE As Integer = &H10
	Public Const WM_QUERYENDSESSION As Integer = &H11
	Public Const WM_SETFONT As Integer = &H30
	Public Const WM_KEYDOWN As Integer = &H100
	Public Const WM_SYSCOMMAND As Integer = &H112
	Public Const WM_USER As Integer = &H400
	Public Const WS_BORDER As Integer = &H800000
	Public Const WS_POPUP As Integer = &H80000000

	Public Const WS_EX_DLGMODALFRAME As Integer = &H1
	Public Const WS_EX_NOPARENTNOTIFY As Integer = &H4
	Public Const WS_EX_TOPMOST As Integer = &H8
	Public Const WS_EX_ACCEPTFILES As Integer = &H10
	Public Const WS_EX_TRANSPARENT As Integer = &H20
	Public Const WS_EX_MDICHILD As Integer = &H40
	Public Const WS_EX_TOOLWINDOW As Integer = &H80
	Public Const WS_EX_WINDOWEDGE As Integer = &H100
	Public Const WS_EX_CLIENTEDGE As Integer = &H200
	Public Const WS_EX_CONTEXTHELP As Integer = &H400

	Public Const WS_EX_RIGHT As Integer = &H1000

	' winuser.h exstyles
	Public Const WS_EX_LEFT As Integer = &H0
	Public Const WS_EX_RTLREADING As Integer = &H2000
	Public Const WS_EX_LTRREADING As Integer = &H0
	Public Const WS_EX_LEFTSCROLLBAR As Integer = &H4000
	Public Const WS_EX_RIGHTSCROLLBAR As Integer = &H0

	Public Const WS_EX_CONTROLPARENT As Integer = &H10000
	Public Const WS_EX_STATICEDGE As Integer = &H20000
	Public Const WS_EX_APPWINDOW As Integer = &H40000
	''' <summary>
	''' The parts are distinct bits, so the sum equals an Or: &amp;H100 + &amp;H200 gives &amp;H300.
	''' </summary>
	Public Const WS_EX_OVERLAPPEDWINDOW As Integer = (WS_EX_WINDOWEDGE + WS_EX_CLIENTEDGE)
	''' <summary>
	''' &amp;H100 + &amp;H80 + &amp;H8 gives &amp;H188.
	''' </summary>
	Public Const WS_EX_PALETTEWINDOW As Integer = (WS_EX_WINDOWEDGE + WS_EX_TOOLWINDOW + WS_EX_TOPMOST)

	Public Const TOOLTIPS_CLASSA As String = "tooltips_class32"


	''' <summary>
	''' Returns the short form of an existing file's path and throws when the file is missing, which
	''' includes a directory path, or when the API fails.
	''' </summary>
	Public Function GetShortPath(ByVal longPath As String) As String
		If Not File.Exists(longPath) Then
			Throw New Exception("Error Calling GetShortPathName")
		Else
			Dim shortPath As New StringBuilder(longPath.Length)
			Dim apiResult As Integer
			apiResult = GetShortPathName(longPath, shortPath, shortPath.Capacity)
			' When the buffer is too small the API returns the size it needs, so the buffer grows
			' to that plus one and the call repeats. For example, 40 characters of capacity and a
			' result of 45 lead to a retry with capacity 46.
			If apiResult >= shortPath.Capacity Then
				shortPath.Capacity = apiResult + 1
				apiResult = GetShortPathName(longPath, shortPath, shortPath.Capacity)
			End If
			' A zero result means the API failed.
			If (apiResult = 0) Then
				Throw New Exception("Error Calling GetShortPathName")
			End If
			Return shortPath.ToString
		End If
	End Function

	''' <summary>
	''' The zero position and size are ignored because wFlags includes SWP_NOMOVE and SWP_NOSIZE.
	''' </summary>
	Public Sub SiempreEncima(ByVal handle As Integer)
		SetWindowPos(handle, HWND_TOPMOST, 0, 0, 0, 0, wFlags)
	End Sub

	Public Sub NoSiempreEncima(ByVal handle As Integer)
		SetWindowPos(handle, HWND_NOTOPMOST, 0, 0, 0, 0, wFlags)
	End Sub

#Region "funciones de ficheros ini"
	Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" ( _
			ByVal lpApplicationName As String, _
			ByVal lpKeyName As String, _
			ByVal lpString As String, _
			ByVal lpFileName As String) As Integer

	''' <summary>
	''' Copies the value into lpReturnedString, whose length nSize gives, and returns the number of
	''' characters copied; lpDefault is used when the key is absent.
	''' </summary>
	Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" ( _
			ByVal lpApplicationName As String, _
			ByVal lpKeyName As String, _
			ByVal lpDefault As String, _
			ByVal lpReturnedString As String, _
			ByVal nSize As Integer, _
			ByVal lpFileName As String) As Integer

#End Region

	''' <summary>
	''' pcFonts receives how many fonts were added from the memory block at pbFont of cbFont bytes.
	''' </summary>
	Public Declare Auto Function AddFontMemResourceEx Lib "Gdi32.dll" (ByVal pbFont As IntPtr, ByVal cbFont As Integer, ByVal pdv As Integer, ByRef pcFonts As Integer) As IntPtr

	<DllImport("comctl32.dll", EntryPoint:="InitCommonControls")> _
	Public Sub InitCommonControls()
	End Sub

	''' <summary>
	''' IntPtr versions of window calls, unlike the Integer handles used above.
	''' </summary>
	Public Declare Auto Function SetParent Lib "user32.dll" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As Integer

	Public Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

End Module
