Option Explicit On

Module mdlOCR

	' Return Codes
	Public Const tsOK As Short = 0 '       Task successful completed
	''' <summary>
	''' Failure codes run from -1000 to -986, all below tsOK.
	''' </summary>
	Public Const tsReject As Short = -1000 '(d4) Task unsuccessful (any reason)
	Public Const tsBadArgs As Short = -999 '(d3) Bad Input Argument (internal cramming)
	Public Const tsBadBitmap As Short = -998 '(d2) Bad Bitmap (BmHdr cramming/garbage)
	Public Const tsOutOfWindow As Short = -997 '(d1) Bitmap is out of Window
	Public Const tsIniNotFound As Short = -996 '(c4) Pitbull or fakeres.ini missing
	Public Const tsBaseNotFound As Short = -995 '(c3) Base missing or rotten
	Public Const tsBitmapNotFound As Short = -994 '(c2) Bitmap not found
	Public Const tsFakeResNotFound As Short = -993 '(c1) Fake-resource not found in fakeres.ini
	Public Const tsInitFailed As Short = -992 '(b2) Recognition software hasn't initialized (memory alloc error or not enough memory available)
	Public Const tsTermFailed As Short = -991 '(b1) Recognition software hasn't terminated (fail during changing or internal error)
	Public Const tsFormat As Short = -990 '(a4) Error Format Output
	Public Const tsNoAccess As Short = -989 '(a3) Access denied
	Public Const tsDouble As Short = -988 '(a2)Program was called repeatedly
	Public Const tsTooMany As Short = -987 '(a1)Too many dynamic Object
	Public Const tsCrash As Short = -986 '(a0)GPF

	'- Format Parameter
	'-----------Low Level Formats
	Public Const dfText As Short = &H0S '0
	Public Const dfRtf As Short = &H1S '1
	Public Const dfVerbose As Short = &H2S '2
	Public Const dfBinary As Short = &H3S '3
	Public Const dfBmp As Short = &H4S '4
	'----------Cell Formats
	Public Const dfBol As Short = &H100S '256
	Public Const dfEol As Short = &H200S '512
	Public Const dfSpace As Short = &H400S '1024
	Public Const dfChar As Short = &H800S '2048
	Public Const dfFont As Short = &H1000S '4096
	Public Const dfCharHex As Short = &H2000S '8192
	Public Const dfCharFont As Short = &H4000S '16384
	''' <summary>
	''' Short.MinValue is the bit &amp;H8000 but reads as -32768, so test this flag with And, not by
	''' sign.
	''' </summary>
	Public Const dfCharColor As Short = Short.MinValue

	Declare Function GetForegroundWindow Lib "user32" () As Integer
	''' <summary>
	''' Returns zero when the window is not brought forward.
	''' </summary>
	Declare Function SetForegroundWindow Lib "user32" (ByVal Hwnd As Integer) As Integer

End Module
