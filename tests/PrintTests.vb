Imports Tab_Writer_3

Public Class PrintTests
    ''' <summary>
    ''' The folder under HOME where the PDF printer is expected to write its files.
    ''' </summary>
    Private Shared ReadOnly Output As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    ''' <summary>Prints through File > Print to the PDF printer and returns the new PDF's text, a page an item.</summary>
    Private Shared Function Print(ByVal form As FormMain) As String()
        IO.Directory.CreateDirectory(Output)
        ' Files already present are remembered so the new PDF can be told apart from them.
        Dim before = IO.Directory.GetFiles(Output)
        Answer(Sub() form.PrintToolStripMenuItem.PerformClick(), "OK")
        Dim pdf As String = Nothing
        ' Polls for up to 30 seconds, 60 times 500 ms, until a new file exists and lpstat -o lists
        ' no pending jobs.
        For i = 1 To 60
            pdf = IO.Directory.GetFiles(Output).Except(before).FirstOrDefault()
            If pdf IsNot Nothing AndAlso Run("lpstat", "-o") = "" Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(pdf)
        Dim text = Run("pdftotext", "-layout """ & pdf & """ -")
        ' pdftotext separates pages with form feeds, character 12; pages with nothing on them are
        ' dropped.
        Return text.Split(ChrW(12)).Where(Function(page) page.Trim() <> "").ToArray()
    End Function

    Private Shared Function Run(ByVal command As String, ByVal arguments As String) As String
        Return Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
    End Function

    ''' <summary>The numbers of the "Lnnn" lines on a page, top to bottom; a wrapped line fails.</summary>
    Private Shared Function LineNumbers(ByVal page As String) As Integer()
        Dim lines = page.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Trim()).Where(Function(l) l <> "")
        ' Every nonblank line must begin with L, so a wrapped tab line would leave a piece without
        ' it and fail.
        Assert.All(lines, Sub(l) Assert.StartsWith("L", l))
        ' Characters 1 to 3 are the line number, so L007 gives 7.
        Return lines.Select(Function(l) CInt(l.Substring(1, 3))).ToArray()
    End Function

    <Fact>
    Public Sub PrintGivesEveryPageInOrderAndStartsAgainFromTheTop()
        ' 140 lines of 77 characters each, numbered L001 to L140, enough for at least three pages.
        Dim lines = Enumerable.Range(1, 140).Select(Function(n) "L" & n.ToString("000") & " |" & New String("-"c, 68) & "|" & vbCrLf)
        Dim form = Start(Saved("6", lines.ToArray()))
        Dim laidOut = 0
        ' Counts PrintPage events so that each PDF page can be matched to one laid-out page.
        AddHandler form.PrintDocument1.PrintPage, Sub(sender, e) laidOut += 1
        For Each time In {1, 2}
            laidOut = 0
            Dim pages = Print(form)
            Assert.True(laidOut >= 3)
            Assert.Equal(laidOut, pages.Length)
            For page = 0 To pages.Length - 1
                Dim numbers = LineNumbers(pages(page))
                Assert.Equal(Enumerable.Range(numbers(0), numbers.Length), numbers)
                ' Each page must continue past the last line of the page before it.
                If page > 0 Then Assert.True(numbers(0) > LineNumbers(pages(page - 1)).Last())
            Next
            Assert.Equal(1, LineNumbers(pages(0))(0))
            Assert.Equal(140, LineNumbers(pages.Last()).Last())
        Next
        Finish(form)
    End Sub

    <Fact>
    Public Sub PageSetupOkStoresAndCancelKeeps()
        Dim form = Start(Saved("6", Blank, Blank))
        Assert.False(form.PrintDocument1.DefaultPageSettings.Landscape)
        Answer(Sub() form.PageSetupToolStripMenuItem.PerformClick(), "Landscape>Cancel")
        Assert.False(form.PrintDocument1.DefaultPageSettings.Landscape)
        Answer(Sub() form.PageSetupToolStripMenuItem.PerformClick(), "Landscape>OK")
        Assert.True(form.PrintDocument1.DefaultPageSettings.Landscape)
        Finish(form)
    End Sub
End Class
