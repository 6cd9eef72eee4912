' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which is not to
' be had here: only the member that VBOCR calls.
Namespace VB6
	Public Class Support
		''' <summary>
		''' The folder of the running program, without a closing separator, as VB6's App.Path.
		''' </summary>
		Public Shared Function GetPath() As String
			Return System.AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar)
		End Function
	End Class
End Namespace
