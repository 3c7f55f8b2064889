Imports Tab_Writer_3

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives FormMain in the test host as the program joins it. In a test host Command() returns the
''' host's own arguments, so Load opens the file written at that path. Modal windows (message
''' boxes, file, print and page setup dialogs) run their own loop on this thread, where a Windows
''' Forms Timer answers them.
''' </summary>
Module Driver
    Public ReadOnly Blank As String = Space(75) & vbCrLf

    ''' <summary>A string line: letter, " |", the frets over 71 dashes from column 3, "|".</summary>
    Public Function StringLine(ByVal letter As String, Optional ByVal frets As String = "") As String
        Return letter & " |" & Left(frets & New String("-"c, 71), 71) & "|" & vbCrLf
    End Function

    ''' <summary>A saved file: first line, marker line, the rest.</summary>
    Public Function Saved(ByVal marker As String, ByVal ParamArray lines() As String) As String
        Return lines(0) & Left(marker & Space(75), 75) & vbCrLf & String.Concat(lines.Skip(1))
    End Function

    ''' <summary>Writes the text where Command() points and shows a new FormMain, whose Load opens it.</summary>
    Public Function Start(ByVal text As String, ByRef shown As List(Of String)) As FormMain
        IO.File.WriteAllText(Command().Replace("""", ""), text)
        Dim form As New FormMain
        shown = Answer(Sub() form.Show())
        Return form
    End Function

    Public Function Start(ByVal text As String) As FormMain
        Dim shown As List(Of String) = Nothing
        Return Start(text, shown)
    End Function

    ''' <summary>Closes the form without its save prompt.</summary>
    Public Sub Finish(ByVal form As FormMain)
        form.ChangeLbl.Text = "0"
        form.Close()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Runs act, answering each modal window that opens with the next reply: a button's text, for a
    ''' file dialog the path to enter, or "Option>Button" to check a radio button first. Returns the
    ''' text of every message box shown.
    ''' </summary>
    Public Function Answer(ByVal act As Action, ByVal ParamArray replies() As String) As List(Of String)
        Dim shown As New List(Of String)
        Dim queue As New Queue(Of String)(replies)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim window = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                If window Is Nothing Then Exit Sub
                answered.Add(window)
                Dim reply = If(queue.Count > 0, queue.Dequeue(), "OK")
                Dim field = window.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If field IsNot Nothing Then shown.Add(CStr(field.GetValue(window)))
                Dim buttons = Controls(window).OfType(Of Button)().Where(Function(b) b.Visible).ToList()
                If reply.Contains(">") Then
                    Controls(window).OfType(Of RadioButton)().First(Function(r) r.Text.Replace("&", "") = reply.Split(">"c)(0)).Checked = True
                    reply = reply.Split(">"c)(1)
                End If
                If reply.StartsWith("/") Then
                    Controls(window).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = reply
                    reply = If(buttons.Any(Function(b) Name(b) = "Save"), "Save", "Open")
                End If
                Dim button = If(buttons.FirstOrDefault(Function(b) Name(b) = reply), buttons.First())
                button.PerformClick()
            End Sub
        timer.Start()
        act()
        timer.Stop()
        timer.Dispose()
        Application.DoEvents()
        Return shown
    End Function

    Private Function Name(ByVal button As Button) As String
        Return button.Text.Replace("&", "")
    End Function

    Private Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>Types keys into the focused window as a user would, through xdotool.</summary>
    Public Sub Press(ByVal form As FormMain, ByVal caret As Integer, ByVal command As String)
        form.Activate()
        form.TabTextBox.Focus()
        form.TabTextBox.DeselectAll()
        form.TabTextBox.SelectionStart = caret
        Application.DoEvents()
        Process.Start("xdotool", command).WaitForExit()
        Pump(500)
    End Sub

    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until = Now.AddMilliseconds(milliseconds)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Every line 75 characters plus CR LF.</summary>
    Public Sub AssertLines(ByVal text As String)
        Assert.Equal(0, text.Length Mod 77)
        For at = 0 To text.Length - 1 Step 77
            Assert.Equal(vbCrLf, text.Substring(at + 75, 2))
            Assert.DoesNotContain(vbCr, text.Substring(at, 75))
        Next
    End Sub
End Module
