Imports Tab_Writer_3

Public Class StartTests
    <Fact>
    Public Sub StartWithFileCutsMarkerAndSetsCount()
        ' The file holds a blank line, the marker 5, a blank line and five string lines.
        Dim form = Start(Saved("5", Blank, Blank, StringLine("G"), StringLine("D"), StringLine("A"), StringLine("E"), StringLine("B")))
        ' Load drops the marker line, which leaves seven lines in the editor.
        Assert.Equal(Blank & Blank & StringLine("G"), form.TabTextBox.Text.Substring(0, 3 * 77))
        Assert.Equal(7 * 77, form.TabTextBox.Text.Length)
        Assert.Equal("5", form.StringsLbl.Text)
        Assert.True(form.FiveToolStripMenuItem.Checked)
        Assert.False(form.SixToolStripMenuItem.Checked)
        Dim path = Command().Replace("""", "")
        ' The title is the opened path minus its last four characters, and a fresh load counts as
        ' unchanged.
        Assert.Equal("Tab Writer - " & path.Substring(0, path.Length - 4), form.Text)
        Assert.Equal("0", form.ChangeLbl.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub TwelveStringMarkerIsX()
        ' The marker X stands for twelve strings.
        Dim form = Start(Saved("X", Blank, Blank))
        Assert.Equal("12", form.StringsLbl.Text)
        Assert.Equal("X", form.StringNumTextBox.Text)
        Assert.True(form.TwelveToolStripMenuItem.Checked)
        Finish(form)
    End Sub

    <Fact>
    Public Sub EarlierFormatFileRefusesStaffAndDividerUntilCountChosen()
        Dim text = Blank & StringLine("e") & StringLine("b")
        Dim shown As List(Of String) = Nothing
        ' Started on a file without a marker, Load itself shows msga.
        Dim form = Start(text, shown)
        Assert.Equal({form.msga}, shown)
        Assert.Equal(text, form.TabTextBox.Text)
        Assert.False(form.SixToolStripMenuItem.Checked)
        ' Without a count, adding a staff, adding a divider and removing one are each refused with
        ' their own message, and the text stays untouched.
        Assert.Equal({form.msgc}, Answer(Sub() form.AddTablatureStaffToolStripMenuItem.PerformClick()))
        Assert.Equal({form.msgd}, Answer(Sub() form.AddTablatureDividerToolStripMenuItem.PerformClick()))
        Assert.Equal({form.msgg}, Answer(Sub() form.RemoveTablatureDividerToolStripMenuItem.PerformClick()))
        Assert.Equal(text, form.TabTextBox.Text)
        form.FourToolStripMenuItem.PerformClick()
        Assert.Empty(Answer(Sub() form.AddTablatureStaffToolStripMenuItem.PerformClick()))
        ' Once Four is chosen, Add Staff appends the text of FourStringTextBox as it is.
        Assert.Equal(text & form.FourStringTextBox.Text, form.TabTextBox.Text)
        Finish(form)
    End Sub

    <Fact>
    Public Sub StaffTemplatesAreWholeLines()
        Dim form = Start(Saved("6", Blank, Blank))
        For Each template In {form.FourStringTextBox, form.FiveStringTextBox, form.SixStringTextBox, form.SevenStringTextBox, form.TwelveStringTextBox}
            ' Each staff template is made of whole 77-character lines and begins and ends with a
            ' blank line.
            AssertLines(template.Text)
            Assert.Equal(Blank, template.Text.Substring(0, 77))
            Assert.Equal(Blank, template.Text.Substring(template.Text.Length - 77))
        Next
        Finish(form)
    End Sub

    <Fact>
    Public Sub AboutOpensAndCloses()
        Dim form = Start(Saved("6", Blank, Blank))
        form.AboutToolStripMenuItem.PerformClick()
        ' Pumps messages so the About window gets to load and show.
        Pump(300)
        ' Exactly one About window is open, with its labels filled from the application info.
        Dim about = Application.OpenForms.OfType(Of AboutBox1)().Single()
        Assert.Equal("About Tab Writer", about.Text)
        Assert.Equal("Tab Writer", about.LabelProductName.Text)
        about.OKButton.PerformClick()
        Pump(300)
        Assert.Empty(Application.OpenForms.OfType(Of AboutBox1)())
        Finish(form)
    End Sub

    <Fact>
    Public Sub StartWithNoFileOpensNewDocument()
        ' Started with no arguments, the program must open a window titled for a new file within
        ' 30 seconds; it is killed either way.
        Dim program = Process.Start("mono", "TabWriter3.exe")
        Try
            Dim search = Process.Start(New ProcessStartInfo("xdotool", "search --sync --pid " & program.Id & " --name ""^Tab Writer - New Tab Writer File$""") With {.UseShellExecute = False})
            Assert.True(search.WaitForExit(30000))
            Assert.Equal(0, search.ExitCode)
        Finally
            program.Kill()
        End Try
    End Sub
End Class
