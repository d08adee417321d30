' Windows API entry points and flag values, shared as module members across the program. They
' cover thread sleep, the shell folder browser, drive listing and typing, multimedia timer
' resolution, process exit codes, and foreground-window and focus control.
Partial Public Module funApi
	Public Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)

	Public Declare Function SHBrowseForFolder Lib "shell32" (ByVal lpbi As Object) As Integer
	Public Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Object, ByVal lpBuffer As String) As Integer

	'' Constantes
	Public cdlOFNCreatePrompt As Double = &H2000
	Public cdlOFNFileMustExist As Double = &H1000
	Public cdlOFNHideReadOnly As Double = &H4
	Public cdlOFNLongNames As Double = &H200000
	Public cdlOFNNoDereferenceLinks As Double = &H100000
	Public cdlOFNNoLongNames As Double = &H40000
	Public cdlOFNNoReadOnlyReturn As Double = &H8000
	Public cdlOFNNoValidate As Double = &H100
	Public cdlOFNOverwritePrompt As Double = &H2
	Public cdlOFNPathMustExist As Double = &H800
	Public cdlOFNReadOnly As Double = &H1
	Public cdlOFNShareAware As Double = &H4000

	'BROWSEINFO Types
	Public Const BIF_STATUSTEXT = &H4
	Public Const BIF_RETURNONLYFSDIRS = &H1
	Public Const BFFM_SETSELECTION As Integer = &H467
	Public Const BIF_NEWDIALOGSTYLE As Integer = &H40
	''' <summary>
	''' Evaluates to 0x10 + 0x40 = 0x50; the forward reference to BIF_EDITBOX is legal because
	''' constant order inside a module does not matter.
	''' </summary>
	Public Const BIF_USENEWUI = BIF_EDITBOX + BIF_NEWDIALOGSTYLE
	Public Const BIF_EDITBOX = &H10

	'lParam flags
	Public Const BFFM_INITIALIZED As Integer = 1

	Public Const LB_SETHORIZONTALEXTENT = &H194

	'*****  Fin: Manejo de API

	Public Declare Function GetLogicalDrives Lib "Kernel32.dll" () As Int32
	''' <summary>
	''' The ANSI variant is bound, so the root path such as "C:\" is marshalled as an ANSI string.
	''' </summary>
	Public Declare Function GetDriveType Lib "Kernel32.dll" Alias "GetDriveTypeA" (ByVal lpRootPathName As String) As Int32

	''' <summary>
	''' These are return codes of GetDriveType; other codes it can give, such as 0 or 1, have no
	''' field here.
	''' </summary>
	Public DRIVE_REMOVABLE As Int32 = 2
	Public DRIVE_FIXED As Int32 = 3
	Public DRIVE_REMOTE As Int32 = 4
	Public DRIVE_CDROM As Int32 = 5


	' ejecutar shell7_ asi, asa
	Public Declare Function timeBeginPeriod Lib "winmm.dll" (ByVal uPeriod As Int32) As Int32
	Public Declare Function timeEndPeriod Lib "winmm.dll" (ByVal uPeriod As Int32) As Int32
	Public Declare Function timeGetTime Lib "winmm.dll" () As Int32
	Public Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Int32, ByRef lpExitCode As Int32) As Int32
	Public Declare Function GetCurrentProcess Lib "kernel32" () As Int32
	Public Declare Function AttachThreadInput Lib "user32" (ByVal idAttach As Int32, ByVal idAttachTo As Int32, ByVal fAttach As Int32) As Int32
	Public Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hwnd As Int32, ByRef lpdwprocessid As Int32) As Int32
	Public Declare Function GetCurrentThreadId Lib "kernel32" () As Int32
	Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Int32) As Int32
	Public Declare Function GetForegroundWindow Lib "user32" () As Int32
	Public Declare Function SetFocusAPI Lib "user32" Alias "SetFocus" (ByVal hwnd As Int32) As Int32
	Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As Int32, ByVal nCmdShow As Int32) As Int32
	Public Declare Function IsIconic Lib "user32" (ByVal hwnd As Int32) As Int32
	''' <summary>
	''' lpString must be a preallocated string of at least cch characters; the API fills that buffer
	''' and returns the count copied.
	''' </summary>
	Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Int32, ByVal lpString As String, ByVal cch As Int32) As Int32
	Public Declare Function GetWindow Lib "user32" (ByVal hwnd As Int32, ByVal wFlag As Int32) As Int32
	Public Declare Function IsWindowVisible Lib "user32" (ByVal hwnd As Int32) As Int32



End Module
