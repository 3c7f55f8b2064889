Imports Tab_Writer_3

Public Class EditTests
    ''' <summary>
    ''' Eight 77-character lines: a blank line, six string lines from e down to E, and a closing
    ''' blank line.
    ''' </summary>
    Private Shared ReadOnly Staff As String = Blank & StringLine("e") & StringLine("b") & StringLine("G") & StringLine("D") & StringLine("A") & StringLine("E") & Blank

    <Fact>
    Public Sub TypingOvertypesAndCarriesOnAtLineEnd()
        ' Load cuts the marker line, so the text is two blank lines, then the e line at 2 * 77,
        ' then the b line.
        Dim form = Start(Saved("6", Blank, Blank, StringLine("e"), StringLine("b")))
        ' Column 3 is the first dash after "e |"; typing 12 overwrites two dashes instead of
        ' inserting, so the line stays 77 characters.
        Press(form, 2 * 77 + 3, "type 12")
        Assert.Equal(StringLine("e", "12"), form.TabTextBox.Text.Substring(2 * 77, 77))
        ' Column 74 holds the closing pipe; typing there replaces it with 5, while the CR LF and
        ' the next line stay where they were.
        Press(form, 2 * 77 + 74, "type 5")
        Assert.Equal("5" & vbCrLf & "b |-", form.TabTextBox.Text.Substring(2 * 77 + 74, 7))
        ' With the caret on the CR at column 75, typing carries on at the start of the next line
        ' and overwrites the letter b with 7.
        Press(form, 2 * 77 + 75, "type 7")
        Assert.Equal("7 |", form.TabTextBox.Text.Substring(3 * 77, 3))
        Dim before = form.TabTextBox.Text
        ' Enter, Backspace, Tab and Delete must each leave the text unchanged.
        Press(form, 3 * 77 + 5, "key Return BackSpace Tab Delete")
        Assert.Equal(before, form.TabTextBox.Text)
        AssertLines(before)
        ' ChangeLbl holding 1 marks the document as changed since it was loaded.
        Assert.Equal("1", form.ChangeLbl.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub SelectAllAndCopyTakeTheWholeText()
        Dim form = Start(Saved("6", Blank, Blank, StringLine("e", "3")))
        Clipboard.Clear()
        form.SelectAllToolStripMenuItem.PerformClick()
        ' A second Select All must still leave the whole text selected.
        form.SelectAllToolStripMenuItem.PerformClick()
        Assert.Equal(form.TabTextBox.Text, form.TabTextBox.SelectedText)
        form.CopyToolStripMenuItem.PerformClick()
        Assert.Equal(form.TabTextBox.Text, Clipboard.GetText())
        ' Adding a staff makes the text longer, so the copy is checked again against the new text.
        form.AddTablatureStaffToolStripMenuItem.PerformClick()
        form.SelectAllToolStripMenuItem.PerformClick()
        form.CopyToolStripMenuItem.PerformClick()
        Assert.Equal(form.TabTextBox.Text, Clipboard.GetText())
        Finish(form)
    End Sub

    <Theory>
    <InlineData(4)>
    <InlineData(5)>
    <InlineData(6)>
    <InlineData(7)>
    <InlineData(12)>
    Public Sub AddStaffAppendsTemplateEveryTime(ByVal strings As Integer)
        Dim form = Start(Saved("6", Blank, Blank))
        ' Maps the string count to its menu item by position, so 12 picks TwelveToolStripMenuItem.
        Dim item = {form.FourToolStripMenuItem, form.FiveToolStripMenuItem, form.SixToolStripMenuItem, form.SevenToolStripMenuItem, form.TwelveToolStripMenuItem}(Array.IndexOf({4, 5, 6, 7, 12}, strings))
        item.PerformClick()
        Dim text = form.TabTextBox.Text
        form.AddTablatureStaffToolStripMenuItem.PerformClick()
        form.AddTablatureStaffToolStripMenuItem.PerformClick()
        Dim template = form.TabTextBox.Text.Substring(text.Length)
        ' Each template is a blank line, one line per string and another blank line; for 6 strings
        ' that gives 2 * 8 * 77 = 1232 characters.
        Assert.Equal(2 * (strings + 2) * 77, template.Length)
        Assert.Equal(text, form.TabTextBox.Text.Substring(0, text.Length))
        Dim lines = template.Substring(0, template.Length \ 2)
        ' The second half must repeat the first, so every addition appends the same template after
        ' the untouched earlier text.
        Assert.Equal(lines, template.Substring(template.Length \ 2))
        AssertLines(form.TabTextBox.Text)
        Assert.Equal(Blank, lines.Substring(0, 77))
        ' From index 78 the second template line is an empty string line: " |", 71 dashes, then
        ' "|".
        Assert.Equal(" |" & New String("-"c, 71) & "|", lines.Substring(78, 74))
        Assert.Contains(lines.Substring(77, 1), {"G", "e", "E"})
        Finish(form)
    End Sub

    <Fact>
    Public Sub DividerAddedAndRemovedOnEveryString()
        Dim form = Start(Saved("6", Blank, Blank) & Staff)
        Dim top = 3 * 77
        form.TabTextBox.SelectionStart = top + 20
        ' An empty list means no message box opened while the divider was added.
        Assert.Empty(Answer(Sub() form.AddTablatureDividerToolStripMenuItem.PerformClick()))
        For line = 0 To 5
            Assert.Equal("|", form.TabTextBox.Text.Substring(top + line * 77 + 20, 1))
        Next
        ' The blank line under the staff gets no pipe.
        Assert.Equal(" ", form.TabTextBox.Text.Substring(top + 6 * 77 + 20, 1))
        AssertLines(form.TabTextBox.Text)
        form.TabTextBox.SelectionStart = top + 20
        form.RemoveTablatureDividerToolStripMenuItem.PerformClick()
        ' Removing the divider at the same column restores the original text exactly.
        Assert.Equal(Blank & Blank & Staff, form.TabTextBox.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub DividerRefusedOffACleanColumnAndRemoveNeedsAllPipes()
        Dim form = Start(Saved("6", Blank, Blank) & Staff)
        Dim top = 3 * 77
        ' Column 20 of the blank line above the staff is not on a string, so adding a divider
        ' there is refused with msgf.
        form.TabTextBox.SelectionStart = top - 77 + 20
        Dim text = form.TabTextBox.Text
        Assert.Equal({form.msgf}, Answer(Sub() form.AddTablatureDividerToolStripMenuItem.PerformClick()))
        Assert.Equal(text, form.TabTextBox.Text)
        form.TabTextBox.SelectionStart = top + 20
        form.AddTablatureDividerToolStripMenuItem.PerformClick()
        ' Typing 5 on the b line overwrites one pipe of the new divider; with that pipe gone,
        ' removal must change nothing.
        Press(form, top + 77 + 20, "type 5")
        text = form.TabTextBox.Text
        form.TabTextBox.SelectionStart = top + 20
        form.RemoveTablatureDividerToolStripMenuItem.PerformClick()
        Assert.Equal(text, form.TabTextBox.Text)
        Finish(form)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(4)>
    <InlineData(5)>
    Public Sub BlankLinesGoAboveTheCaretsLine(ByVal count As Integer)
        Dim form = Start(Saved("6", Blank, Blank) & Staff)
        Dim item = {form.Add1LineToolStripMenuItem, form.Add2LinesToolStripMenuItem, form.Add3LinesToolStripMenuItem, form.Add4LinesToolStripMenuItem, form.Add5LinesToolStripMenuItem}(count - 1)
        Dim text = form.TabTextBox.Text
        For Each column In {0, 40}
            form.TabTextBox.SelectionStart = 4 * 77 + column
            item.PerformClick()
            text = text.Insert(4 * 77, String.Concat(Enumerable.Repeat(Blank, count)))
            Assert.Equal(text, form.TabTextBox.Text)
        Next
        Finish(form)
    End Sub

    <Fact>
    Public Sub RemoveLineTakesTheWholeLineButNotTheFirst()
        Dim form = Start(Saved("6", Blank, Blank) & Staff)
        Dim text = form.TabTextBox.Text
        form.TabTextBox.SelectionStart = 40
        ' With the caret on the first line, removal is refused with msgi and the text is kept.
        Assert.Equal({form.msgi}, Answer(Sub() form.RemoveLineToolStripMenuItem.PerformClick()))
        Assert.Equal(text, form.TabTextBox.Text)
        form.TabTextBox.SelectionStart = 4 * 77 + 30
        form.RemoveLineToolStripMenuItem.PerformClick()
        Assert.Equal(text.Remove(4 * 77, 77), form.TabTextBox.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub NumberOfStringsSetsLabelMarkerAndChecks()
        Dim form = Start(Saved("6", Blank, Blank))
        ' Twelve strings shows as 12 in the label but is stored as X, and the choice counts as a
        ' change.
        form.TwelveToolStripMenuItem.PerformClick()
        Assert.Equal("12", form.StringsLbl.Text)
        Assert.Equal("X", form.StringNumTextBox.Text)
        Assert.Equal("1", form.ChangeLbl.Text)
        Assert.True(form.TwelveToolStripMenuItem.Checked)
        ' The count items act as a group: checking one unchecks the previous choice.
        Assert.False(form.SixToolStripMenuItem.Checked)
        form.SevenToolStripMenuItem.PerformClick()
        Assert.Equal("7", form.StringNumTextBox.Text)
        Assert.False(form.TwelveToolStripMenuItem.Checked)
        Finish(form)
    End Sub
End Class
