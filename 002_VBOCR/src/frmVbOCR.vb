' Drives an OCR component from a single form: each build or recognize action calls Init, sets
' properties, makes one Build or Read call and then calls Term on the same shared OCRCtl1 object.
' The radio buttons pick the source, and Recognize turns that choice into one Read call. Combo2
' picks the output type, and the result is shown either in write.exe or as a bitmap in frmResBmp.
' Errors go through On Error labels to ShowError, which sets OwnError; the handlers then use
' OwnError to decide whether Term is still called. The shared DefInstance members keep a default
' form instance in the older VB6 style.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmVbOCR
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shared by the build and recognize handlers; each handler brackets its use with Init and
	''' Term.
	''' </summary>
	Dim OCRCtl1 As New OCR.SDK
	''' <summary>
	''' Written only by ShowError and read right after it, so ShowError must run before any OwnError
	''' test.
	''' </summary>
	Dim OwnError As Integer
	Dim BitmapFileName, TmpFileName As String

	Public Sub New()
		MyBase.New()
		' A form becomes the default instance when DefInstance is creating it, or when it is the
		' program's start-up form type.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' If EntryPoint is Nothing, the resulting exception is swallowed and no default
				' instance is set.
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	''' <summary>
	''' The handlers run on the UI thread and block in the OCR call, so Refresh is what paints the
	''' wait message before that call starts.
	''' </summary>
	Public Sub BeginWait()
		But_Msg.BringToFront()
		But_Msg.Visible = True
		Me.Refresh()
	End Sub
	
	Public Sub EndWait()
		But_Msg.Visible = False
		Me.Refresh()
	End Sub
	
	Private Sub But_Browse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_Browse.Click
		On Error GoTo L0

		Dim Dlg As New OpenFileDialog()
		Dlg.Title = "Open bitmap file"
		Dlg.Filter = "Bitmap Files (*.bmp)|*.bmp|All (*.*)|*.*||"
		Dlg.FilterIndex = 1
		Dlg.InitialDirectory = "./"
		Dlg.CheckFileExists = True

		' A cancelled dialog leaves the file box and the preview unchanged.
		If (Dlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
			frmSrcBmp.DefInstance.Picture1.Image = System.Drawing.Image.FromFile(Dlg.FileName)
			Text_FileIn.Text = Dlg.FileName
			frmSrcBmp.DefInstance.Text = "Source Bitmap file " & Dlg.FileName
			frmSrcBmp.DefInstance.Show()
			BitmapFileName = Dlg.FileName
		End If
		Return
' Errors from the dialog or from Image.FromFile, such as a file that is not an image, are only
' reported.
L0: 
		ShowError()
	End Sub
	
	Private Sub But_Build_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_Build.Click
		On Error GoTo L0

		BeginWait()
		OCRCtl1.Init()
		OCRCtl1.Build(0)
		OCRCtl1.Term()
		EndWait()
		Return
' EndWait comes first so the wait message is hidden before the modal error box appears.
L0: 
		EndWait()
		ShowError()
		' Term is skipped for component errors 406 and 411 and called for every other error.
		If (OwnError <> 406) And (OwnError <> 411) Then
			OCRCtl1.Term()
		End If
	End Sub
	
	''' <summary>
	''' Same sequence as But_Build_Click; the only difference is the argument 1 passed to Build.
	''' </summary>
	Private Sub But_BuildWithDialog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_BuildWithDialog.Click
		On Error GoTo L0

		BeginWait()
		OCRCtl1.Init()
		OCRCtl1.Build(1)
		OCRCtl1.Term()
		EndWait()
		Return
L0: 
		EndWait()
		ShowError()
		If (OwnError <> 406) And (OwnError <> 411) Then
			OCRCtl1.Term()
		End If
	End Sub
	
	''' <summary>
	''' End stops the process at once, without the usual form closing events.
	''' </summary>
	Private Sub But_Exit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_Exit.Click
		End
	End Sub
	
	''' <summary>
	''' Source codes: Option1 gives 0 and Option2 gives 1. Option3 gives Combo1 index + 2, so index
	''' 3 gives 5, which reads a top window. A Combo1 index outside 0 to 4 calls nothing.
	''' </summary>
	Private Sub But_Recognize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_Recognize.Click
		If Option1.Checked Then
			Recognize(0)
		End If
		If Option2.Checked Then
			Recognize(1)
		End If
		If Option3.Checked Then
			Select Case Combo1.SelectedIndex
				Case 0
					Recognize(2)
				Case 1
					Recognize(3)
				Case 2
					Recognize(4)
				Case 3
					Recognize(5)
				Case 4
					Recognize(6)
			End Select
		End If

	End Sub
	
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		' Only indices 2 and 3 enable the flag boxes, which matches Recognize sending Flags only
		' for those two types.
		If (Combo2.SelectedIndex = 2) Or (Combo2.SelectedIndex = 3) Then
			Check_Bol.Enabled = True
			Check_Eol.Enabled = True
			Check_Space.Enabled = True
			Check_Char.Enabled = True
			Check_Font.Enabled = True
			Check_CharHex.Enabled = True
			Check_CharFont.Enabled = True
			Check_CharColor.Enabled = True
		Else
			Check_Bol.Enabled = False
			Check_Eol.Enabled = False
			Check_Space.Enabled = False
			Check_Char.Enabled = False
			Check_Font.Enabled = False
			Check_CharHex.Enabled = False
			Check_CharFont.Enabled = False
			Check_CharColor.Enabled = False
		End If
	End Sub

	Private Sub frmVbOCR_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Combo1.SelectedIndex = 0
		Combo2.SelectedIndex = 0
		' The temporary text file is placed in the folder returned by GetPath.
		TmpFileName = Compatibility.VB6.Support.GetPath & "\VBOCR.tmp"
	End Sub
	
	Private Sub ShowError()
		' Component errors arrive offset by &H80040000, so &H80040196 becomes 406. A plain VB
		' error such as 53 gives 53 + 2147221504, which falls outside 1 to 65534 and takes the
		' Visual Basic branch.
		OwnError = Err.Number - &H80040000
		If OwnError > 0 And OwnError < 65535 Then
			MsgBox("Error# " & CStr(OwnError) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "OCR SDK OCX error")
		Else
			MsgBox("Error# " & CStr(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "Visual Basic error")
		End If
	End Sub
	
	''' <summary>
	''' An index that matches no branch returns 0.
	''' </summary>
	Private Function GetTextType() As Integer

		If Combo2.SelectedIndex = 0 Then
			GetTextType = dfText
		End If
		If Combo2.SelectedIndex = 1 Then
			GetTextType = dfRtf
		End If
		If Combo2.SelectedIndex = 2 Then
			GetTextType = dfVerbose
		End If
		If Combo2.SelectedIndex = 3 Then
			GetTextType = dfBinary
		End If
		If Combo2.SelectedIndex = 4 Then
			GetTextType = dfBmp
		End If

	End Function
	
	''' <summary>
	''' Each checked box ORs its bit into the mask; with no boxes checked the result is 0.
	''' </summary>
	Private Function GetRcgnParams() As Integer

		Dim Params As Integer

		Params = 0
		If Check_Bol.CheckState = System.Windows.Forms.CheckState.Checked Then
			Params = Params Or dfBol
		End If
		If Check_Eol.CheckState = System.Windows.Forms.CheckState.Checked Then
			Params = Params Or dfEol
		End If
		If Check_Space.CheckState = System.Windows.Forms.CheckState.Checked Then
			Params = Params Or dfSpace
		End If
		If Check_Char.CheckState = System.Windows.Forms.CheckState.Checked Then
			Params = Params Or dfChar
		End If
		If Check_Font.CheckState = System.Windows.Forms.CheckState.Checked Then
			Params = Params Or dfFont
		End If
		If Check_CharHex.CheckState = System.Windows.Forms.CheckState.Checked Then
			Params = Params Or dfCharHex
		End If
		If Check_CharFont.CheckState = System.Windows.Forms.CheckState.Checked Then
			Params = Params Or dfCharFont
		End If
		If Check_CharColor.CheckState = System.Windows.Forms.CheckState.Checked Then
			Params = Params Or dfCharColor
		End If

		GetRcgnParams = Params
	End Function
	
	''' <summary>
	''' Returns True on failure. IsNumeric accepts "2.5", and CInt rounds it to 2. A value too large
	''' for Integer raises an error, which the caller's handler catches.
	''' </summary>
	Private Function GetInt(ByVal s As String, ByRef L As Integer) As Boolean

		If Not IsNumeric(s) Then
			MsgBox("Non-numeric value " & s, MsgBoxStyle.Exclamation)
			GetInt = True
			Exit Function
		End If
		L = CInt(s)
		GetInt = False
	End Function
	
	''' <summary>
	''' Validates the inputs first, then calls Init, configures output, makes one Read call by
	''' Source, shows the result, and calls Term.
	''' </summary>
	Private Sub Recognize(ByRef Source As Short)
		Dim X, Y, W, H, Wnd, R As Integer
		On Error GoTo L0

		' These checks exit before Init, so no Term is needed on these paths.
		If Option2.Checked And Text_FileIn.Text = "" Then
			MsgBox("Bitmap file name not specified", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		If Option5.Checked And Text_FileOut.Text = "" Then
			MsgBox("File name for result not specified", MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		BeginWait()
		OCRCtl1.Init()
		If Option5.Checked Then
			OCRCtl1.Dest = Text_FileOut.Text
		Else
			' An empty Dest sends the result to OCRCtl1.Text instead of to a file.
			OCRCtl1.Dest = ""
		End If
		OCRCtl1.TextType = GetTextType
		If (Combo2.SelectedIndex = 2) Or (Combo2.SelectedIndex = 3) Then
			OCRCtl1.Flags = GetRcgnParams
		Else
			OCRCtl1.Flags = 0
		End If
		Select Case Source
			Case 6
				OCRCtl1.ReadDeepWindow(Text_Class.Text, Text_Caption.Text)
			Case 5
				OCRCtl1.ReadTopWindow(Text_Class.Text, Text_Caption.Text)
			Case 4
				' A bad number jumps to L1, which still calls Term because Init has already run.
				If GetInt(Text_Handle.Text, Wnd) Then
					GoTo L1
				End If
				OCRCtl1.ReadWindow(Wnd)
			Case 3
				If GetInt(Text_Handle.Text, Wnd) Then
					GoTo L1
				End If
				' The target window is brought to the foreground for the read, then the previously
				' active window is restored.
				Dim PrevWnd As Integer
				PrevWnd = GetForegroundWindow
				SetForegroundWindow(Wnd)
				OCRCtl1.ReadLargestWindow()
				SetForegroundWindow(PrevWnd)
			Case 2
				OCRCtl1.ReadDesktopWindow()
			Case 1
				OCRCtl1.ReadFile(Text_FileIn.Text)
			Case 0
				If GetInt(Text_AX.Text, X) Then
					GoTo L1
				End If
				If GetInt(Text_AY.Text, Y) Then
					GoTo L1
				End If
				If GetInt(Text_BX.Text, W) Then
					GoTo L1
				End If
				If GetInt(Text_BY.Text, H) Then
					GoTo L1
				End If
				OCRCtl1.ReadScreen(X, Y, W, H)
		End Select
		' Indices 0 to 3 produce text, and index 4 produces a bitmap that is loaded from Dest.
		If (Combo2.SelectedIndex = 0) Or (Combo2.SelectedIndex = 1) Or (Combo2.SelectedIndex = 2) Or (Combo2.SelectedIndex = 3) Then
			Dim CmdLine As String
			' The binary type or the Text option writes OCRCtl1.Text to the temp file through file
			' number 1. Otherwise write.exe opens the Dest file directly.
			If Option4.Checked Or (Combo2.SelectedIndex = 3) Then
				FileOpen(1, TmpFileName, OpenMode.Output, OpenAccess.Write)
				PrintLine(1, OCRCtl1.Text)
				FileClose(1)
				CmdLine = "write.exe " & Chr(34) & TmpFileName & Chr(34)
			Else
				CmdLine = "write.exe " & Chr(34) & OCRCtl1.Dest & Chr(34)
			End If
			' Shell returns a process id, so 0 means no process started. A missing write.exe
			' raises error 53 instead, which goes to L0.
			R = Shell(CmdLine, AppWinStyle.NormalFocus)
			If R = 0 Then
				MsgBox("Cannot run the WordPad application for showing result", MsgBoxStyle.OkOnly)
			End If
		Else
			If Combo2.SelectedIndex = 4 Then
				frmResBmp.DefInstance.Picture2.Image = System.Drawing.Image.FromFile(OCRCtl1.Dest)
				frmResBmp.DefInstance.Show()
			End If
		End If

L1: 
		OCRCtl1.Term()
		EndWait()
		Exit Sub
' Error 53, VB's file-not-found, gets a message naming WordPad before it is reported.
L0: 
		EndWait()
		If Err.Number = 53 Then
			Err.Description = "The WordPad application does not found at your system." & vbCrLf & "Results of recognition in a RTF format cannot be shown."
		End If
		ShowError()
		If (OwnError <> 406) And (OwnError <> 411) Then
			OCRCtl1.Term()
		End If
	End Sub
	
	''' <summary>
	''' Mono's ColorTranslator.FromOle reads the OLE system colours Window and InactiveBorder as
	''' plain RGB, which gives near-black.
	''' </summary>
	Private Function FromOle(ByVal OleColor As Integer) As System.Drawing.Color
		Select Case OleColor
			Case &H80000005
				FromOle = System.Drawing.SystemColors.Window
			Case &H8000000B
				FromOle = System.Drawing.SystemColors.InactiveBorder
			Case Else
				FromOle = System.Drawing.ColorTranslator.FromOle(OleColor)
		End Select
	End Function
	
	''' <summary>
	''' Enabled fields get the Window colour and disabled ones the InactiveBorder colour, both
	''' through FromOle.
	''' </summary>
	Private Sub Text_Rect_Set(ByRef IsEnabled As Boolean, ByRef Color As Integer)

		Text_AX.Enabled = IsEnabled
		Text_AX.BackColor = FromOle(Color)
		Text_AY.Enabled = IsEnabled
		Text_AY.BackColor = FromOle(Color)
		Text_BX.Enabled = IsEnabled
		Text_BX.BackColor = FromOle(Color)
		Text_BY.Enabled = IsEnabled
		Text_BY.BackColor = FromOle(Color)

	End Sub
	
	Private Sub Text_Wnd_Set(ByRef IsEnabled As Boolean, ByRef Color As Integer)

		Text_Handle.Enabled = IsEnabled
		Text_Handle.BackColor = FromOle(Color)
		Text_Caption.Enabled = IsEnabled
		Text_Caption.BackColor = FromOle(Color)
		Text_Class.Enabled = IsEnabled
		Text_Class.BackColor = FromOle(Color)

	End Sub
	
	''' <summary>
	''' CheckedChanged also fires when a button is unchecked, so only the newly checked button
	''' adjusts the controls. Each source handler enables its own inputs and greys the others.
	''' eventSender.Checked is resolved late-bound under Option Strict Off.
	''' </summary>
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
		If eventSender.Checked Then
			Text_Rect_Set(True, &H80000005)
			Text_FileIn.Enabled = False
			Text_FileIn.BackColor = FromOle(&H8000000B)
			But_Browse.Enabled = False
			Combo1.Enabled = False
			Combo1.BackColor = FromOle(&H8000000B)
			Text_Wnd_Set(False, &H8000000B)
		End If
	End Sub
	
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
		If eventSender.Checked Then
			Text_FileIn.Enabled = True
			Text_FileIn.BackColor = FromOle(&H80000005)
			Text_Rect_Set(False, &H8000000B)
			But_Browse.Enabled = True
			Combo1.Enabled = False
			Combo1.BackColor = FromOle(&H8000000B)
			Text_Wnd_Set(False, &H8000000B)
		End If
	End Sub
	
	Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option3.CheckedChanged
		If eventSender.Checked Then
			Combo1.Enabled = True
			Combo1.BackColor = FromOle(&H80000005)
			Text_Wnd_Set(True, &H80000005)
			Text_FileIn.Enabled = False
			Text_FileIn.BackColor = FromOle(&H8000000B)
			Text_Rect_Set(False, &H8000000B)
			But_Browse.Enabled = False
		End If
	End Sub
	
	''' <summary>
	''' When the result stays in memory, no output file name is needed, so the box is greyed.
	''' </summary>
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option4.CheckedChanged
		If eventSender.Checked Then
			Text_FileOut.Enabled = False
			Text_FileOut.BackColor = FromOle(&H8000000B)
		End If
	End Sub
	
	Private Sub Option5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option5.CheckedChanged
		If eventSender.Checked Then
			Text_FileOut.Enabled = True
			Text_FileOut.BackColor = FromOle(&H80000005)
		End If
	End Sub

#Region "Upgrade Support "
    ''' <summary>
    ''' Holds the default form; DefInstance recreates it after it has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmVbOCR
    ''' <summary>
    ''' True only while DefInstance runs New, so the constructor registers that instance as the
    ''' default.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    <System.STAThread()> Public Shared Sub Main() 
        ' Runs the form through My.Forms. Its type is the entry point's declaring type, so the
        ' constructor also records it as the default instance.
        System.Windows.Forms.Application.Run(My.Forms.frmVbOCR)
    End Sub
    
    Public Shared Property DefInstance() As frmVbOCR
        Get
            ' A closed form is disposed, so the next access builds a fresh one instead of
            ' returning the dead form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmVbOCR()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region 
End Class
