' Tests of 002_VBOCR, run through frmVbOCR as the program shows it.
Public Class FrmVbOCRTests
	Implements IDisposable

	''' <summary>
	''' xUnit makes a new instance of this class for each Fact, so every test starts with a fresh
	''' frmVbOCR and a fresh Words window.
	''' </summary>
	Private ReadOnly Main As New frmVbOCR()
	''' <summary>
	''' A window with known words, to the right of the program's window.
	''' </summary>
	Private ReadOnly Words As New Form()
	''' <summary>
	''' Tests delete this file before a recognition, so a read afterwards can only succeed on text
	''' that the recognition itself wrote.
	''' </summary>
	Private ReadOnly TmpFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VBOCR.tmp")

	Public Sub New()
		' Relative paths then resolve in the same folder where the tests look for VBOCR.tmp and
		' OCR.fontbase.
		Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
		Words.StartPosition = FormStartPosition.Manual
		' RecognizeWords types 600, 0, 400, 120 into the rectangle fields, so these bounds and
		' those numbers must change together.
		Words.Bounds = New Rectangle(600, 0, 400, 120)
		Words.Text = "Words"
		Words.Controls.Add(New Label With {.Text = "QUICK BROWN FOX", .Font = New Font("DejaVu Sans", 24), .AutoSize = True, .BackColor = Color.White})
		Words.Show()
		Main.Show()
		' Lets both windows paint before anything reads the screen.
		Ui.Pump()
		' The stale result is cleared, and the font database is built, because Recognize fails
		' with error 403 without it.
		File.Delete(TmpFile)
		Ui.Click(Main.But_Build)
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		' Any write.exe is ended first, so that no viewer left by this test survives into the next
		' one.
		Ui.EndWordPad()
		Main.Close()
		Words.Close()
		' DefInstance creates a form when none is alive, so this may build a form only to close
		' it; either way none is left showing.
		frmSrcBmp.DefInstance.Close()
		frmResBmp.DefInstance.Close()
		Ui.Pump()
	End Sub

	''' <summary>
	''' Recognizes the rectangle round the known words; gives back the messages shown.
	''' </summary>
	Private Function RecognizeWords() As List(Of String)
		' Option1 selects the rectangle source, and the four numbers match the Words window's
		' Bounds.
		Main.Option1.Checked = True
		Main.Text_AX.Text = "600"
		Main.Text_AY.Text = "0"
		Main.Text_BX.Text = "400"
		Main.Text_BY.Text = "120"
		RecognizeWords = Ui.Click(Main.But_Recognize)
	End Function

	''' <summary>
	''' Recognizes the program's own window by the Window source given; gives back VBOCR.tmp.
	''' </summary>
	Private Function RecognizeWindow(ByVal Source As Integer) As String
		' Deleting first means ReadAllText below can only succeed on the file that this
		' recognition wrote.
		File.Delete(TmpFile)
		Main.Option3.Checked = True
		Main.Combo1.SelectedIndex = Source
		' A clean run shows no message box and opens the result in write.exe, whose command line
		' must name VBOCR.tmp.
		Assert.Empty(Ui.Click(Main.But_Recognize))
		Assert.Contains("VBOCR.tmp", String.Join("", Ui.EndWordPad()))
		RecognizeWindow = File.ReadAllText(TmpFile)
	End Function

	''' <summary>
	''' The eight flag boxes, in the order of their bits, Bol (&amp;H100) to CharColor (&amp;H8000).
	''' </summary>
	Private Function FlagBoxes() As CheckBox()
		' Index i here must line up with Keys(i) in VerboseAndBinaryHoldTheItemsOfTheFlagsSet.
		FlagBoxes = New CheckBox() {Main.Check_Bol, Main.Check_Eol, Main.Check_Space, Main.Check_Char,
			Main.Check_Font, Main.Check_CharHex, Main.Check_CharFont, Main.Check_CharColor}
	End Function

	<Fact>
	Public Sub OptionButtonsEnableAndColourTheirFields()
		' Groups(k) holds the fields that belong to Options(k): rectangle, bitmap file and window.
		Dim Groups()() As Control = {
			New Control() {Main.Text_AX, Main.Text_AY, Main.Text_BX, Main.Text_BY},
			New Control() {Main.Text_FileIn},
			New Control() {Main.Combo1, Main.Text_Handle, Main.Text_Caption, Main.Text_Class}}
		Dim Options() As RadioButton = {Main.Option1, Main.Option2, Main.Option3}
		For i As Integer = 0 To 2
			' Checking the next option first makes the check of Options(i) a real change, so its
			' handler runs even if Options(i) was already set; for example, i = 2 checks Option1
			' and then Option3.
			Options((i + 1) Mod 3).Checked = True
			Options(i).Checked = True
			For k As Integer = 0 To 2
				For Each Field As Control In Groups(k)
					' Only the chosen group is enabled, on the Window colour; the other groups are
					' disabled on InactiveBorder.
					Assert.Equal(i = k, Field.Enabled)
					Assert.Equal(If(i = k, SystemColors.Window, SystemColors.InactiveBorder), Field.BackColor)
				Next
			Next
			Assert.Equal(i = 1, Main.But_Browse.Enabled)
		Next
		' Option5 and Option4 are the destination pair: only Option5 enables the output file box.
		Main.Option5.Checked = True
		Assert.True(Main.Text_FileOut.Enabled)
		Assert.Equal(SystemColors.Window, Main.Text_FileOut.BackColor)
		Main.Option4.Checked = True
		Assert.False(Main.Text_FileOut.Enabled)
		Assert.Equal(SystemColors.InactiveBorder, Main.Text_FileOut.BackColor)
	End Sub

	<Fact>
	Public Sub FormatListEnablesTheFlagsForVerboseAndBinaryOnly()
		Dim Flags() As CheckBox = FlagBoxes()
		' Indexes 0 to 4 are every format tried; only 2 and 3 enable the eight flag boxes.
		For i As Integer = 0 To 4
			Main.Combo2.SelectedIndex = i
			For Each Flag As CheckBox In Flags
				Assert.Equal(i = 2 Or i = 3, Flag.Enabled)
			Next
		Next
	End Sub

	<Fact>
	Public Sub RecognizeNeedsTheFontDatabaseThatBuildMakes()
		Dim FontBase As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OCR.fontbase")
		' Without the database, exactly one message box appears; the first line of its text, split
		' at CR, names error 403, and the text asks for a build.
		File.Delete(FontBase)
		Dim Messages As List(Of String) = RecognizeWords()
		Assert.Equal("OCR SDK OCX error: Error# 403", Assert.Single(Messages).Split(ChrW(13))(0))
		Assert.Contains("build it first", Messages(0))
		' Either build button makes the database, and each one is followed by a recognition that
		' shows no message.
		Assert.Empty(Ui.Click(Main.But_BuildWithDialog))
		Assert.Empty(RecognizeWords())
		File.Delete(FontBase)
		Assert.Empty(Ui.Click(Main.But_Build))
		Assert.Empty(RecognizeWords())
	End Sub

	<Fact>
	Public Sub RectangleGivesTheWordsDrawnThere()
		Assert.Empty(RecognizeWords())
		Assert.Contains("VBOCR.tmp", String.Join("", Ui.EndWordPad()))
		Assert.Contains("QUICK BROWN FOX", File.ReadAllText(TmpFile))

		File.Delete(TmpFile)
		' A non-numeric field is refused before any read: one message ending with the bad value,
		' no result file, and But_Msg still hidden.
		Main.Text_AX.Text = "six"
		Main.Option1.Checked = True
		Assert.EndsWith(": Non-numeric value six", Assert.Single(Ui.Click(Main.But_Recognize)))
		Assert.False(File.Exists(TmpFile))
		Assert.False(Main.But_Msg.Visible)
		' The read after a refused field must start as the first did.
		Assert.Empty(RecognizeWords())
	End Sub

	<Fact>
	Public Sub BrowseShowsTheBitmapInTheSourceWindow()
		Dim Name As String = Ui.MakeBitmap("SOURCE PICTURE")
		Main.Option2.Checked = True
		Assert.Empty(Ui.Click(Main.But_Browse, Name))
		Assert.Equal(Name, Main.Text_FileIn.Text)
		Assert.True(frmSrcBmp.DefInstance.Visible)
		Assert.Equal("Source Bitmap file " & Name, frmSrcBmp.DefInstance.Text)
		' MakeBitmap draws 500 x 100, so the loaded image keeps the file's size.
		Assert.Equal(New Size(500, 100), frmSrcBmp.DefInstance.Picture1.Image.Size)
		' The words are painted on the screen, black on white.
		Dim Area As Rectangle = frmSrcBmp.DefInstance.Picture1.RectangleToScreen(frmSrcBmp.DefInstance.Picture1.ClientRectangle)
		Using Shown As New Bitmap(Area.Width, Area.Height)
			Graphics.FromImage(Shown).CopyFromScreen(Area.Location, Point.Empty, Area.Size)
			' The words start at x = 10, y = 30, so pixel (2, 2) is blank margin, while row 50
			' crosses the 24-point letters and must hold a pixel with red under 64.
			Assert.Equal(Color.White.ToArgb(), Shown.GetPixel(2, 2).ToArgb())
			Assert.Contains(Enumerable.Range(0, 500).Select(Function(x) Shown.GetPixel(x, 50).R), Function(r) r < 64)
		End Using
	End Sub

	<Fact>
	Public Sub BitmapFileGivesItsWords()
		Main.Option2.Checked = True
		Main.Text_FileIn.Text = ""
		' An empty file name is refused with a single message box.
		Assert.EndsWith(": Bitmap file name not specified", Assert.Single(Ui.Click(Main.But_Recognize)))

		Assert.Empty(Ui.Click(Main.But_Browse, Ui.MakeBitmap("LAZY DOG JUMPS")))
		File.Delete(TmpFile)
		Assert.Empty(Ui.Click(Main.But_Recognize))
		Assert.Contains("LAZY DOG JUMPS", File.ReadAllText(TmpFile))

		' A path typed into the box is read, not the one Browse gave before.
		Dim Typed As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "typed.bmp")
		File.Delete(Typed)
		' MakeBitmap always writes words.bmp, so the file is moved away to give a path different
		' from the one Browse set.
		File.Move(Ui.MakeBitmap("BIG RED HEN"), Typed)
		Main.Text_FileIn.Text = Typed
		File.Delete(TmpFile)
		Assert.Empty(Ui.Click(Main.But_Recognize))
		Assert.Contains("BIG RED HEN", File.ReadAllText(TmpFile))
	End Sub

	<Fact>
	Public Sub WindowSourcesReadTheProgramsWindow()
		' The Combo1 index picks the window source: 0 uses no field, 2 the handle, 3 and 4 the
		' caption; each result must contain "Destination".
		Assert.Contains("Destination", RecognizeWindow(0))
		Main.Text_Handle.Text = Main.Handle.ToString()
		Assert.Contains("Destination", RecognizeWindow(2))
		Main.Text_Caption.Text = "VB OCR Sample"
		Assert.Contains("Destination", RecognizeWindow(3))
		Assert.Contains("Destination", RecognizeWindow(4))
		' A caption that matches no window makes source 4 fail with error 405.
		Main.Text_Caption.Text = "No such window"
		Main.Combo1.SelectedIndex = 4
		Assert.Equal("OCR SDK OCX error: Error# 405", Assert.Single(Ui.Click(Main.But_Recognize)).Split(ChrW(13))(0))
	End Sub

	<Fact>
	Public Sub LargestReadsTheHandlesWindowAndGivesTheFocusBack()
		' Words is brought to the front, so the check shows that source 1 restores whichever
		' window had the focus, not just the program's own.
		SetForegroundWindow(Words.Handle)
		Dim Before As Integer = GetForegroundWindow()
		Main.Text_Handle.Text = Main.Handle.ToString()
		Assert.Contains("Destination", RecognizeWindow(1))
		Assert.Equal(Before, GetForegroundWindow())
	End Sub

	<Fact>
	Public Sub FileDestinationGetsAnRtfDocument()
		Dim Dest As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "result.rtf")
		File.Delete(Dest)
		Main.Option5.Checked = True
		' With the file destination and no name, one message box refuses the run.
		Main.Text_FileOut.Text = ""
		Assert.EndsWith(": File name for result not specified", Assert.Single(RecognizeWords()))
		Main.Text_FileOut.Text = Dest
		' Format 1 writes RTF, which the "{\rtf" start confirms.
		Main.Combo2.SelectedIndex = 1
		Assert.Empty(RecognizeWords())
		' write.exe is opened on the output file here, not on VBOCR.tmp.
		Assert.Contains(Dest, String.Join("", Ui.EndWordPad()))
		Dim Rtf As String = File.ReadAllText(Dest)
		Assert.StartsWith("{\rtf", Rtf)
		Assert.Contains("QUICK BROWN FOX", Rtf)
	End Sub

	<Fact>
	Public Sub VerboseAndBinaryHoldTheItemsOfTheFlagsSet()
		Dim Flags() As CheckBox = FlagBoxes()
		Dim Keys() As String = {"Bol", "Eol", "Space", "Char", "Font", "CharHex", "CharFont", "CharColor"}
		For Format As Integer = 2 To 3
			Main.Combo2.SelectedIndex = Format
			For i As Integer = 0 To 7
				' The boxes alternate: format 2 checks the even ones (Bol, Space, Font, CharFont)
				' and format 3 the odd ones (Eol, Char, CharHex, CharColor), so between them every
				' flag is tested both on and off.
				Flags(i).Checked = (i Mod 2 = Format Mod 2)
			Next
			File.Delete(TmpFile)
			Assert.Empty(RecognizeWords())
			Ui.EndWordPad()
			Dim Result As String = File.ReadAllText(TmpFile)
			Dim Found As New List(Of String)
			If Format = 2 Then
				' Verbose output has one item per LF-separated line, named by its first word.
				For Each Line As String In Result.Split(ChrW(10))
					Found.Add(Line.Trim().Split(" "c)(0))
				Next
			Else
				' Binary output is read as 32-character records whose first 10 characters hold the
				' padded item name; with a length of 70, records start at 0 and 32, and the
				' 6-character tail is skipped.
				For i As Integer = 0 To Result.Length - 32 Step 32
					Found.Add(Result.Substring(i, 10).Trim())
				Next
			End If
			Assert.Contains("Line", Found)
			For i As Integer = 0 To 7
				' An item must appear exactly when its box is checked.
				Assert.Equal(Flags(i).Checked, Found.Contains(Keys(i)))
			Next
			If Format = 3 Then
				' Format 3 checks CharHex and CharColor, so the first letter Q must show as hex
				' 0051, drawn in black.
				Assert.Contains("CharHex   0051", Result)
				Assert.Contains("CharColor #000000", Result)
			End If
		Next
	End Sub

	<Fact>
	Public Sub BmpResultIsShownInTheResultWindow()
		Dim Dest As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "result.bmp")
		File.Delete(Dest)
		Main.Option5.Checked = True
		Main.Text_FileOut.Text = Dest
		Main.Combo2.SelectedIndex = 4
		Main.Option3.Checked = True
		Main.Combo1.SelectedIndex = 0
		Assert.Empty(Ui.Click(Main.But_Recognize))
		Assert.True(frmResBmp.DefInstance.Visible)
		Using Saved As Image = Image.FromFile(Dest)
			' Source 0 gives an image the size of the primary screen, and the result window shows
			' the saved picture at that same size.
			Assert.Equal(Screen.PrimaryScreen.Bounds.Size, Saved.Size)
			Assert.Equal(Saved.Size, frmResBmp.DefInstance.Picture2.Image.Size)
		End Using
	End Sub

End Class

''' <summary>
''' Clicks through the program's windows, answering the dialogs that open.
''' </summary>
Module Ui

	''' <summary>
	''' Runs the message loop in 20 ms steps: the default of 300 gives 15 passes, and a value under
	''' 20 gives none.
	''' </summary>
	Public Sub Pump(Optional ByVal Milliseconds As Integer = 300)
		For i As Integer = 1 To Milliseconds \ 20
			Application.DoEvents()
			Threading.Thread.Sleep(20)
		Next
	End Sub

	''' <summary>
	''' Clicks a button. A file dialog that opens meanwhile is given FileName; every other modal
	''' window is answered with its OK button, and a message box's caption and text are given back.
	''' </summary>
	Public Function Click(ByVal Button As Button, Optional ByVal FileName As String = "") As List(Of String)
		Dim Messages As New List(Of String)
		' A Forms timer ticks on this thread even while a modal dialog runs its own loop inside
		' PerformClick, which lets the dialog be answered and PerformClick return.
		Dim Timer As New Timer With {.Interval = 300}
		AddHandler Timer.Tick,
			Sub()
				' ToList takes a copy, because answering a dialog closes it and changes OpenForms.
				For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal And f.Visible).ToList()
					' A message box is recognised by its private msgbox_text field, read by
					' reflection; forms without that field add no message.
					Dim Text As Reflection.FieldInfo = Dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
					If Text IsNot Nothing Then
						Messages.Add(Dialog.Text & ": " & CStr(Text.GetValue(Dialog)))
					End If
					Dim Buttons = Dialog.Controls.OfType(Of Button)()
					Dim NameLabel = Dialog.Controls.OfType(Of Label)().FirstOrDefault(Function(l) l.Text = "File name:")
					If NameLabel IsNot Nothing Then
						' The combo box closest in height to the "File name:" label is taken as
						' the name box.
						Dialog.Controls.OfType(Of ComboBox)().OrderBy(Function(c) Math.Abs(c.Top - NameLabel.Top)).First().Text = FileName
						Buttons.First(Function(b) b.Text = "Open").PerformClick()
					ElseIf Buttons.Any(Function(b) b.Text = "OK") Then
						Buttons.First(Function(b) b.Text = "OK").PerformClick()
					Else
						' A modal window with neither a name box nor an OK button is simply
						' closed.
						Dialog.Close()
					End If
				Next
			End Sub
		Timer.Start()
		Button.PerformClick()
		' The timer is stopped only after the click returns, and Pump then lets closed dialogs
		' finish repainting.
		Timer.Stop()
		Pump()
		Click = Messages
	End Function

	''' <summary>
	''' Ends the write.exe windows that Recognize started, and gives back their command lines.
	''' </summary>
	Public Function EndWordPad() As List(Of String)
		Dim Found As New List(Of String)
		' Each numeric folder in /proc is a process, and its cmdline file separates arguments with
		' NUL characters, here turned into spaces.
		For Each Folder As String In Directory.GetDirectories("/proc")
			Dim Id As Integer
			If Integer.TryParse(Path.GetFileName(Folder), Id) AndAlso Id <> Process.GetCurrentProcess().Id Then
				' A process can end between the listing and the read; the IO or argument exception
				' that follows only skips that process.
				Try
					Dim CommandLine As String = File.ReadAllText(Folder & "/cmdline").Replace(ChrW(0), " ")
					If CommandLine.Contains("write.exe") Then
						Found.Add(CommandLine)
						Process.GetProcessById(Id).Kill()
					End If
				Catch e As IOException
				Catch e As ArgumentException
				End Try
			End If
		Next
		' The program's windows are painted again where the ended windows were.
		Pump()
		EndWordPad = Found
	End Function

	''' <summary>
	''' Writes a 500 x 100 bitmap of 24 bits a pixel that shows the words, and gives back its path.
	''' </summary>
	Public Function MakeBitmap(ByVal Words As String) As String
		' The path is fixed, so each call overwrites the bitmap from the call before.
		MakeBitmap = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "words.bmp")
		' 24 bits a pixel is the format that frmSrcBmp's unbuffered PictureBox exists to paint.
		Using Picture As New Bitmap(500, 100, Imaging.PixelFormat.Format24bppRgb)
			Using Graphics As Graphics = Graphics.FromImage(Picture)
				Graphics.Clear(Color.White)
				Graphics.DrawString(Words, New Font("DejaVu Sans", 24), Brushes.Black, 10, 30)
			End Using
			Picture.Save(MakeBitmap, Imaging.ImageFormat.Bmp)
		End Using
	End Function

End Module
