Imports Tab_Writer_3

Public Class FileTests
    ''' <summary>
    ''' A fresh temporary folder for each test instance, named with a GUID so that runs share no
    ''' files.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "tabwriter-" & Guid.NewGuid().ToString("N"))).FullName
    Private Shared ReadOnly Staff As String = Blank & StringLine("G") & StringLine("D") & StringLine("A") & StringLine("E") & Blank

    ''' <summary>A file in the earlier format: no marker line.</summary>
    Private Function OldFile() As String
        ' The staff with a leading blank line but no marker line, the layout of the earlier
        ' format.
        Dim path = IO.Path.Combine(Folder, "old.twf")
        IO.File.WriteAllText(path, Blank & Staff)
        Return path
    End Function

    <Fact>
    Public Sub NewAsksToSaveThenGivesFiveBlankLines()
        Dim form = Start(Saved("4", Blank, Blank) & Staff)
        ' Typing 3 on the G line makes an unsaved change, so New has to prompt.
        Press(form, 3 * 77 + 4, "type 3")
        form.SelectAllToolStripMenuItem.PerformClick()
        ' Answering No discards the edit; New then leaves exactly five blank lines, the new-file
        ' title, no file name and no pending change.
        Assert.Equal({"Save changes?"}, Answer(Sub() form.NewToolStripMenuItem.PerformClick(), "No"))
        Assert.Equal(String.Concat(Enumerable.Repeat(Blank, 5)), form.TabTextBox.Text)
        Assert.Equal("Tab Writer - New Tab Writer File", form.Text)
        Assert.Equal("", form.FileNameLbl.Text)
        Assert.Equal("0", form.ChangeLbl.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub SaveWritesMarkerLineAndKeepsTheEditor()
        Dim form = Start(Saved("4", Blank, Blank))
        form.NewToolStripMenuItem.PerformClick()
        form.AddTablatureStaffToolStripMenuItem.PerformClick()
        Press(form, 6 * 77 + 5, "type 7")
        Dim text = form.TabTextBox.Text
        Dim path = IO.Path.Combine(Folder, "song.twf")
        ' A new document has no file name, so Save opens the file dialog, and the driver enters
        ' path into it.
        Assert.Empty(Answer(Sub() form.SaveToolStripMenuItem.PerformClick(), path))
        ' The file holds the first line, then the marker 4 padded to 75 characters, then the rest;
        ' the editor text never contains the marker.
        Assert.Equal(Saved("4", Blank, text.Substring(77)), IO.File.ReadAllText(path))
        Assert.Equal(text, form.TabTextBox.Text)
        Assert.Equal("Tab Writer - " & IO.Path.Combine(Folder, "song"), form.Text)
        Assert.Equal("0", form.ChangeLbl.Text)
        Press(form, 7 * 77 + 9, "type 12")
        text = form.TabTextBox.Text
        form.SelectAllToolStripMenuItem.PerformClick()
        ' Once a file name is known, Save writes straight to it, with no dialog and no message.
        Assert.Empty(Answer(Sub() form.SaveToolStripMenuItem.PerformClick()))
        Dim written = IO.File.ReadAllText(path)
        Assert.Equal(Saved("4", Blank, text.Substring(77)), written)
        Assert.Equal(text, form.TabTextBox.Text)
        ' Deleting the folder makes the next write fail.
        IO.Directory.Delete(Folder, True)
        Press(form, 7 * 77 + 12, "type 3")
        Dim edited = form.TabTextBox.Text
        ' A failed save reports errors from SaveFile and then from the menu handler, and the
        ' editor keeps the unsaved text.
        Assert.Equal({"error in SaveFile", "error in SaveToolStripMenuItem_Click"}, Answer(Sub() form.SaveToolStripMenuItem.PerformClick()))
        Assert.Equal(edited, form.TabTextBox.Text)
        ' On Exit the prompt names the file without its extension; answering Yes hits the same
        ' failure, the closing handler reports it, and the form stays open.
        Assert.Equal({"Do You Want To Save The Changes To " & IO.Path.Combine(Folder, "song") & "?", "error in SaveFile", "error in FormMain_FormClosing"},
                     Answer(Sub() form.ExitToolStripMenuItem.PerformClick(), "Yes"))
        Assert.False(form.IsDisposed)
        Finish(form)
        ' The output of the second save opens again to the same text and a count of 4.
        form = Start(written)
        Assert.Equal(text, form.TabTextBox.Text)
        Assert.Equal("4", form.StringsLbl.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub OpenReadsMarkerAndCancelKeepsText()
        Dim form = Start(Saved("6", Blank, Blank))
        Dim path = IO.Path.Combine(Folder, "bass.twf")
        IO.File.WriteAllText(path, Saved("5", Blank, Staff))
        ' Opening a marked file shows no message, loads the text without the marker line and takes
        ' the count from the marker.
        Assert.Empty(Answer(Sub() form.OpenToolStripMenuItem.PerformClick(), path))
        Assert.Equal(Blank & Staff, form.TabTextBox.Text)
        Assert.Equal("5", form.StringsLbl.Text)
        Assert.True(form.FiveToolStripMenuItem.Checked)
        Assert.Equal("Tab Writer - " & IO.Path.Combine(Folder, "bass"), form.Text)
        Assert.Equal(path, form.FileNameLbl.Text)
        ' Cancelling the open dialog leaves the loaded text as it was.
        Answer(Sub() form.OpenToolStripMenuItem.PerformClick(), "Cancel")
        Assert.Equal(Blank & Staff, form.TabTextBox.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub OpenEarlierFormatRefusesUntilCountChosen()
        Dim form = Start(Saved("6", Blank, Blank))
        Dim path = OldFile()
        ' A file without a marker loads unchanged but shows msga.
        Assert.Equal({form.msga}, Answer(Sub() form.OpenToolStripMenuItem.PerformClick(), path))
        Assert.Equal(Blank & Staff, form.TabTextBox.Text)
        ' Until a count is chosen, adding a staff is refused with msgc and saving with msgb, and
        ' the file on disk stays untouched.
        Assert.Equal({form.msgc}, Answer(Sub() form.AddTablatureStaffToolStripMenuItem.PerformClick()))
        Assert.Equal({form.msgb}, Answer(Sub() form.SaveToolStripMenuItem.PerformClick()))
        Assert.Equal(Blank & Staff, IO.File.ReadAllText(path))
        Dim marked = IO.Path.Combine(Folder, "marked.twf")
        IO.File.WriteAllText(marked, Saved("7", Blank, Staff))
        ' Opening a marked file ends the refusal: saving then succeeds silently and writes the
        ' same content back.
        Assert.Empty(Answer(Sub() form.OpenToolStripMenuItem.PerformClick(), marked))
        Assert.Empty(Answer(Sub() form.SaveToolStripMenuItem.PerformClick()))
        Assert.Equal(Saved("7", Blank, Staff), IO.File.ReadAllText(marked))
        Finish(form)
    End Sub

    <Fact>
    Public Sub UpgradeTablatureSavesOnlyAfterACountIsChosen()
        Dim form = Start(Saved("6", Blank, Blank))
        Dim path = OldFile()
        ' Upgrade opens an earlier-format file as Open does, showing msga and leaving no count
        ' item checked.
        Assert.Equal({form.msga}, Answer(Sub() form.UpgradeTablatureToolStripMenuItem.PerformClick(), path))
        Assert.Equal(Blank & Staff, form.TabTextBox.Text)
        Assert.False(form.SixToolStripMenuItem.Checked)
        Assert.Equal({form.msgb}, Answer(Sub() form.SaveToolStripMenuItem.PerformClick()))
        Assert.Equal(Blank & Staff, IO.File.ReadAllText(path))
        ' Choosing a count allows saving; the first save shows msge and writes the marker 4 ahead
        ' of the old text.
        form.FourToolStripMenuItem.PerformClick()
        Assert.Equal({form.msge}, Answer(Sub() form.SaveToolStripMenuItem.PerformClick()))
        Assert.Equal(Saved("4", Blank, Staff), IO.File.ReadAllText(path))
        ' msge appears only on the first save after the upgrade.
        Assert.Empty(Answer(Sub() form.SaveToolStripMenuItem.PerformClick()))
        Finish(form)
    End Sub

    <Fact>
    Public Sub SaveAsWritesANewNameAndTellsOfTheUpgrade()
        Dim form = Start(Saved("6", Blank, Blank))
        Dim path = OldFile()
        Answer(Sub() form.UpgradeTablatureToolStripMenuItem.PerformClick(), path)
        ' Save As is refused with msgb until a count is chosen.
        Assert.Equal({form.msgb}, Answer(Sub() form.SaveAsToolStripMenuItem.PerformClick()))
        form.FiveToolStripMenuItem.PerformClick()
        Press(form, 2 * 77 + 6, "type 9")
        Dim text = form.TabTextBox.Text
        Dim copy = IO.Path.Combine(Folder, "copy.twf")
        ' Save As to a new name shows msgh, writes the marker 5 and the edited text there,
        ' retitles the form and leaves the old file as it was.
        Assert.Equal({form.msgh}, Answer(Sub() form.SaveAsToolStripMenuItem.PerformClick(), copy))
        Assert.Equal(Saved("5", Blank, text.Substring(77)), IO.File.ReadAllText(copy))
        Assert.Equal(text, form.TabTextBox.Text)
        Assert.Equal("Tab Writer - " & IO.Path.Combine(Folder, "copy"), form.Text)
        Assert.Equal(Blank & Staff, IO.File.ReadAllText(path))
        ' Saving into a missing folder reports errors from SaveFileAs and from its menu handler;
        ' the text and the current file name stay as they were.
        Assert.Equal({"error in SaveFileAs", "error in SaveAsToolStripMenuItem_Click"}, Answer(Sub() form.SaveAsToolStripMenuItem.PerformClick(), IO.Path.Combine(Folder, "gone", "copy.twf")))
        Assert.Equal(text, form.TabTextBox.Text)
        Assert.Equal(copy, form.FileNameLbl.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub SaveAsCancelledKeepsTheUpgradePending()
        Dim form = Start(Saved("6", Blank, Blank))
        Dim path = OldFile()
        Answer(Sub() form.UpgradeTablatureToolStripMenuItem.PerformClick(), path)
        form.SixToolStripMenuItem.PerformClick()
        ' Cancelling Save As after a count has been chosen shows msgj.
        Assert.Equal({form.msgj}, Answer(Sub() form.SaveAsToolStripMenuItem.PerformClick(), "Cancel"))
        ' The upgrade is still pending afterwards, so Save shows msge and writes the marker 6 into
        ' the original file.
        Assert.Equal({form.msge}, Answer(Sub() form.SaveToolStripMenuItem.PerformClick()))
        Assert.Equal(Saved("6", Blank, Staff), IO.File.ReadAllText(path))
        Finish(form)
    End Sub

    <Fact>
    Public Sub ExitSavesSettingsAndAsksToSaveChanges()
        Dim form = Start(Saved("6", Blank, Blank))
        form.SevenToolStripMenuItem.PerformClick()
        form.Left = 40
        form.Top = 30
        Dim path = Command().Replace("""", "")
        ' The prompt names the started file without its folder and without the last four
        ' characters of its path.
        Dim title = IO.Path.GetFileName(path.Substring(0, path.Length - 4))
        Assert.Equal({"Do You Want To Save The Changes To " & title & "?"}, Answer(Sub() form.ExitToolStripMenuItem.PerformClick(), "No"))
        Assert.True(form.IsDisposed)
        ' Closing stores the string count and the window position under Tab Writer/Defaults, and
        ' GetSetting reads them back.
        Assert.Equal("7", GetSetting("Tab Writer", "Defaults", "StringNumber"))
        Assert.Equal("40", GetSetting("Tab Writer", "Defaults", "Left"))
        Assert.Equal("30", GetSetting("Tab Writer", "Defaults", "Top"))
        form = Start(Saved("6", Blank, Blank))
        ' A new form opens at the stored position.
        Assert.Equal(New Drawing.Point(40, 30), form.Location)
        Finish(form)
    End Sub
End Class
