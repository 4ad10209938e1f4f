''' <summary>
''' Tests of CompareData against hand-made hardware in the seven shared lists. Each test fills
''' Processor, Memory, HardDisk, GraphicCard, OpticalDrive, Network and SoundCard, then calls
''' CompareRows for one edition. It then reads each report row's CSS class: element_gut passes,
''' element_empf is recommended, element_schlecht is critical. It also checks the long text in
''' lblBeschreibung. The lists outlive any one window, so the constructor clears them before every
''' test. Tests run one at a time, as set in modTestHelpers, so they cannot fill these lists at
''' once.
''' </summary>
Public Class CompareDataTests
    ''' <summary>
    ''' Kept so a test can read lblBeschreibung after CompareRows has run CompareData.
    ''' </summary>
    Private ReadOnly Window As frmMain

    ' A Polish window with Ultimate chosen, and empty hardware lists.
    Public Sub New()
        ' ShowMainWindow deletes the report and replaces the default form instance, so a test
        ' starts with a fresh window and no report file.
        Window = ShowMainWindow(LNG.POLISH)
        ' Index 4 is Ultimate, as WindowTests confirms through Label15. On a fresh window
        ' m_HardwareRead is still False, so this change only renames the label and compares
        ' nothing.
        Window.cmbVersion.SelectedIndex = 4
        ' ShowMainWindow does not empty these lists, so without this the entries of earlier tests
        ' would stay in the report.
        For Each List As IList In New IList() {Processor, Memory, HardDisk, GraphicCard, OpticalDrive, Network, SoundCard}
            List.Clear()
        Next
    End Sub

    ''' <summary>
    ''' A set that meets Ultimate in every row: two entries of one dual-core CPU, 4096 MB, a 500 GB
    ''' IDE disk, a DirectX 9 card with 768 MB, a DVD burner, a network card and a sound card. Tests
    ''' add or swap single items to isolate one rule.
    ''' </summary>
    Private Sub AddGoodHardware()
        ' The two entries share a ProcessorID. The report is expected to list the name once and
        ' call the CPU dwurdzeniowy (dual-core).
        Processor.Add(New CPU With {.Name = "Intel(R) Core(TM)2 Duo CPU E6600", .Speed = 2400, .ProcessorID = "0006000F0006"})
        Processor.Add(New CPU With {.Name = "Intel(R) Core(TM)2 Duo CPU E6600", .Speed = 2400, .ProcessorID = "0006000F0006"})
        Memory.Add(New RAM With {.Size = 4096})
        HardDisk.Add(New HDD With {.Name = "ST3500630AS", .Size = 500000000000, .BusType = "IDE"})
        GraphicCard.Add(New GPU With {.Name = "GeForce 8800 GTX", .IsDX9Ready = True, .MemorySize = 768})
        OpticalDrive.Add(New DVD With {.Name = "DVDRAM GSA-H42N", .IsDVDBurner = True, .IsDVDDrive = True})
        Network.Add(New LAN With {.Name = "eth0", .Description = "Realtek RTL8168", .Speed = "100"})
        SoundCard.Add(New SPU With {.Name = "HDA Intel"})
    End Sub

    <Fact>
    Public Sub GoodHardware_IsGoodAndGetsTheAllFineText()
        AddGoodHardware()
        ' A card without DirectX 9 next to a good one. The test expects it to be neither shown in
        ' row 3 nor counted against the computer, and the VMware adapter likewise kept out of row
        ' 5.
        GraphicCard.Add(New GPU With {.Name = "GeForce 8800 GTX Secondary", .IsDX9Ready = False, .MemorySize = 768})
        Network.Add(New LAN With {.Name = "vmnet1", .Description = "VMware Virtual Ethernet Adapter", .Speed = "100"})

        ' Row indices follow CompareRows: 0 CPU, 1 RAM, 2 disk, 3 graphics, 4 optical, 5 network,
        ' 6 sound.
        Dim Rows() As String = CompareRows(OSV.ULTIMATE)

        Assert.Equal("Twój komputer spełnia wszystkie wymagania systemu Windows Vista Ultimate. Możesz go zainstalować bez obaw.", Window.lblBeschreibung.Text)
        Assert.DoesNotContain("element_schlecht", String.Concat(Rows))
        Assert.DoesNotContain("element_empf", String.Concat(Rows))
        ' Like IDs: the second core is left out.
        Assert.Single(Rows(0).Split(New String() {"E6600"}, StringSplitOptions.None).Skip(1))
        Assert.Contains("2400 MHz, dwurdzeniowy", Rows(0))
        Assert.Contains("GeForce 8800 GTX, 768 MB, DirectX 9", Rows(3))
        Assert.DoesNotContain("Secondary", Rows(3))
        Assert.Contains("Nagrywarka DVD (DVDRAM GSA-H42N)", Rows(4))
        Assert.DoesNotContain("VMware", Rows(5))
        Assert.Contains("Realtek RTL8168, 100MBit", Rows(5))
    End Sub

    <Fact>
    Public Sub Shortfalls_AreMarkedAndExplained()
        ' A single-core CPU at 2800 MHz. Its speed alone would pass, so the critical mark can only
        ' come from the core count.
        Processor.Add(New CPU With {.Name = "Intel(R) Celeron(R) CPU 2.80GHz", .Speed = 2800, .ProcessorID = "1"})
        Memory.Add(New RAM With {.Size = 1024})
        HardDisk.Add(New HDD With {.Name = "WD400BB", .Size = 40000000000, .BusType = "IDE"})
        ' The USB disk and the zero-byte card reader are expected to be missing from row 2, so the
        ' 500 GB USB disk cannot make up for the small IDE disk.
        HardDisk.Add(New HDD With {.Name = "Cruzer USB Device", .Size = 500000000000, .BusType = "USB"})
        HardDisk.Add(New HDD With {.Name = "Card reader", .Size = 0, .BusType = "SCSI"})
        GraphicCard.Add(New GPU With {.Name = "Radeon 9600", .IsDX9Ready = True, .MemorySize = 128})
        GraphicCard.Add(New GPU With {.Name = "S3 Trio", .IsDX9Ready = False, .MemorySize = 4})
        OpticalDrive.Add(New DVD With {.Name = "LTN-526S", .IsDVDBurner = False, .IsDVDDrive = False})

        Dim Rows() As String = CompareRows(OSV.ULTIMATE)
        Dim Longtext As String = Window.lblBeschreibung.Text

        ' Single-core on Ultimate is critical whatever its speed.
        Assert.Contains("element_schlecht"">Intel(R) Celeron(R) CPU 2.80GHz, 2800 MHz, jednordzeniowy", Rows(0))
        Assert.Contains("element_schlecht"">1024 MB", Rows(1))
        ' 40000000000 bytes / 1073741824 is about 37.25, shown as 37 GB, which is under the 80 GB
        ' named in the long text.
        Assert.Contains("element_schlecht"">WD400BB, IDE, 37 GB", Rows(2))
        Assert.DoesNotContain("Cruzer", Rows(2))
        Assert.DoesNotContain("Card reader", Rows(2))
        ' This card has DirectX 9 but only 128 MB, and it is still critical on Ultimate.
        Assert.Contains("element_schlecht"">Radeon 9600, 128 MB, DirectX 9", Rows(3))
        Assert.Contains("element_schlecht"">S3 Trio, 4 MB, brak DirectX 9", Rows(3))
        Assert.Contains("element_empf"">Napęd CD (LTN-526S)", Rows(4))
        Assert.Contains("element_empf"">Nie znaleziono karty sieciowej", Rows(5))
        Assert.Contains("element_empf"">Nie znaleziono karty dźwiękowej", Rows(6))

        ' The long text opens with the edition heading and a blank line, and the CPU sentence
        ' comes first.
        Assert.StartsWith("Zalecenia dla Windows Vista Ultimate:" & vbNewLine & vbNewLine & "Procesor jednordzeniowy jest zbyt słaby", Longtext)
        Assert.Contains("mniej pamięci niż 2048 MB", Longtext)
        Assert.Contains("mniejszy niż 80 GB", Longtext)
        ' The graphics text is the last failing card's.
        Assert.Contains("nie obsługuje DirectX 9", Longtext)
        ' The 128 MB card's memory sentence must be absent. This holds because the S3 Trio fails
        ' later in list order and its DirectX sentence replaces it.
        Assert.DoesNotContain("ma mniej pamięci niż 256 MB", Longtext)
        Assert.Contains("potrzebny jest napęd DVD", Longtext)
    End Sub

    <Fact>
    Public Sub OnePassingItem_KeepsItsLongTextAway()
        AddGoodHardware()
        HardDisk.Add(New HDD With {.Name = "WD400BB", .Size = 40000000000, .BusType = "IDE"})
        GraphicCard.Insert(0, New GPU With {.Name = "S3 Trio", .IsDX9Ready = False, .MemorySize = 4})
        OpticalDrive.Add(New DVD With {.Name = "LTN-526S", .IsDVDBurner = False, .IsDVDDrive = False})

        Dim Rows() As String = CompareRows(OSV.ULTIMATE)

        Assert.Contains("element_schlecht"">WD400BB", Rows(2))
        Assert.Contains("element_schlecht"">S3 Trio", Rows(3))
        Assert.Contains("element_empf"">Napęd CD", Rows(4))
        Assert.StartsWith("Twój komputer spełnia wszystkie wymagania", Window.lblBeschreibung.Text)
    End Sub

    <Fact>
    Public Sub CpuRules_SlowAndHyperThreadedPentium4()
        AddGoodHardware()
        Processor.Clear()
        Processor.Add(New CPU With {.Name = "AMD Duron", .Speed = 600, .ProcessorID = "1"})
        Dim Rows() As String = CompareRows(OSV.BASIC)
        Assert.Contains("element_schlecht"">AMD Duron, 600 MHz, jednordzeniowy", Rows(0))
        Assert.Contains("wolniejszy niż 800 MHz", Window.lblBeschreibung.Text)

        Processor.Clear()
        Processor.Add(New CPU With {.Name = "Intel(R) Pentium(R) 4 CPU 3.00GHz", .Speed = 3000, .ProcessorID = "000F00040003"})
        Processor.Add(New CPU With {.Name = "Intel(R) Pentium(R) 4 CPU 3.00GHz", .Speed = 3000, .ProcessorID = "000F00040003"})
        Rows = CompareRows(OSV.BUSINESS)
        Assert.Contains("element_schlecht"">Intel(R) Pentium(R) 4 CPU 3.00GHz, 3000 MHz, dwurdzeniowy", Rows(0))
        Assert.Contains("Procesor jednordzeniowy jest zbyt słaby", Window.lblBeschreibung.Text)
    End Sub

    <Fact>
    Public Sub DvdReader_IsMiddleOnlyWhereAWriterIsAsked()
        AddGoodHardware()
        OpticalDrive(0) = New DVD With {.Name = "DVD-ROM SH-D162", .IsDVDBurner = False, .IsDVDDrive = True}

        Assert.Contains("element_gut"">Napęd DVD (DVD-ROM SH-D162)", CompareRows(OSV.BASIC)(4))
        Assert.StartsWith("Twój komputer spełnia", Window.lblBeschreibung.Text)
        Assert.Contains("element_empf"">Napęd DVD (DVD-ROM SH-D162)", CompareRows(OSV.BUSINESS)(4))
        Assert.Contains("potrzebny jest napęd DVD", Window.lblBeschreibung.Text)
    End Sub
End Class
