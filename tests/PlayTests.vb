Imports Tab_Writer_3

Public Class PlayTests
    <Fact>
    Public Sub PlayPlaysEachStaffColumnByColumnWithItsRepeats()
        ' A blank line with 3 in column 3 sits above the first staff; the line above the second
        ' staff carries R12 in the same place.
        Dim count = Blank.Remove(3, 1).Insert(3, "3")
        Dim tab = Saved("6", Blank, Blank, count,
                        StringLine("e", "--0-----------|"), StringLine("b", "----12--------|"), StringLine("G", "--------------|"),
                        StringLine("D", "--7------5----|"), StringLine("A").Remove(73, 2).Insert(73, "10"), StringLine("E", "-----------31-|"), Blank,
                        Blank.Remove(3, 3).Insert(3, "R12"),
                        StringLine("e"), StringLine("b"), StringLine("G", "-1"), StringLine("D"), StringLine("A"), StringLine("E"), Blank)
        Dim form = Start(tab)
        Dim folder = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "TW", "Audio", "6 String")
        ' inotifywait prints the name of each file opened in the 6-string audio folder; reading
        ' stops once its watches are established, so no open is missed.
        Dim watch = Process.Start(New ProcessStartInfo("inotifywait", "-m -e open --format %f """ & folder & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Do Until watch.StandardError.ReadLine().Contains("established")
        Loop
        form.btnPlay.PerformClick()
        Threading.Thread.Sleep(1000)
        watch.Kill()
        Dim played = watch.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim staff = {"e0.wav", "b12.wav", "D5.wav", "A10.wav"}
        ' The files opened must be the first staff's notes three times in this order, then G1
        ' twelve times.
        Assert.Equal(staff.Concat(staff).Concat(staff).Concat(Enumerable.Repeat("G1.wav", 12)), played)
        Finish(form)
    End Sub
End Class
