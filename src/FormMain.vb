''' <summary>
''' Edits tablature for 4, 5, 6, 7 or 12 strings as fixed-width text in TabTextBox, where each line
''' is 75 characters plus CR and LF, so adding 77 to an offset reaches the same column one line
''' down. Menu handlers insert template blocks, blank lines and dividers by copying hidden text
''' boxes to the clipboard and pasting. Files carry a string-count marker line as their second line;
''' the marker is cut out on load and inserted again around every write, and files without one hold
''' editing and saving back through NoStringCount and Upgrade until a count is chosen. ChangeLbl is
''' the unsaved-changes flag, set by every text change, so each load or save clears it only after
''' its last edit. Playback finds each staff, plays one wave file per column with a fret, and
''' repeats a staff as marked in the line above it.
''' </summary>
Public Class FormMain
    ''' <summary>
    ''' Name shown in the title bar: the path without its last four characters and without any
    ''' folders, or empty for a document never saved. SaveFile asks for a file name only when this
    ''' is empty.
    ''' </summary>
    Dim FileTitle As String
    ''' <summary>
    ''' PX, PY and PSize hold the window left, top and state read from the user settings by
    ''' GetTopLeftPos and applied in FormMain_Load; PSize keeps the state as text and is converted
    ''' with CShort.
    ''' </summary>
    Public PX As Single
    Public PY As Single
    Public PSize As String
    ''' <summary>
    ''' Scratch copy of a path while a title is being derived; the open and load code set it back to
    ''' empty when done.
    ''' </summary>
    Dim saveFileName As String
    ''' <summary>
    ''' Command-line argument with its double quotes removed, opened as the starting file.
    ''' </summary>
    Dim strCommandLine As String
    ''' <summary>
    ''' 1 while the loaded text had no marker, or came in through the upgrade command, and has not
    ''' yet been saved with a chosen count. While it is 1 both save handlers require NoStringCount
    ''' to be 0, and a save that completes reports the upgrade and clears it.
    ''' </summary>
    Public Upgrade As Single
    ''' <summary>
    ''' Offset being read during playback; FindMusic, Play and RepeatCheck all move it, so Play
    ''' keeps its own copies in FirstColumn and PositionHolder.
    ''' </summary>
    Public PositionStart As Integer
    ''' <summary>
    ''' Set to "1" by FindMusic when it runs past the end of the text, which ends the play loop.
    ''' </summary>
    Public PositionEnd As String
    ''' <summary>
    ''' String count used by playback, copied from StringsLbl when play starts. It limits how far
    ''' down a column Play searches, picks the note table in GetOpenNote and names the audio folder.
    ''' </summary>
    Public numofstrings As Single
    Public stringopennote As String
    ''' <summary>
    ''' Set by KeyDown for Enter, Backspace, Tab and Delete and read by the KeyPress event that
    ''' follows, so those keys leave the fixed grid unchanged.
    ''' </summary>
    Dim ChkKey As Boolean = False
    ''' <summary>
    ''' Fret as text for the note about to play; with stringopennote and numofstrings it makes up
    ''' the wave file name.
    ''' </summary>
    Public fretnumber As String
    ''' <summary>
    ''' Shared scratch: the position of a backslash while folders are trimmed from a title, and in
    ''' the load and open code a 1 or 0 flag for whether a marker character was found. Several
    ''' methods declare their own local T1, which hides this field inside them.
    ''' </summary>
    Dim T1 As Integer
    ''' <summary>
    ''' NoStringCount is 1 while the loaded text has no recognised string-count marker. Adding a
    ''' staff or divider, removing a divider and saving a pending upgrade are all refused until a
    ''' Number of Strings item sets it back to 0.
    ''' </summary>
    Dim NoStringCount As Integer
    ''' <summary>
    ''' Offset from which FindMusic searches for the next staff: 0 when playback starts, then set by
    ''' Play to the line just after the staff it played.
    ''' </summary>
    Public CursorLocation As Integer
    ''' <summary>
    ''' Empty before the first staff is played and "End" afterwards, telling the play loop to search
    ''' for the next staff before each later call to Play.
    ''' </summary>
    Public EndLocation As String
    ''' <summary>
    ''' Extra passes over the current staff. Play copies Repeats here, and its For loop runs from 0
    ''' to this value inclusive.
    ''' </summary>
    Public NumberOfRepeats As Single = 0
    ''' <summary>
    ''' Start of the top string line of the staff being played, kept so Play can work out the line
    ''' below the staff when it finishes.
    ''' </summary>
    Public PositionHolder As Integer
    ''' <summary>
    ''' 1-based line within the staff, counted from the top string, where the current column's note
    ''' was found; GetOpenNote maps it to a letter.
    ''' </summary>
    Public StringNumber As Single = 1
    ''' <summary>
    ''' Repeat count read from the line above a staff; RepeatCheck turns it into a number of extra
    ''' passes.
    ''' </summary>
    Public Repeats As Single = 0
    ''' <summary>
    ''' Character under test in CheckRepeatTest; it is cleared to empty when it is neither a digit
    ''' nor R, X or T.
    ''' </summary>
    Public RepeatTest As String = ""
    ''' <summary>
    ''' Loop counter of the repeat passes in Play, which uses this field directly as its For
    ''' variable.
    ''' </summary>
    Public Repeatstart As Single
    ''' <summary>
    ''' Offset 74 characters after the top string's line start; Play handles columns while its
    ''' counter is below it.
    ''' </summary>
    Public LineEnd As Single
    ''' <summary>
    ''' 1 when the last CheckRepeatTest saw a digit, 0 otherwise; RepeatCheck reads two digits only
    ''' when it is 1.
    ''' </summary>
    Public Num As Single = 0
    ''' <summary>
    ''' Character under the playback cursor after CheckSelectedItem, so it only ever holds a dash, a
    ''' digit or a pipe once checked.
    ''' </summary>
    Public SelectedItem As String = "0"

    ''' <summary>
    ''' User messages: msga and msgb go with files that lack a marker, msgc, msgd and msgg with the
    ''' string-count checks, msgf with a rejected divider, msge, msgh and msgj with the result of an
    ''' upgrade save, and msgi with removing the first line.
    ''' </summary>
    Public msga As String = "Tablature created in an earlier version of this program has been loaded, please select the number of strings and save the tablature to convert it to the latest version"
    Public msgb As String = "You must select a string number for this tablature to complete the upgrade"
    Public msgc As String = "You must select your number of strings to add a staff"
    Public msgd As String = "You must select your number of strings to add a divider"
    Public msge As String = "Your tablature file has been upgraded to the latest version"
    Public msgf As String = "Place the cursor on the top line of the staff you want to add the divider to"
    Public msgg As String = "You must select your number of strings before removing a divider"
    Public msgh As String = "Your tablature file has been upgraded to the latest version with a new name"
    Public msgi As String = "You can not remove the first line of the tablature"
    Public msgj As String = "Your tablature file has not been upgraded"

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        On Error GoTo err
        Me.Close()
        Exit Sub
err:
        MsgBox("error in ExitToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub
    
    Private Sub TabTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TabTextBox.KeyDown
        On Error GoTo err
        ChkKey = False
        ' Enter, Backspace, Tab and Delete would add or remove characters and shift every later
        ' line off the 77-character grid, so they are suppressed here and marked as handled again
        ' in KeyPress through ChkKey.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Back Or e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Delete Then
            ChkKey = True
            e.SuppressKeyPress = True
        End If
        Exit Sub
err:
        MsgBox("error in textBox1_KeyDown", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Gives overtype editing: KeyPress runs before the typed character goes in, and the
    ''' one-character selection made here makes the keystroke replace the next character instead of
    ''' lengthening the line.
    ''' </summary>
    Private Sub TabTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TabTextBox.KeyPress
        On Error GoTo err
        If ChkKey = True Then
            e.Handled = True
        End If
        Dim left As Single
        Dim GetChar As String
        Dim Loc As Integer

        ' Reads the character at the caret by selecting it and then puts the caret back where it
        ' was.
        left = TabTextBox.SelectionStart
        TabTextBox.SelectionLength = 1
        GetChar = TabTextBox.SelectedText
        TabTextBox.DeselectAll()
        TabTextBox.SelectionStart = left

        ' If the caret is on a line break, moving it two places skips both CR and LF and lands on
        ' column 0 of the next line. Typing past the 75th character of a line therefore goes on at
        ' the start of the next line instead of overwriting the break.
        Loc = InStr(GetChar, vbCr)
        If Loc <> 0 Then
            left = left + 2
            TabTextBox.SelectionStart = left
        End If
        TabTextBox.DeselectAll()
        ' This selection is what the typed character replaces.
        TabTextBox.SelectionLength = 1
        Exit Sub
err:
        MsgBox("error in TextBox1_KeyPress", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' An upgraded file may be saved only after a string count is chosen. If SaveFile fails it
    ''' rethrows, control jumps to the handler below, and the upgrade notice and title update are
    ''' skipped.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        On Error GoTo err
        If Upgrade = 0 Then
            SaveFile()
        Else
            If NoStringCount = 0 Then
                SaveFile()
            Else
                MsgBox(msgb, MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' Reached only when SaveFile returned normally, so the upgrade flag is cleared only after
        ' a written save.
        If Upgrade = 1 Then
            MsgBox(msge, MsgBoxStyle.Information)
            Upgrade = 0
        End If
        Dim Length As Integer
        saveFileName = FileNameLbl.Text
        If saveFileName = "" Then
            FileTitle = ""
            Me.Text = "Tab Writer - New Tab Writer File"
            Exit Sub
        End If
        FileTitle = saveFileName
        ' The last four characters are dropped as the extension, then everything up to each
        ' backslash in turn. For example C:\Tabs\song.twf gives C:\Tabs\song, then Tabs\song, then
        ' song.
        Length = Len(FileTitle) - 4
        FileTitle = Microsoft.VisualBasic.Left(FileTitle, Length)
        T1 = InStr(FileTitle, "\")
        If T1 <> 0 Then
            Do
                Length = Len(FileTitle) - T1
                FileTitle = Microsoft.VisualBasic.Right(FileTitle, Length)
                T1 = InStr(FileTitle, "\")
            Loop Until T1 = 0
        End If
        Me.Text = "Tab Writer - " + FileTitle
        Exit Sub
err:
        MsgBox("error in SaveToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Appends an empty staff for the current string count at the end of the text by copying the
    ''' matching hidden template box and pasting it; the template stays on the clipboard afterwards.
    ''' Refused while NoStringCount is 1.
    ''' </summary>
    Private Sub AddTablatureStaffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTablatureStaffToolStripMenuItem.Click
        On Error GoTo err
        Dim left As Integer
        If NoStringCount = 1 Then
            MsgBox(msgc, MsgBoxStyle.Information)
            TabTextBox.DeselectAll()
            Exit Sub
        End If
        ' StringsLbl holds text, and comparing it with a number converts it, so "12" matches 12.
        ' Any value other than 12, 7, 6 or 5 falls through to the four-string template in the last
        ' branch.
        If StringsLbl.Text = 12 Then
            left = 0
            TabTextBox.SelectionStart = left
            ' Finds the end of the text one whole line at a time: with three lines (231
            ' characters) the probes at 0 and 77 and 154 find a character and the probe at 231
            ' finds none, so the caret stays there.
            Do
                TabTextBox.DeselectAll()
                TabTextBox.SelectionLength = 1
                If TabTextBox.SelectedText = "" Then
                    Exit Do
                Else
                    TabTextBox.DeselectAll()
                    left = left + 77
                    TabTextBox.SelectionStart = left
                End If
                TabTextBox.SelectionLength = 1
            Loop Until TabTextBox.SelectedText = ""
            TabTextBox.DeselectAll()
            TwelveStringTextBox.DeselectAll()
            TwelveStringTextBox.SelectAll()
            TwelveStringTextBox.Copy()
            TabTextBox.SelectionLength = 1
            ' The paste happens only when the probe still finds no character, so the staff goes
            ' after the existing text and never over it.
            If TabTextBox.SelectedText = "" Then
                TabTextBox.Paste()
                TabTextBox.DeselectAll()
            End If
        Else
            If StringsLbl.Text = 7 Then
                left = 0
                TabTextBox.SelectionStart = left
                Do
                    TabTextBox.DeselectAll()
                    TabTextBox.SelectionLength = 1
                    If TabTextBox.SelectedText = "" Then
                        Exit Do
                    Else
                        TabTextBox.DeselectAll()
                        left = left + 77
                        TabTextBox.SelectionStart = left
                    End If
                    TabTextBox.SelectionLength = 1
                Loop Until TabTextBox.SelectedText = ""
                TabTextBox.DeselectAll()
                SevenStringTextBox.DeselectAll()
                SevenStringTextBox.SelectAll()
                SevenStringTextBox.Copy()
                TabTextBox.SelectionLength = 1
                If TabTextBox.SelectedText = "" Then
                    TabTextBox.Paste()
                    TabTextBox.DeselectAll()
                End If
            Else
                If StringsLbl.Text = 6 Then
                    left = 0
                    TabTextBox.SelectionStart = left
                    Do
                        TabTextBox.DeselectAll()
                        TabTextBox.SelectionLength = 1
                        If TabTextBox.SelectedText = "" Then
                            Exit Do
                        Else
                            TabTextBox.DeselectAll()
                            left = left + 77
                            TabTextBox.SelectionStart = left
                        End If
                        TabTextBox.SelectionLength = 1
                    Loop Until TabTextBox.SelectedText = ""
                    TabTextBox.DeselectAll()
                    SixStringTextBox.DeselectAll()
                    SixStringTextBox.SelectAll()
                    SixStringTextBox.Copy()
                    TabTextBox.SelectionLength = 1
                    If TabTextBox.SelectedText = "" Then
                        TabTextBox.Paste()
                        TabTextBox.DeselectAll()
                    End If
                Else
                    If StringsLbl.Text = 5 Then
                        left = 0
                        TabTextBox.SelectionStart = left
                        Do
                            TabTextBox.DeselectAll()
                            TabTextBox.SelectionLength = 1
                            If TabTextBox.SelectedText = "" Then
                                Exit Do
                            Else
                                TabTextBox.DeselectAll()
                                left = left + 77
                                TabTextBox.SelectionStart = left
                            End If
                            TabTextBox.SelectionLength = 1
                        Loop Until TabTextBox.SelectedText = ""
                        TabTextBox.DeselectAll()
                        FiveStringTextBox.DeselectAll()
                        FiveStringTextBox.SelectAll()
                        FiveStringTextBox.Copy()
                        TabTextBox.SelectionLength = 1
                        If TabTextBox.SelectedText = "" Then
                            TabTextBox.Paste()
                            TabTextBox.DeselectAll()
                        End If
                    Else
                        left = 0
                        TabTextBox.SelectionStart = left
                        Do
                            TabTextBox.DeselectAll()
                            TabTextBox.SelectionLength = 1
                            If TabTextBox.SelectedText = "" Then
                                Exit Do
                            Else
                                TabTextBox.DeselectAll()
                                left = left + 77
                                TabTextBox.SelectionStart = left
                            End If
                            TabTextBox.SelectionLength = 1
                        Loop Until TabTextBox.SelectedText = ""
                        TabTextBox.DeselectAll()
                        FourStringTextBox.DeselectAll()
                        FourStringTextBox.SelectAll()
                        FourStringTextBox.Copy()
                        TabTextBox.SelectionLength = 1
                        If TabTextBox.SelectedText = "" Then
                            TabTextBox.Paste()
                        End If
                    End If
                End If
            End If
        End If
        TabTextBox.DeselectAll()
        Exit Sub
err:
        MsgBox("error in AddScaleToolStripMenuItem1_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Turns the column under the caret into a bar line across the staff, but only when the caret
    ''' is on the top string and that column holds a dash on each of the StringsLbl lines from there
    ''' down. Refused while NoStringCount is 1.
    ''' </summary>
    Private Sub AddTablatureDividerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTablatureDividerToolStripMenuItem.Click
        On Error GoTo err
        Dim T As Single
        Dim left As Integer
        Dim TopCursorLocation As Integer
        Dim I As Integer
        Dim CanPaste As Single = 1
        If NoStringCount = 1 Then
            MsgBox(msgd, MsgBoxStyle.Information)
            Exit Sub
        End If
        PipeTxtBox.SelectAll()
        PipeTxtBox.Copy()
        T = StringsLbl.Text
        TopCursorLocation = TabTextBox.SelectionStart
        ' First pass only checks, one character per line, stepping 77 to the same column on the
        ' next line. For six strings with the caret at 80 it tests offsets 80, 157, 234, 311, 388
        ' and 465.
        For I = 1 To T Step 1
            left = TabTextBox.SelectionStart
            TabTextBox.SelectionLength = 1
            If TabTextBox.SelectedText <> "-" Then
                CanPaste = 0
                TabTextBox.SelectionStart = left + 77
            Else
                TabTextBox.SelectionStart = left + 77
            End If
        Next
        TabTextBox.SelectionStart = TopCursorLocation
        ' Second pass replaces each checked dash with the pipe on the clipboard; the one-character
        ' selection makes Paste overwrite instead of insert, so every line keeps its 77
        ' characters.
        If CanPaste = 1 Then
            For I = 1 To T Step 1
                left = TabTextBox.SelectionStart
                TabTextBox.SelectionLength = 1
                TabTextBox.Paste()
                TabTextBox.SelectionStart = left + 77
            Next
        Else
            MsgBox(msgf, MsgBoxStyle.Information)
        End If
        TabTextBox.DeselectAll()
        ' The caret returns to the top string, so the command can be given again from the same
        ' place.
        TabTextBox.SelectionStart = TopCursorLocation
        Exit Sub
err:
        MsgBox("error in AddMeasureToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Shows the print dialog for PrintDocument1 and starts the job; the pages are drawn by
    ''' pdoc_PrintPage.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        On Error GoTo err
        With PageSetupDialog1
            .Document = PrintDocument1
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
        Exit Sub
err:
        MsgBox("error in PrintToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Draws as much of the tablature text as fits inside the margins on each page and asks for
    ''' another page while any text remains.
    ''' </summary>
    Private Sub pdoc_PrintPage(ByVal sender As Object, _
  ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error GoTo err
        ' Static, so the count of characters already printed carries over from one page event to
        ' the next within a job; it is set back to 0 after the last page so the next job starts
        ' from the beginning.
        Static _charsPrinted As Integer
        ' A fixed-width font keeps the tablature columns lined up on paper as they are in the text
        ' box.
        Dim fnt As New Font("Consolas", 12)
        Dim sz As System.Drawing.Printing.PaperSize
        Dim lp As System.Drawing.Printing.Margins
        With PrintDocument1.DefaultPageSettings
            sz = .PaperSize
            lp = .Margins
        End With

        ' Printable height and width are the paper size less the margins, both in hundredths of an
        ' inch. With paper 850 wide and the side margins of 50 set at load, rwPrint is 750.
        Dim rhPrint As Integer = sz.Height - lp.Top - _
            lp.Bottom
        Dim rwPrint As Integer = sz.Width - lp.Left - lp.Right
        Dim lmPrint As Integer = lp.Left
        Dim tmPrint As Integer = lp.Top

        'For Landscape mode swap the width and height print limits
        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim tmp As Integer = rhPrint
            rhPrint = rwPrint
            rwPrint = tmp
        End If
        'create a rectangle that the text fits in
        Dim rctPrint As New RectangleF(lmPrint, tmPrint, _
          rwPrint, rhPrint)

        ' LineLimit makes MeasureString and DrawString stop at the last whole line that fits, so
        ' charsFit counts the characters actually drawn on this page.
        Dim strmtFrmt As New StringFormat(StringFormatFlags.LineLimit)
        Dim charsFit As Integer
        Dim linesFilled As Integer

        ' Mid is 1-based, so _charsPrinted + 1 starts at the first character not yet printed.
        e.Graphics.MeasureString(Mid(TabTextBox.Text, _charsPrinted + 1), fnt, _
          New System.Drawing.SizeF(rwPrint, rhPrint), _
          strmtFrmt, charsFit, linesFilled)
        e.Graphics.DrawString(Mid(TabTextBox.Text, _charsPrinted + 1), _
            fnt, System.Drawing.Brushes.Black, rctPrint, _
            strmtFrmt)
        'running total of characters printed
        _charsPrinted += charsFit
        'Now that everything is settle check if there is more text
        If _charsPrinted < TabTextBox.Text.Length Then
            'There is more text so continue printing
            e.HasMorePages = True
        Else
            'No more text to print
            e.HasMorePages = False
            _charsPrinted = 0
        End If
        fnt.Dispose()
        strmtFrmt.Dispose()
        Exit Sub
err:
        MsgBox("error in pdoc_PrintPage", MsgBoxStyle.Critical)
    End Sub


    ''' <summary>
    ''' Only OK copies the chosen settings into the print document.
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        On Error GoTo err
        ' The dialog starts from the document's current defaults, including the margins set in
        ' FormMain_Load.
        With PageSetupDialog1
            .Document = PrintDocument1
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With

        If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'set the new printing defaults to those that the user selects
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        End If
        Exit Sub
err:
        MsgBox("error in PrintPreviewToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' The window position and string count are stored before the save prompt, so they are kept
    ''' whatever the answer. The prompt has no Cancel, so closing goes ahead unless the save fails.
    ''' </summary>
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo err
        SaveTopLeftPos()
        SaveSetting("Tab Writer", "Defaults", "StringNumber", StringsLbl.Text)
        ' ChangeLbl holds "1" after any edit; comparing it with the number 1 converts the text.
        If ChangeLbl.Text = 1 Then
            If FileTitle = "" Then
                If MessageBox.Show("Do You Want To Save The Changes To New Tab Writer File?", "Tab Writer", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    SaveFile()
                End If
            Else
                If MessageBox.Show("Do You Want To Save The Changes To " & FileTitle & "?", "Tab Writer", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    SaveFile()
                End If
            End If
        End If
        Exit Sub
err:
        MsgBox("error in FormMain_FormClosing", MsgBoxStyle.Critical)
        ' Reached when SaveFile rethrows its failure into this handler; cancelling the close keeps
        ' the unsaved text open.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Restores the window placement and print margins, then either starts a blank document of five
    ''' empty blocks using the string count saved at the last close, or opens the file named on the
    ''' command line and reads its marker.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo err
        Dim I As Integer
        Dim FileRead As System.IO.StreamReader
        Dim T As String
        Dim Length As Integer
        Dim CS As String
        Upgrade = 0
        GetTopLeftPos()
        ' PSize holds the stored FormWindowState number; the default "0" is a normal window.
        Me.WindowState = CShort(PSize)
        ' Only X and Y are applied; the width and height of 0 are ignored because of the
        ' BoundsSpecified mask.
        Me.SetBounds(PX, PY, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        With PageSetupDialog1
            .Document = PrintDocument1
            .PageSettings = PrintDocument1.DefaultPageSettings
            ' Half an inch at each side and none at the top; copying PageSettings back below makes
            ' these the print defaults.
            .PageSettings.Margins.Left = 50
            .PageSettings.Margins.Right = 50
            .PageSettings.Margins.Top = 0
        End With
        PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        TabTextBox.SelectionStart = 0
        ' Command returns the arguments after the program name, or an empty string when the
        ' program is started without one.
        CS = Command()
        If CS = String.Empty Then
            SpaceTextBox.SelectAll()
            SpaceTextBox.Copy()
            ' Each paste inserts the blank block at the caret, so five in a row give the starting
            ' page.
            For I = 1 To 5 Step 1
                TabTextBox.Paste()
            Next
            ' The saved count defaults to 6. Only 4, 5, 6, 7 and 12 check a menu item; 12 is shown
            ' as X in the marker box because SaveFile writes that box as a single character.
            StringsLbl.Text = CSng(GetSetting("Tab Writer", "Defaults", "StringNumber", "6"))
            If StringsLbl.Text = 4 Then
                StringNumTextBox.Text = StringsLbl.Text
                FourToolStripMenuItem.Checked = True
                FiveToolStripMenuItem.Checked = False
                SixToolStripMenuItem.Checked = False
                SevenToolStripMenuItem.Checked = False
                TwelveToolStripMenuItem.Checked = False
            Else
                If StringsLbl.Text = 5 Then
                    StringNumTextBox.Text = StringsLbl.Text
                    FourToolStripMenuItem.Checked = False
                    FiveToolStripMenuItem.Checked = True
                    SixToolStripMenuItem.Checked = False
                    SevenToolStripMenuItem.Checked = False
                    TwelveToolStripMenuItem.Checked = False
                Else
                    If StringsLbl.Text = 6 Then
                        StringNumTextBox.Text = StringsLbl.Text
                        FourToolStripMenuItem.Checked = False
                        FiveToolStripMenuItem.Checked = False
                        SixToolStripMenuItem.Checked = True
                        SevenToolStripMenuItem.Checked = False
                        TwelveToolStripMenuItem.Checked = False
                    Else
                        If StringsLbl.Text = 7 Then
                            StringNumTextBox.Text = StringsLbl.Text
                            FourToolStripMenuItem.Checked = False
                            FiveToolStripMenuItem.Checked = False
                            SixToolStripMenuItem.Checked = False
                            SevenToolStripMenuItem.Checked = True
                            TwelveToolStripMenuItem.Checked = False
                        Else
                            If StringsLbl.Text = 12 Then
                                StringNumTextBox.Text = "X"
                                FourToolStripMenuItem.Checked = False
                                FiveToolStripMenuItem.Checked = False
                                SixToolStripMenuItem.Checked = False
                                SevenToolStripMenuItem.Checked = False
                                TwelveToolStripMenuItem.Checked = True
                            End If
                        End If
                    End If
                End If
            End If
            ' Cleared after the pastes, which set it to 1 through TextChanged.
            ChangeLbl.Text = "0"
        Else
            ' Removing quotes lets a quoted path, as passed for paths with spaces, be opened.
            strCommandLine = CS.Replace("""", "")
            FileRead = New System.IO.StreamReader(strCommandLine)
            ' Appending to the empty box fires TextChanged; each branch below clears ChangeLbl
            ' again after its own edits.
            TabTextBox.Text += FileRead.ReadToEnd
            FileRead.Close()
            FileNameLbl.Text = strCommandLine
            saveFileName = FileNameLbl.Text
            FileTitle = saveFileName
            Length = Len(FileTitle) - 4
            FileTitle = Microsoft.VisualBasic.Left(FileTitle, Length)
            T1 = InStr(FileTitle, "\")
            If T1 <> 0 Then
                Do
                    Length = Len(FileTitle) - T1
                    FileTitle = Microsoft.VisualBasic.Right(FileTitle, Length)
                    T1 = InStr(FileTitle, "\")
                Loop Until T1 = 0
            End If
            ' Offset 77 is the first character of the second line, where SaveFile writes the
            ' marker: a digit from 4 to 7, or X for 12 strings.
            TabTextBox.SelectionStart = 77
            TabTextBox.SelectionLength = 1
            T1 = 0
            T = TabTextBox.SelectedText
            If T = "4" Then
                T1 = 1
                StringsLbl.Text = "4"
                StringNumTextBox.Text = StringsLbl.Text
                FourToolStripMenuItem.Checked = True
                FiveToolStripMenuItem.Checked = False
                SixToolStripMenuItem.Checked = False
                SevenToolStripMenuItem.Checked = False
                TwelveToolStripMenuItem.Checked = False
            Else
                If T = "5" Then
                    T1 = 1
                    StringsLbl.Text = "5"
                    StringNumTextBox.Text = StringsLbl.Text
                    FourToolStripMenuItem.Checked = False
                    FiveToolStripMenuItem.Checked = True
                    SixToolStripMenuItem.Checked = False
                    SevenToolStripMenuItem.Checked = False
                    TwelveToolStripMenuItem.Checked = False
                Else
                    If T = "6" Then
                        T1 = 1
                        StringsLbl.Text = "6"
                        StringNumTextBox.Text = StringsLbl.Text
                        FourToolStripMenuItem.Checked = False
                        FiveToolStripMenuItem.Checked = False
                        SixToolStripMenuItem.Checked = True
                        SevenToolStripMenuItem.Checked = False
                        TwelveToolStripMenuItem.Checked = False
                    Else
                        If T = "7" Then
                            T1 = 1
                            StringsLbl.Text = "7"
                            StringNumTextBox.Text = StringsLbl.Text
                            FourToolStripMenuItem.Checked = False
                            FiveToolStripMenuItem.Checked = False
                            SixToolStripMenuItem.Checked = False
                            SevenToolStripMenuItem.Checked = True
                            TwelveToolStripMenuItem.Checked = False
                        Else
                            If T = "X" Then
                                T1 = 1
                                StringsLbl.Text = "12"
                                StringNumTextBox.Text = "X"
                                FourToolStripMenuItem.Checked = False
                                FiveToolStripMenuItem.Checked = False
                                SixToolStripMenuItem.Checked = False
                                SevenToolStripMenuItem.Checked = False
                                TwelveToolStripMenuItem.Checked = True
                            End If
                        End If
                    End If
                End If
            End If

            ' No marker means a file in an earlier format. Nothing is cut, no string count is
            ' checked, and NoStringCount blocks editing until the user picks a count.
            If T1 = 0 Then
                NoStringCount = 1
                FourToolStripMenuItem.Checked = False
                FiveToolStripMenuItem.Checked = False
                SixToolStripMenuItem.Checked = False
                SevenToolStripMenuItem.Checked = False
                TwelveToolStripMenuItem.Checked = False
                TabTextBox.DeselectAll()
                Upgrade = 1
                MsgBox(msga, MsgBoxStyle.Information)
                TabTextBox.SelectionStart = 77
                ChangeLbl.Text = "0"
            Else
                NoStringCount = 0
                TabTextBox.DeselectAll()
                TabTextBox.SelectionStart = 77
                TabTextBox.SelectionLength = 77
                ' The marker line is exactly 77 characters with its line break, so cutting 77 at
                ' offset 77 takes it out and leaves the text as it was before saving; the marker
                ' is never shown for editing.
                TabTextBox.Cut()
                TabTextBox.SelectionStart = 77
                ChangeLbl.Text = "0"
            End If
        End If

        ' The title was already taken from the path, so the scratch copy is cleared.
        saveFileName = ""
        If FileTitle = "" Then
            Me.Text = "Tab Writer - New Tab Writer File"
        Else
            Me.Text = "Tab Writer - " + FileTitle
        End If
        Exit Sub
err:
        MsgBox("error in FormMain_Load", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Reads the values SaveTopLeftPos stored under Defaults; any value not yet stored comes back
    ''' as "0".
    ''' </summary>
    Private Sub GetTopLeftPos()
        On Error GoTo err
        PSize = GetSetting("Tab Writer", "Defaults", "WindowState", "0")
        ' Assigning the setting text to a Single converts it; a value that is not a number raises
        ' an error reported below.
        PY = GetSetting("Tab Writer", "Defaults", "Top", "0")
        PX = GetSetting("Tab Writer", "Defaults", "Left", "0")
        Exit Sub
err:
        MsgBox("error in GetTopLeftPos", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Stores the window state and, for a normal window, its position. A minimized window stores
    ''' nothing, so the next start uses the earlier values; a maximized window stores only its state
    ''' and keeps the last normal position.
    ''' </summary>
    Private Sub SaveTopLeftPos()
        On Error GoTo err
        If Me.WindowState = FormWindowState.Normal Then
            SaveSetting("Tab Writer", "Defaults", "WindowState", CStr(Me.WindowState))
            SaveSetting("Tab Writer", "Defaults", "Left", CStr(Me.Left))
            SaveSetting("Tab Writer", "Defaults", "Top", CStr(Me.Top))
        ElseIf Me.WindowState = FormWindowState.Minimized Then
        Else
            SaveSetting("Tab Writer", "Defaults", "WindowState", CStr(Me.WindowState))
        End If
        Exit Sub
err:
        MsgBox("error in SaveTopLeftPos", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Writes the text with a marker line inserted as its second line, then cuts that line out
    ''' again so the text box ends as it began. An untitled document asks for a file name, and a
    ''' cancelled dialog writes nothing and leaves the text alone.
    ''' </summary>
    Private Sub SaveFile()
        On Error GoTo err
        Dim FileWrite As System.IO.StreamWriter
        Dim FileName As String = ""
        Dim Marked As Boolean = False
        If FileTitle = "" Then
            SaveFileDialog1.Filter = "Tablature File (*.twf)|*.twf|Text File (*.txt)|*.txt"
            SaveFileDialog1.FileName = "New Tab Writer File"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileName = SaveFileDialog1.FileName
                FileNameLbl.Text = FileName
            End If
            If FileName <> "" Then

                ' With nothing selected, Paste inserts the template line at offset 77, pushing
                ' everything after the first line down by one line.
                TabTextBox.SelectionStart = 77
                TabTextBox.DeselectAll()
                LineTextBox.DeselectAll()
                LineTextBox.SelectAll()
                LineTextBox.Copy()
                TabTextBox.Paste()
                Marked = True

                ' The string count replaces the first character of the inserted line, as a digit
                ' or X; this is the character FormMain_Load and the open command read back.
                TabTextBox.SelectionStart = 77
                StringNumTextBox.SelectAll()
                StringNumTextBox.Copy()
                TabTextBox.SelectionLength = 1
                TabTextBox.Paste()

                ' False overwrites an existing file instead of appending to it.
                FileWrite = New System.IO.StreamWriter(FileName, False)
                FileWrite.Write(TabTextBox.Text)

                FileWrite.Close()

                ' Cutting the 77 characters at offset 77 takes the marker line back out; the
                ' clipboard keeps it afterwards.
                TabTextBox.SelectionStart = 77
                TabTextBox.SelectionLength = 77
                TabTextBox.Cut()

                TabTextBox.SelectionStart = 77
                ' Must come after the cut: each insert and cut fires TextChanged, which sets the
                ' flag to 1.
                ChangeLbl.Text = "0"
            End If
        Else
            ' A titled document is written back to the path held in FileNameLbl without asking.
            FileName = FileNameLbl.Text

            TabTextBox.SelectionStart = 77
            TabTextBox.DeselectAll()
            LineTextBox.DeselectAll()
            LineTextBox.SelectAll()
            LineTextBox.Copy()
            TabTextBox.Paste()
            Marked = True

            TabTextBox.SelectionStart = 77
            StringNumTextBox.SelectAll()
            StringNumTextBox.Copy()
            TabTextBox.SelectionLength = 1
            TabTextBox.Paste()

            FileWrite = New System.IO.StreamWriter(FileName, False)
            FileWrite.Write(TabTextBox.Text)

            FileWrite.Close()

            TabTextBox.SelectionStart = 77
            TabTextBox.SelectionLength = 77
            TabTextBox.Cut()

            TabTextBox.SelectionStart = 77
            ChangeLbl.Text = "0"
        End If
        TabTextBox.DeselectAll()
        Exit Sub
err:
        MsgBox("error in SaveFile", MsgBoxStyle.Critical)
        ' When the file cannot be written, the marker line is cut out again and the error goes on
        ' to the caller, which then stops instead of going on as if the text were saved.
        Dim Failure As Exception = Err.GetException()
        ' Marked turns true once the marker line has been inserted, so only then are 77 characters
        ' cut at offset 77; that line is still 77 characters long whether or not the count was
        ' pasted over its first character.
        If Marked Then
            TabTextBox.SelectionStart = 77
            TabTextBox.SelectionLength = 77
            TabTextBox.Cut()
        End If
        Throw Failure
    End Sub

    ''' <summary>
    ''' Like SaveFile, but it always asks for a name, suggesting the current title. On cancel it
    ''' clears FileNameLbl, and SaveAsToolStripMenuItem_Click uses that empty value to tell a cancel
    ''' from a save.
    ''' </summary>
    Private Sub SaveFileAs()
        On Error GoTo err
        Dim FileWrite As System.IO.StreamWriter
        Dim FileName As String = ""
        Dim Marked As Boolean = False
        SaveFileDialog1.Filter = "Tablature File (*.twf)|*.twf|Text File (*.txt)|*.txt"
        SaveFileDialog1.FileName = FileTitle
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileName = SaveFileDialog1.FileName
            FileNameLbl.Text = FileName
        Else
            FileNameLbl.Text = ""
        End If
        If FileName <> "" Then
            TabTextBox.SelectionStart = 77
            TabTextBox.DeselectAll()
            LineTextBox.DeselectAll()
            LineTextBox.SelectAll()
            LineTextBox.Copy()
            TabTextBox.Paste()
            Marked = True
            TabTextBox.SelectionStart = 77
            StringNumTextBox.SelectAll()
            StringNumTextBox.Copy()
            TabTextBox.SelectionLength = 1
            TabTextBox.Paste()
            FileWrite = New System.IO.StreamWriter(FileName, False)
            FileWrite.Write(TabTextBox.Text)
            FileWrite.Close()
            TabTextBox.SelectionStart = 77
            TabTextBox.SelectionLength = 77
            TabTextBox.Cut()
            TabTextBox.SelectionStart = 77
            ChangeLbl.Text = "0"
        End If
        TabTextBox.DeselectAll()
        Exit Sub
err:
        MsgBox("error in SaveFileAs", MsgBoxStyle.Critical)
        ' As in SaveFile.
        Dim Failure As Exception = Err.GetException()
        ' Marked is set once the marker line is in the text, so only then is it cut out again
        ' before the failure goes on to the caller.
        If Marked Then
            TabTextBox.SelectionStart = 77
            TabTextBox.SelectionLength = 77
            TabTextBox.Cut()
        End If
        Throw Failure
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        On Error GoTo err
        AboutBox1.Show()
        Exit Sub
err:
        MsgBox("error in AboutToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        On Error GoTo err
        TabTextBox.Select(0, 0)
        TabTextBox.SelectAll()
        Exit Sub
err:
        MsgBox("error in SelectAllToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        On Error GoTo err
        TabTextBox.Copy()
        TabTextBox.DeselectAll()
        Exit Sub
err:
        MsgBox("error in CopyToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        On Error GoTo err
        System.Diagnostics.Process.Start("http://www.tabhelp.example/tabwriter3help.htm")
        Exit Sub
err:
        MsgBox("error in HelpToolStripMenuItem1_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Offers to save, then replaces the whole text with five blank blocks and forgets the file
    ''' name; the string count stays as it was. If SaveFile fails, its error sends control to the
    ''' handler below and the current text is kept.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        On Error GoTo err
        Dim I As Integer
        If ChangeLbl.Text = 1 Then
            If MessageBox.Show("Save changes?", "Tab Writer", MessageBoxButtons.YesNo, _
               MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                SaveFile()
            End If
        End If
        TabTextBox.DeselectAll()
        ' With everything selected the first paste replaces the text; the other four insert after
        ' it.
        TabTextBox.SelectAll()
        SpaceTextBox.DeselectAll()
        SpaceTextBox.SelectAll()
        SpaceTextBox.Copy()
        For I = 1 To 5 Step 1
            TabTextBox.Paste()
        Next
        ' Cleared after the pastes, which set it through TextChanged.
        ChangeLbl.Text = "0"
        NoStringCount = 0
        Upgrade = 0
        FileTitle = ""
        FileNameLbl.Text = ""
        Me.Text = "Tab Writer - New Tab Writer File"
        Exit Sub
err:
        MsgBox("error in NewToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Every change, including the program's own pastes and cuts, marks the document as changed, so
    ''' code that edits the text and then needs a clean state has to set ChangeLbl back afterwards.
    ''' </summary>
    Private Sub TabTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabTextBox.TextChanged
        On Error GoTo err
        ChangeLbl.Text = "1"
        TabTextBox.Invalidate()
        Exit Sub
err:
        MsgBox("error in TabTextBox_TextChanged", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Reverse of adding a divider: when the caret's column holds a pipe on each line of the staff
    ''' from the caret down, every pipe is replaced by the dash on the clipboard. If any line lacks
    ''' one, the text is left as it was with no message.
    ''' </summary>
    Private Sub RemoveTablatureDividerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveTablatureDividerToolStripMenuItem.Click
        On Error GoTo err
        Dim TopCursorLocation As Integer
        Dim left As Integer
        Dim I As Integer
        Dim CanPaste As Integer = 1
        If NoStringCount = 1 Then
            MsgBox(msgg, MsgBoxStyle.Information)
            Exit Sub
        End If
        DashTxtBox.SelectAll()
        DashTxtBox.Copy()
        Dim StringLine As Single = 1
        ' Assigning the label text to an Integer converts it, so a 12-string staff checks twelve
        ' lines.
        I = StringsLbl.Text
        TopCursorLocation = TabTextBox.SelectionStart
        For StringLine = 1 To I Step 1
            left = TabTextBox.SelectionStart
            TabTextBox.SelectionLength = 1
            If TabTextBox.SelectedText <> "|" Then
                CanPaste = 0
                TabTextBox.SelectionStart = left + 77
            Else
                TabTextBox.SelectionStart = left + 77
            End If
        Next
        TabTextBox.SelectionStart = TopCursorLocation
        If CanPaste = 1 Then
            For StringLine = 1 To I Step 1
                left = TabTextBox.SelectionStart
                TabTextBox.SelectionLength = 1
                TabTextBox.Paste()
                TabTextBox.SelectionStart = left + 77
            Next
        End If
        TabTextBox.DeselectAll()
        TabTextBox.SelectionStart = TopCursorLocation
        Exit Sub
err:
        MsgBox("error in RemoveTablatureDividerToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Choosing a count clears NoStringCount, which unblocks the staff and divider commands and a
    ''' pending upgrade save. It also marks the text as changed so the new marker gets saved.
    ''' CheckOnClick checks this item; the code unchecks the others.
    ''' </summary>
    Private Sub FourToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FourToolStripMenuItem.Click
        On Error GoTo err
        StringsLbl.Text = "4"
        StringNumTextBox.Text = StringsLbl.Text
        NoStringCount = 0
        ChangeLbl.Text = "1"
        FiveToolStripMenuItem.Checked = False
        SixToolStripMenuItem.Checked = False
        SevenToolStripMenuItem.Checked = False
        TwelveToolStripMenuItem.Checked = False
        Exit Sub
err:
        MsgBox("error in FourToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same steps as FourToolStripMenuItem_Click, for five strings.
    ''' </summary>
    Private Sub FiveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiveToolStripMenuItem.Click
        On Error GoTo err
        StringsLbl.Text = "5"
        StringNumTextBox.Text = StringsLbl.Text
        NoStringCount = 0
        ChangeLbl.Text = "1"
        FourToolStripMenuItem.Checked = False
        SixToolStripMenuItem.Checked = False
        SevenToolStripMenuItem.Checked = False
        TwelveToolStripMenuItem.Checked = False
        Exit Sub
err:
        MsgBox("error in FiveToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same steps as FourToolStripMenuItem_Click, for six strings.
    ''' </summary>
    Private Sub SixToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixToolStripMenuItem.Click
        On Error GoTo err
        StringsLbl.Text = "6"
        StringNumTextBox.Text = StringsLbl.Text
        NoStringCount = 0
        ChangeLbl.Text = "1"
        FourToolStripMenuItem.Checked = False
        FiveToolStripMenuItem.Checked = False
        SevenToolStripMenuItem.Checked = False
        TwelveToolStripMenuItem.Checked = False
        Exit Sub
err:
        MsgBox("error in SixToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same steps as FourToolStripMenuItem_Click, for seven strings.
    ''' </summary>
    Private Sub SevenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SevenToolStripMenuItem.Click
        On Error GoTo err
        StringsLbl.Text = "7"
        StringNumTextBox.Text = StringsLbl.Text
        NoStringCount = 0
        ChangeLbl.Text = "1"
        FourToolStripMenuItem.Checked = False
        FiveToolStripMenuItem.Checked = False
        SixToolStripMenuItem.Checked = False
        TwelveToolStripMenuItem.Checked = False
        Exit Sub
err:
        MsgBox("error in SevenToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' The count is stored as 12 in StringsLbl but as X in StringNumTextBox, because SaveFile
    ''' writes that box's text as a one-character marker.
    ''' </summary>
    Private Sub TwelveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwelveToolStripMenuItem.Click
        On Error GoTo err
        StringsLbl.Text = "12"
        StringNumTextBox.Text = "X"
        NoStringCount = 0
        ChangeLbl.Text = "1"
        FourToolStripMenuItem.Checked = False
        FiveToolStripMenuItem.Checked = False
        SixToolStripMenuItem.Checked = False
        SevenToolStripMenuItem.Checked = False
        Exit Sub
err:
        MsgBox("error in TwelveToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        On Error GoTo err
        System.Diagnostics.Process.Start("http://www.tabhelp.example/registertabwriter.html")
        Exit Sub
err:
        MsgBox("error in RegisterToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Offers to save changes, loads a chosen file, reads the marker at offset 77 and either cuts
    ''' out the marker line or, without a marker, enters upgrade mode; finally it rebuilds the title
    ''' from the path.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        On Error GoTo err
        Dim Length As Integer
        Dim TF As String
        saveFileName = ""
        If ChangeLbl.Text = 1 Then
            If MessageBox.Show("Save changes?", "Tab Writer", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                ' A failing SaveFile rethrows into the handler below, so the open stops there and
                ' the current text stays.
                SaveFile()
                ChangeLbl.Text = "0"
            Else
                ' Declining keeps the unsaved flag; it is replaced once a file is actually loaded.
                ChangeLbl.Text = "1"
            End If
        End If
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Tablature Files (*.twf)|*.twf|Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            saveFileName = OpenFileDialog1.FileName
            ' ReadAllText returns the whole file as one string, which then replaces the text box
            ' contents in one step.
            Dim myString As String = My.Computer.FileSystem.ReadAllText(saveFileName)
            TabTextBox.SelectAll()
            TabTextBox.Text = myString
            FileNameLbl.Text = saveFileName
            ' Cleared here and again in each branch below, after that branch's own edits.
            ChangeLbl.Text = "0"
        Else
            TabTextBox.DeselectAll()
            Exit Sub
        End If

        ' Same marker test as in FormMain_Load: the first character of the second line.
        TabTextBox.SelectionStart = 77
        T1 = 0
        TabTextBox.SelectionLength = 1
        TF = TabTextBox.SelectedText
        If TF = "4" Then
            T1 = 1
            StringsLbl.Text = "4"
            StringNumTextBox.Text = StringsLbl.Text
            FourToolStripMenuItem.Checked = True
            FiveToolStripMenuItem.Checked = False
            SixToolStripMenuItem.Checked = False
            SevenToolStripMenuItem.Checked = False
            TwelveToolStripMenuItem.Checked = False
        Else
            If TF = "5" Then
                T1 = 1
                StringsLbl.Text = "5"
                StringNumTextBox.Text = StringsLbl.Text
                FourToolStripMenuItem.Checked = False
                FiveToolStripMenuItem.Checked = True
                SixToolStripMenuItem.Checked = False
                SevenToolStripMenuItem.Checked = False
                TwelveToolStripMenuItem.Checked = False
            Else
                If TF = "6" Then
                    T1 = 1
                    StringsLbl.Text = "6"
                    StringNumTextBox.Text = StringsLbl.Text
                    FourToolStripMenuItem.Checked = False
                    FiveToolStripMenuItem.Checked = False
                    SixToolStripMenuItem.Checked = True
                    SevenToolStripMenuItem.Checked = False
                    TwelveToolStripMenuItem.Checked = False
                Else
                    If TF = "7" Then
                        T1 = 1
                        StringsLbl.Text = "7"
                        StringNumTextBox.Text = StringsLbl.Text
                        FourToolStripMenuItem.Checked = False
                        FiveToolStripMenuItem.Checked = False
                        SixToolStripMenuItem.Checked = False
                        SevenToolStripMenuItem.Checked = True
                        TwelveToolStripMenuItem.Checked = False
                    Else
                        If TF = "X" Then
                            T1 = 1
                            StringsLbl.Text = "12"
                            StringNumTextBox.Text = "X"
                            FourToolStripMenuItem.Checked = False
                            FiveToolStripMenuItem.Checked = False
                            SixToolStripMenuItem.Checked = False
                            SevenToolStripMenuItem.Checked = False
                            TwelveToolStripMenuItem.Checked = True
                        End If
                    End If
                End If
            End If
        End If

        ' Same handling as a file without a marker in FormMain_Load.
        If T1 = 0 Then
            NoStringCount = 1
            FourToolStripMenuItem.Checked = False
            FiveToolStripMenuItem.Checked = False
            SixToolStripMenuItem.Checked = False
            SevenToolStripMenuItem.Checked = False
            TwelveToolStripMenuItem.Checked = False
            TabTextBox.DeselectAll()
            Upgrade = 1
            MsgBox(msga, MsgBoxStyle.Information)
            TabTextBox.SelectionStart = 77
            ChangeLbl.Text = "0"
        Else
            NoStringCount = 0
            ' Cleared here because a file opened before may have left upgrade mode on.
            Upgrade = 0
            TabTextBox.DeselectAll()
            TabTextBox.SelectionStart = 77
            TabTextBox.SelectionLength = 77
            TabTextBox.Cut()
            TabTextBox.SelectionStart = 77
            ChangeLbl.Text = "0"
        End If

        ' FileNameLbl was set to the opened path above, so the title comes from that file.
        saveFileName = FileNameLbl.Text
        If saveFileName = "" Then
            FileTitle = ""
        Else
            FileTitle = saveFileName
            Length = Len(FileTitle) - 4
            FileTitle = Microsoft.VisualBasic.Left(FileTitle, Length)
            T1 = InStr(FileTitle, "\")
            If T1 <> 0 Then
                Do
                    Length = Len(FileTitle) - T1
                    FileTitle = Microsoft.VisualBasic.Right(FileTitle, Length)
                    T1 = InStr(FileTitle, "\")
                Loop Until T1 = 0
            End If
        End If
        saveFileName = ""
        Me.Text = "Tab Writer - " + FileTitle
        Exit Sub
err:
        MsgBox("error in OpenToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Saves under a new name through SaveFileAs; in upgrade mode this is blocked until a count is
    ''' chosen. T keeps the old name so a cancel or an error can put it back.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        On Error GoTo err
        Dim T As String
        Dim Length As Integer
        T = FileNameLbl.Text
        If Upgrade = 0 Then
            SaveFileAs()
        Else
            If NoStringCount = 0 Then
                SaveFileAs()
            Else
                MsgBox(msgb, MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' FileNameLbl is empty here only if the dialog was cancelled. The old name is restored and
        ' the upgrade stays pending.
        If FileNameLbl.Text = "" Then
            If Upgrade = 1 Then
                MsgBox(msgj, MsgBoxStyle.Information)
            End If
            FileNameLbl.Text = T
        Else
            If Upgrade = 1 Then
                MsgBox(msgh, MsgBoxStyle.Information)
                Upgrade = 0
            End If
            ' T now holds the new path, from which the title is rebuilt below.
            T = FileNameLbl.Text
        End If
        If T = "" Then
            FileTitle = ""
        Else
            FileTitle = T
            Length = Len(FileTitle) - 4
            FileTitle = Microsoft.VisualBasic.Left(FileTitle, Length)
            Dim tt1 As Integer = 0
            tt1 = InStr(FileTitle, "\")
            If tt1 <> 0 Then
                Do
                    Length = Len(FileTitle) - tt1
                    FileTitle = Microsoft.VisualBasic.Right(FileTitle, Length)
                    tt1 = InStr(FileTitle, "\")
                Loop Until tt1 = 0
            End If
        End If
        If FileTitle = "" Then
            Me.Text = "Tab Writer - New Tab Writer File"
        Else
            Me.Text = "Tab Writer - " + FileTitle
        End If
        Exit Sub
err:
        MsgBox("error in SaveAsToolStripMenuItem_Click", MsgBoxStyle.Critical)
        ' Puts the previous name back after a failed write, since SaveFileAs may already have
        ' changed FileNameLbl.
        FileNameLbl.Text = T
    End Sub
    ''' <summary>
    ''' Inserts one blank line from LineTextBox above the line that holds the caret.
    ''' </summary>
    Private Sub Add1LineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add1LineToolStripMenuItem.Click
        On Error GoTo err
        Dim T As String
        Dim T1 As Single
        Dim Left As Integer
        Dim Length As Integer
        Left = TabTextBox.SelectionStart
        ' Takes the 75 characters from the caret; on a 77-character line the CR falls among them
        ' unless the caret is already at column 0.
        TabTextBox.SelectionLength = 75
        T = TabTextBox.SelectedText
        TabTextBox.DeselectAll()
        T1 = InStr(T, vbCr)
        If T1 <> 0 Then
            ' InStr is 1-based. With the caret at column 10 the CR is the 66th character taken, so
            ' Length = 76 - 66 = 10 and Left moves back to the start of the line.
            Length = 76 - T1
            Left = Left - Length
            TabTextBox.SelectionStart = Left
        End If
        LineTextBox.DeselectAll()
        LineTextBox.SelectAll()
        LineTextBox.Copy()
        ' Nothing is selected, so Paste inserts the line before the current one and pushes it down
        ' by 77 characters.
        TabTextBox.Paste()
        Exit Sub
err:
        MsgBox("error in Add1LineToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same as Add1LineToolStripMenuItem_Click, inserting two lines.
    ''' </summary>
    Private Sub Add2LinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add2LinesToolStripMenuItem.Click
        On Error GoTo err
        Dim T As String
        Dim T1 As Single
        Dim Left As Integer
        Dim Length As Integer
        Dim I As Integer
        Left = TabTextBox.SelectionStart
        TabTextBox.SelectionLength = 75
        T = TabTextBox.SelectedText
        TabTextBox.DeselectAll()
        T1 = InStr(T, vbCr)
        If T1 <> 0 Then
            Length = 76 - T1
            Left = Left - Length
            TabTextBox.SelectionStart = Left
        End If
        LineTextBox.DeselectAll()
        LineTextBox.SelectAll()
        LineTextBox.Copy()
        ' Each paste leaves the caret after the inserted line, so the copies follow one another.
        For I = 1 To 2 Step 1
            TabTextBox.Paste()
        Next
        Exit Sub
err:
        MsgBox("error in Add2LinesToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same as Add1LineToolStripMenuItem_Click, inserting three lines.
    ''' </summary>
    Private Sub Add3LinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add3LinesToolStripMenuItem.Click
        On Error GoTo err
        Dim T As String
        Dim T1 As Single
        Dim Left As Integer
        Dim Length As Integer
        Dim I As Integer
        Left = TabTextBox.SelectionStart
        TabTextBox.SelectionLength = 75
        T = TabTextBox.SelectedText
        TabTextBox.DeselectAll()
        T1 = InStr(T, vbCr)
        If T1 <> 0 Then
            Length = 76 - T1
            Left = Left - Length
            TabTextBox.SelectionStart = Left
        End If
        LineTextBox.DeselectAll()
        LineTextBox.SelectAll()
        LineTextBox.Copy()
        For I = 1 To 3 Step 1
            TabTextBox.Paste()
        Next
        Exit Sub
err:
        MsgBox("error in Add3LinesToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same as Add1LineToolStripMenuItem_Click, inserting four lines.
    ''' </summary>
    Private Sub Add4LinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add4LinesToolStripMenuItem.Click
        On Error GoTo err
        Dim T As String
        Dim T1 As Single
        Dim Left As Integer
        Dim Length As Integer
        Dim I As Integer
        Left = TabTextBox.SelectionStart
        TabTextBox.SelectionLength = 75
        T = TabTextBox.SelectedText
        TabTextBox.DeselectAll()
        T1 = InStr(T, vbCr)
        If T1 <> 0 Then
            Length = 76 - T1
            Left = Left - Length
            TabTextBox.SelectionStart = Left
        End If
        LineTextBox.DeselectAll()
        LineTextBox.SelectAll()
        LineTextBox.Copy()
        For I = 1 To 4 Step 1
            TabTextBox.Paste()
        Next
        Exit Sub
err:
        MsgBox("error in Add4LinesToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same as Add1LineToolStripMenuItem_Click, inserting five lines.
    ''' </summary>
    Private Sub Add5LinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add5LinesToolStripMenuItem.Click
        On Error GoTo err
        Dim T As String
        Dim T1 As Single
        Dim Left As Integer
        Dim Length As Integer
        Dim I As Integer
        Left = TabTextBox.SelectionStart
        TabTextBox.SelectionLength = 75
        T = TabTextBox.SelectedText
        TabTextBox.DeselectAll()
        T1 = InStr(T, vbCr)
        If T1 <> 0 Then
            Length = 76 - T1
            Left = Left - Length
            TabTextBox.SelectionStart = Left
        End If
        LineTextBox.DeselectAll()
        LineTextBox.SelectAll()
        LineTextBox.Copy()
        For I = 1 To 5 Step 1
            TabTextBox.Paste()
        Next
        Exit Sub
err:
        MsgBox("error in Add5LinesToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Cuts the whole line that holds the caret, line break included, and leaves the caret where
    ''' the following line now starts; the cut line stays on the clipboard.
    ''' </summary>
    Private Sub RemoveLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveLineToolStripMenuItem.Click
        On Error GoTo err
        Dim T As String
        Dim T1 As Single
        Dim Left As Integer
        Dim Length As Integer
        Dim Loc As Integer
        Left = TabTextBox.SelectionStart
        ' Offsets 0 to 75 are the first line's 75 characters and its CR, so a caret there is
        ' refused.
        If Left <= 75 Then
            MsgBox(msgi, MsgBoxStyle.Information)
            Exit Sub
        End If
        TabTextBox.SelectionLength = 75
        T = TabTextBox.SelectedText
        TabTextBox.DeselectAll()
        T1 = InStr(T, vbCr)
        If T1 <> 0 Then
            Length = 76 - T1
            Left = Left - Length
            TabTextBox.SelectionStart = Left
        End If
        Loc = Left
        ' 77 characters are the 75 visible ones plus CR and LF; for a caret at 87 the start moves
        ' back to 77 and the cut takes offsets 77 to 153.
        TabTextBox.SelectionLength = 77
        TabTextBox.Cut()
        TabTextBox.SelectionStart = Loc
        Exit Sub
err:
        MsgBox("error in RemoveLineToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Opens a file in upgrade mode whatever its second line holds: nothing is cut, no marker is
    ''' read, and editing and saving wait until a count is chosen, after which the save inserts a
    ''' marker line.
    ''' </summary>
    Private Sub UpgradeTablatureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpgradeTablatureToolStripMenuItem.Click
        On Error GoTo err
        Dim Length As Integer
        saveFileName = ""
        If ChangeLbl.Text = 1 Then
            If MessageBox.Show("Save changes?", "Tab Writer", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                SaveFile()
                ChangeLbl.Text = "0"
            Else
                ChangeLbl.Text = "1"
            End If
        End If
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Tablature Files (*.twf)|*.twf|Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            saveFileName = OpenFileDialog1.FileName
            Dim myString As String = My.Computer.FileSystem.ReadAllText(saveFileName)
            TabTextBox.SelectAll()
            TabTextBox.Text = myString
            FileNameLbl.Text = saveFileName
            ChangeLbl.Text = "0"
        Else
            TabTextBox.DeselectAll()
            Exit Sub
        End If
        Upgrade = 1
        NoStringCount = 1
        FourToolStripMenuItem.Checked = False
        FiveToolStripMenuItem.Checked = False
        SixToolStripMenuItem.Checked = False
        SevenToolStripMenuItem.Checked = False
        TwelveToolStripMenuItem.Checked = False
        MsgBox(msga, MsgBoxStyle.Information)
        TabTextBox.SelectionStart = 77
        ChangeLbl.Text = "0"

        saveFileName = FileNameLbl.Text
        If saveFileName = "" Then
            FileTitle = ""
        Else
            FileTitle = saveFileName
            Length = Len(FileTitle) - 4
            FileTitle = Microsoft.VisualBasic.Left(FileTitle, Length)
            T1 = InStr(FileTitle, "\")
            If T1 <> 0 Then
                Do
                    Length = Len(FileTitle) - T1
                    FileTitle = Microsoft.VisualBasic.Right(FileTitle, Length)
                    T1 = InStr(FileTitle, "\")
                Loop Until T1 = 0
            End If
        End If
        saveFileName = ""
        Me.Text = "Tab Writer - " + FileTitle
        TabTextBox.DeselectAll()
        Exit Sub
err:
        MsgBox("error in UpgradeTablatureToolStripMenuItem_Click", MsgBoxStyle.Critical)
    End Sub
    ''' <summary>
    ''' Plays the staves from the top of the text: FindMusic finds the next top-string line, Play
    ''' sounds that staff and moves CursorLocation past it, and this goes on until FindMusic reaches
    ''' the end.
    ''' </summary>
    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        On Error GoTo err
        EndLocation = ""
        CursorLocation = 0
        SelectedItem = "0"
        numofstrings = StringsLbl.Text

        FindMusic()
        ' Columns 3 to 73 of the line are played; the first three characters, which begin with the
        ' letter FindMusic looks for, are skipped.
        LineEnd = PositionStart + 74
        PositionHolder = PositionStart
        PositionStart = PositionStart + 3
        ' The first staff was already found above, so the first pass only sets EndLocation; each
        ' later pass looks for the next staff before playing.
        Do Until PositionEnd = "1"

            If EndLocation = "End" Then
                FindMusic()
                LineEnd = PositionStart + 74
                PositionHolder = PositionStart
                PositionStart = PositionStart + 3
            Else
                EndLocation = "End"
            End If

            ' Checked again because the FindMusic call just made may have run past the end.
            If PositionEnd = "1" Then
                Exit Do
            End If
            Play()
        Loop
        Exit Sub
err:
        MsgBox("error in btnPlay_Click", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Steps down one line at a time, beginning with the line below CursorLocation, and stops at
    ''' the first line starting with G, e or E, leaving its start in PositionStart. With
    ''' CursorLocation 0 the lines at 77, 154 and so on are tested, so the first line of the text is
    ''' never taken. Running past the end reads an empty string and sets PositionEnd to "1".
    ''' </summary>
    Private Sub FindMusic()
        On Error GoTo err
        Dim FirstChar As String = " "

        PositionStart = CursorLocation
        PositionEnd = ""

        Do
            PositionStart = PositionStart + 77

            TabTextBox.SelectionStart = PositionStart
            TabTextBox.SelectionLength = 1
            FirstChar = TabTextBox.SelectedText
            TabTextBox.DeselectAll()
            TabTextBox.SelectionStart = PositionStart

            ' G and e are the top-string letters in GetOpenNote's tables for 4 or 5 strings and
            ' for 6 or 7 strings; E is accepted as well.
            If FirstChar = "G" Or FirstChar = "e" Or FirstChar = "E" Then
                Exit Do
            Else
                If FirstChar = "" Then
                    PositionEnd = "1"
                    Exit Do
                End If
            End If
        Loop

        Exit Sub
err:
        MsgBox("error in FindMusic", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Gives the open-string letter for StringNumber, counted from the top line of the staff, under
    ''' the current string count; for example 6 strings and StringNumber 2 give b. For 12 strings,
    ''' or a string number outside the table, stringopennote keeps its previous value.
    ''' </summary>
    Private Sub GetOpenNote()
        On Error GoTo err
        Select Case numofstrings
            Case 4
                Select Case StringNumber
                    Case 1
                        stringopennote = "G"
                    Case 2
                        stringopennote = "D"
                    Case 3
                        stringopennote = "A"
                    Case 4
                        stringopennote = "E"
                End Select

            Case 5
                Select Case StringNumber
                    Case 1
                        stringopennote = "G"
                    Case 2
                        stringopennote = "D"
                    Case 3
                        stringopennote = "A"
                    Case 4
                        stringopennote = "E"
                    Case 5
                        stringopennote = "B"
                End Select

            Case 6
                Select Case StringNumber
                    Case 1
                        stringopennote = "e"
                    Case 2
                        stringopennote = "b"
                    Case 3
                        stringopennote = "G"
                    Case 4
                        stringopennote = "D"
                    Case 5
                        stringopennote = "A"
                    Case 6
                        stringopennote = "E"
                End Select

            Case 7
                Select Case StringNumber
                    Case 1
                        stringopennote = "e"
                    Case 2
                        stringopennote = "b"
                    Case 3
                        stringopennote = "G"
                    Case 4
                        stringopennote = "D"
                    Case 5
                        stringopennote = "A"
                    Case 6
                        stringopennote = "E"
                    Case 7
                        stringopennote = "B"
                End Select

            Case 12
        End Select
        Exit Sub
err:
        MsgBox("error in GetOpenNote", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Plays the sample named after the string count, open-string letter and fret from the user's
    ''' Documents folder, waiting until it ends so the notes sound one after another. For 6 strings,
    ''' string 3 and fret 5 the file is TW\Audio\6 String\G5.wav. A missing file raises an error
    ''' that is reported below.
    ''' </summary>
    Private Sub PlayNote()
        On Error GoTo err
        My.Computer.Audio.Play(My.Computer.FileSystem.SpecialDirectories _
         .MyDocuments & "\TW\Audio\" & (numofstrings) & " String\" _
         & stringopennote & fretnumber & ".wav", _
         AudioPlayMode.WaitToComplete)
        Exit Sub
err:
        MsgBox("error in PlayNote", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Sorts RepeatTest: a digit sets Repeats to its value and Num to 1; R, X or T are kept with
    ''' Num 0; anything else, including the empty text read past the end, becomes empty with Num 0.
    ''' </summary>
    Private Sub CheckRepeatTest()
        On Error GoTo err
        Num = 0
        If RepeatTest = "0" Then
            Repeats = 0
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "1" Then
            Repeats = 1
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "2" Then
            Repeats = 2
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "3" Then
            Repeats = 3
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "4" Then
            Repeats = 4
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "5" Then
            Repeats = 5
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "6" Then
            Repeats = 6
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "7" Then
            Repeats = 7
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "8" Then
            Repeats = 8
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "9" Then
            Repeats = 9
            Num = 1
            Exit Sub
        End If
        If RepeatTest = "R" Then
            Exit Sub
        End If
        If RepeatTest = "X" Then
            Exit Sub
        End If
        If RepeatTest = "T" Then
            Exit Sub
        End If
        RepeatTest = ""
        Exit Sub
err:
        MsgBox("error in CheckA", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Reduces SelectedItem to a dash, a digit or a pipe: any other character, including the empty
    ''' text read past the end, becomes a dash and counts as no note.
    ''' </summary>
    Private Sub CheckSelectedItem()
        On Error GoTo err
        If SelectedItem = "-" Then
            Exit Sub
        End If
        If SelectedItem = "0" Then
            Exit Sub
        End If
        If SelectedItem = "1" Then
            Exit Sub
        End If
        If SelectedItem = "2" Then
            Exit Sub
        End If
        If SelectedItem = "3" Then
            Exit Sub
        End If
        If SelectedItem = "4" Then
            Exit Sub
        End If
        If SelectedItem = "5" Then
            Exit Sub
        End If
        If SelectedItem = "6" Then
            Exit Sub
        End If
        If SelectedItem = "7" Then
            Exit Sub
        End If
        If SelectedItem = "8" Then
            Exit Sub
        End If
        If SelectedItem = "9" Then
            Exit Sub
        End If
        If SelectedItem = "|" Then
            Exit Sub
        End If
        SelectedItem = "-"
        Exit Sub
err:
        MsgBox("error in CheckB", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same steps as btnPlay_Click with its branch order swapped; it has no error handler, so an
    ''' error here goes to the caller.
    ''' </summary>
    Private Sub btnAltPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        EndLocation = ""
        CursorLocation = 0
        SelectedItem = "0"
        numofstrings = StringsLbl.Text

        FindMusic()
        LineEnd = PositionStart + 74
        PositionHolder = PositionStart
        PositionStart = PositionStart + 3
        Do Until PositionEnd = "1"

            If EndLocation <> "End" Then
                EndLocation = "End"
            Else
                FindMusic()
                LineEnd = PositionStart + 74
                PositionHolder = PositionStart
                PositionStart = PositionStart + 3
            End If

            If PositionEnd = "1" Then
                Exit Do
            End If

            Play()
        Loop

    End Sub
    ''' <summary>
    ''' Plays one staff. For each column from PositionStart up to LineEnd it finds the first line,
    ''' counted from the top string, with something other than a dash; a digit there is played as a
    ''' fret. The whole staff is played as many times as RepeatCheck found, and then CursorLocation
    ''' is set past the staff.
    ''' </summary>
    Private Sub Play()
        On Error GoTo err
        Dim Column As Single = 0
        Dim Fret As Single = 100
        Dim I As Single
        Dim FirstColumn As Single
        Dim T1 As Single

        ' Kept before RepeatCheck, which moves PositionStart up one line.
        FirstColumn = PositionStart

        'Find The Repeats
        StringNumber = 1
        RepeatCheck()
        NumberOfRepeats = Repeats


        ' Runs NumberOfRepeats + 1 times, so 0 gives a single pass.
        For Me.Repeatstart = 0 To Me.NumberOfRepeats Step 1
            PositionStart = FirstColumn
            Column = 0
            I = FirstColumn
            Do Until I >= LineEnd
                PositionStart = FirstColumn + Column
                StringNumber = 1
                TabTextBox.SelectionStart = PositionStart
                TabTextBox.SelectionLength = 1
                SelectedItem = TabTextBox.SelectedText
                TabTextBox.DeselectAll()
                CheckSelectedItem()

                ' Walks down the column 77 characters per string until something other than a dash
                ' is found or the bottom string is reached; StringNumber goes up with each step,
                ' so it always names the line read last.
                Do Until SelectedItem <> "-" Or StringNumber >= numofstrings
                    PositionStart = PositionStart + 77
                    TabTextBox.SelectionStart = PositionStart
                    TabTextBox.SelectionLength = 1
                    SelectedItem = TabTextBox.SelectedText
                    TabTextBox.DeselectAll()
                    CheckSelectedItem()
                    StringNumber = StringNumber + 1
                Loop
                ' A pipe is a divider and plays nothing. A digit is the fret, and a digit right
                ' after it makes a two-digit fret: for "12" the fret is 12, and the extra column
                ' step keeps the 2 from being played again.
                If SelectedItem <> "-" And SelectedItem <> "|" Then
                    ' Assigning the digit text to a Single converts it to a number.
                    Fret = SelectedItem
                    TabTextBox.SelectionStart = PositionStart + 1
                    TabTextBox.SelectionLength = 1
                    SelectedItem = TabTextBox.SelectedText
                    CheckSelectedItem()
                    If SelectedItem <> "-" And SelectedItem <> "|" Then
                        TabTextBox.SelectionStart = PositionStart
                        TabTextBox.SelectionLength = 2
                        SelectedItem = TabTextBox.SelectedText
                        Fret = SelectedItem
                        Column = Column + 1
                        I = I + 1
                    End If
                End If

                Column = Column + 1
                I = I + 1


                ' Frets above 30 play nothing. This includes the 100 left in Fret when the
                ' column held no digit.
                If Fret > 30 Then
                Else
                    fretnumber = CStr(Fret)
                    GetOpenNote()
                    PlayNote()
                End If


                ' Reset so the next column plays nothing unless it has a digit.
                Fret = 100

            Loop

        Next

        ' The next search starts numofstrings lines below the top string line, the line right
        ' after the staff. For a 6-string staff starting at 154 this gives 616, and FindMusic
        ' tests 693 first.
        PositionStart = PositionHolder
        For T1 = 1 To numofstrings Step 1
            PositionStart = PositionStart + 77
        Next

        CursorLocation = PositionStart

        Exit Sub
err:
        MsgBox("error in Play", MsgBoxStyle.Critical)
    End Sub
    ''' <summary>
    ''' Reads the repeat mark in the line above the staff, at the first played column, and leaves
    ''' the number of extra passes in Repeats. A mark is one or two digits, as in 4 or 12, or R, X
    ''' or T followed by digits, as in X4.
    ''' </summary>
    Private Sub RepeatCheck()
        On Error GoTo err
        Repeats = 0

        ' Moves PositionStart up one line; Play restores it from FirstColumn.
        PositionStart = PositionStart - 77
        TabTextBox.SelectionStart = PositionStart
        TabTextBox.SelectionLength = 1
        RepeatTest = TabTextBox.SelectedText
        TabTextBox.DeselectAll()

        CheckRepeatTest()

        If RepeatTest <> "" Then
            ' After a letter, a digit in the next place is stored by CheckRepeatTest; if a digit
            ' also follows it, both are read together. X4 keeps 4 from that check, and X12 reads
            ' 12 from the two characters after the letter.
            If RepeatTest = "R" Or RepeatTest = "X" Or RepeatTest = "T" Then
                TabTextBox.SelectionStart = PositionStart + 1
                TabTextBox.SelectionLength = 1
                RepeatTest = TabTextBox.SelectedText
                TabTextBox.DeselectAll()

                CheckRepeatTest()

                If RepeatTest <> "" Then
                    TabTextBox.SelectionStart = PositionStart + 2
                    TabTextBox.SelectionLength = 1
                    RepeatTest = TabTextBox.SelectedText
                    TabTextBox.DeselectAll()

                    CheckRepeatTest()
                    If RepeatTest <> "" And Num = 1 Then

                        TabTextBox.SelectionStart = PositionStart + 1
                        TabTextBox.SelectionLength = 2
                        ' Assigning the two-character text to a Single converts it to a number.
                        Repeats = TabTextBox.SelectedText
                        TabTextBox.DeselectAll()
                    End If
                End If
            Else
                ' A digit comes first: if the next character is a digit too, both are read, so 12
                ' gives 12; otherwise the single digit CheckRepeatTest stored stays.
                TabTextBox.SelectionStart = PositionStart + 1
                TabTextBox.SelectionLength = 1
                RepeatTest = TabTextBox.SelectedText

                CheckRepeatTest()
                If RepeatTest <> "" And Num = 1 Then

                    TabTextBox.DeselectAll()

                    TabTextBox.SelectionStart = PositionStart
                    TabTextBox.SelectionLength = 2
                    Repeats = TabTextBox.SelectedText

                    TabTextBox.DeselectAll()

                End If
            End If
        End If


        ' Turns the count into extra passes for Play's loop, which starts at 0. A mark of 4 gives
        ' 3, so the staff sounds four times; 0, 1 or no mark give 0, a single pass.
        If Repeats < 2 Then
            Repeats = 0
        Else
            Repeats = Repeats - 1
        End If
        Exit Sub
err:
        MsgBox("error in RepeatCheck", MsgBoxStyle.Critical)
    End Sub

    Private Sub PlayMeasure()
        MsgBox("error in PlayMeasure", MsgBoxStyle.Critical)
        Exit Sub
    End Sub
End Class
