''' <summary>
''' Drives the main window as a user would and checks what it shows and writes. Controls are clicked
''' through the Click helper or OnLinkClicked by reflection. The tests cover labels filled from each
''' language file, the report written to ReportFile by the start prompt and by a later edition
''' change, the link opened through xdg-open, and SmoothImage. HARDWARE_ROOT is not set here, so the
''' start prompt reads this machine's real /proc and /sys, and the asserts check only the shape of
''' the result.
''' </summary>
Public Class WindowTests
    <Fact>
    Public Sub Start_FillsTheWindowFromThePolishFile()
        Dim Window As frmMain = ShowMainWindow(LNG.POLISH)

        Assert.Equal("Czy Twój komputer jest gotowy na Windows Vista?", Window.Label17.Text)
        Assert.Equal("Wynik testu", Window.Label7.Text)
        Assert.Equal("www.vistacheck.example", Window.LinkLabel1.Text)
        Assert.Equal("Kliknij tutaj, aby rozpocząć test", Window.lblKlickStart.Text)
        ' Polish shows lblKlickStart as the start prompt in place of PictureBox11. German keeps
        ' the picture.
        Assert.True(Window.lblKlickStart.Visible)
        Assert.False(Window.PictureBox11.Visible)
        ' Load selects item 0, and the SelectedIndexChanged handler copies that item's text to
        ' Label15.
        Assert.Equal("Windows Vista Home Basic", Window.Label15.Text)
        Assert.Equal("Błąd", MsgBoxStrings(0))
        Assert.Equal("Dźwięk", HTMLStrings(8))
        Assert.Equal("Porównanie cen", DynStrings(13))
    End Sub

    <Fact>
    Public Sub StartPrompt_ReadsThisMachineAndWritesTheReport()
        Dim Window As frmMain = ShowMainWindow(LNG.POLISH)
        Dim Background As Image = Window.BackgroundImage

        ' Runs StartCheck: a smoothed background, all seven Get subs on the real hardware,
        ' m_HardwareRead set, then CompareData for item 0, Basic.
        Click(Window.lblKlickStart)

        Dim CpuName As String = File.ReadAllLines("/proc/cpuinfo").First(Function(L) L.StartsWith("model name")).Split(":"c)(1).Trim()
        Dim Rows() As String = CompareRows(OSV.BASIC)
        Assert.Equal(7, Rows.Length)
        Assert.Contains(CpuName & ", ", Rows(0))
        Assert.Contains(" MB<", Rows(1))
        Assert.NotEqual("", Window.lblBeschreibung.Text)
        ' StartCheck assigns a bitmap that SmoothImage returns in place of the one it was given,
        ' so the window's background object changes.
        Assert.NotSame(Background, Window.BackgroundImage)
    End Sub

    <Fact>
    Public Sub SmoothImage_AveragesTheOriginalPixelsIntoACopy()
        ' A black 5×5 image with one white pixel at (2, 2).
        Dim Original As New Bitmap(5, 5)
        For y As Integer = 0 To 4
            For x As Integer = 0 To 4
                Original.SetPixel(x, y, If(x = 2 And y = 2, Color.White, Color.Black))
            Next
        Next
        Dim Image As Bitmap = Original

        ' SmoothImage takes its argument ByRef and puts a new bitmap in Image, so Original still
        ' holds the unchanged pixels.
        SmoothImage(Image)

        Assert.NotSame(Original, Image)
        For y As Integer = 0 To 4
            For x As Integer = 0 To 4
                Dim Inner As Boolean = x >= 1 And x <= 3 And y >= 1 And y <= 3
                ' Each inner pixel's 3×3 window holds the white pixel once: 255 / 9 gives 28 after
                ' truncation. The border pixels' windows do not reach (2, 2), so they stay 0. If
                ' already smoothed pixels were read back while smoothing, the inner values would
                ' differ.
                Assert.Equal(If(Inner, 28, 0), CInt(Image.GetPixel(x, y).G))
            Next
        Next
    End Sub

    <Fact>
    Public Sub EditionChoice_ChangesTheNameAndOnceReadTheReport()
        Dim Window As frmMain = ShowMainWindow(LNG.POLISH)

        Window.cmbVersion.SelectedIndex = 4
        Assert.Equal("Windows Vista Ultimate", Window.Label15.Text)
        ' m_HardwareRead is still False, so choosing an edition before Start writes no report.
        Assert.False(File.Exists(ReportFile))

        Click(Window.lblKlickStart)
        Assert.Contains("<td>2 GHz, dwurdzeniowy</td>", File.ReadAllText(ReportFile))
        ' After Start, m_HardwareRead is True, so this change compares again and rewrites the
        ' report with Home Premium's 1 GHz requirement.
        Window.cmbVersion.SelectedIndex = 1
        Assert.Equal("Windows Vista Home Premium", Window.Label15.Text)
        Assert.Contains("<td>1 GHz</td>", File.ReadAllText(ReportFile))
        Assert.Contains("Windows Vista Home Premium", Window.lblBeschreibung.Text)
    End Sub

    <Fact>
    Public Sub LinkLabel_OpensItsAddress()
        Dim Bin As String = Path.Combine(Path.GetTempPath(), "vct-open")
        Dim Opened As String = Path.Combine(Bin, "opened")
        Directory.CreateDirectory(Bin)
        File.Delete(Opened)
        ' A fake xdg-open that writes its argument to a .new file and then moves it into place, so
        ' the polling loop never reads a half-written file.
        File.WriteAllText(Path.Combine(Bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & Opened & ".new && mv " & Opened & ".new " & Opened & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Bin, "xdg-open")).WaitForExit()
        Dim OldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Puts the fake first on PATH. The Finally block restores PATH even when the assert fails.
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & OldPath)
        Try
            Dim Window As frmMain = ShowMainWindow(LNG.POLISH)
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                .Invoke(Window.LinkLabel1, New Object() {New LinkLabelLinkClickedEventArgs(Window.LinkLabel1.Links(0))})
            ' xdg-open runs in its own process, so the test polls up to 100 × 100 ms, about 10
            ' seconds, for the file.
            For i As Integer = 1 To 100
                If File.Exists(Opened) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("http://www.vistacheck.example", File.ReadAllText(Opened).Trim())
        Finally
            Environment.SetEnvironmentVariable("PATH", OldPath)
        End Try
    End Sub

    <Fact>
    Public Sub German_FillsTheWindowAndAddsThePriceLinkColumn()
        ' German shows PictureBox11 as the start prompt and adds a price comparison column. The
        ' header rows then span 4 columns instead of 3.
        Dim Window As frmMain = ShowMainWindow(LNG.GERMAN)
        Assert.Equal("Ist Ihr PC bereit für Windows Vista?", Window.Label17.Text)
        Assert.Equal("Ergebnis", Window.Label7.Text)
        Assert.True(Window.PictureBox11.Visible)

        Click(Window.PictureBox11)

        Dim Report As String = File.ReadAllText(ReportFile)
        Assert.Contains("<span class=""beschriftung"">Anforderung</span>", Report)
        Assert.Contains("<td colspan=""4"" class=""linie"">", Report)
        Assert.DoesNotContain("colspan=""3""", Report)
        Assert.Contains("title=""Preisvergleich""", Report)
        Assert.Contains("Windows Vista Home Basic", Window.lblBeschreibung.Text)
    End Sub

    <Fact>
    Public Sub English_FillsTheWindowAndTheReportHeadings()
        Dim Window As frmMain = ShowMainWindow(LNG.ENGLISH)
        Assert.Equal("Is your PC ready for Windows Vista?", Window.Label17.Text)
        Assert.Equal("Result", Window.Label7.Text)
        Assert.Equal("Error", MsgBoxStrings(0))

        Click(Window.PictureBox11)

        Dim Report As String = File.ReadAllText(ReportFile)
        Assert.Contains("<span class=""beschriftung"">Your system</span>", Report)
        Assert.Contains("<span class=""beschriftung"">Processor</span>", Report)
        Assert.DoesNotContain("class=""preisvergleich""", Report)
        ' Real hardware decides between the all-fine text and the recommendations, so either
        ' opening is accepted.
        Assert.Matches("^(Your computer meets|Recommendations for)", Window.lblBeschreibung.Text)
    End Sub
End Class
