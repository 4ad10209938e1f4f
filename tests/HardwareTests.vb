Public Class HardwareTests
    <Fact>
    Public Sub GetSubs_ReadTheTreeUnderHardwareRoot()
        ShowMainWindow(LNG.POLISH)
        ' ReadHardware resets HARDWARE_ROOT afterwards, even when a Get sub throws, so later tests
        ' read the real machine again.
        ReadHardware("hardware")

        Assert.Equal(2, Processor.Count)
        Assert.Equal("Intel(R) Pentium(R) 4 CPU 3.00GHz", Processor(1).Name)
        Assert.Equal(3000, Processor(1).Speed)
        Assert.Equal(Processor(0).ProcessorID, Processor(1).ProcessorID)
        Assert.False(Processor(0).IsCore2Duo)

        Assert.Equal(2, HardDisk.Count)
        ' Size is the sector count in /sys/block times 512: 312581808 × 512 = 160041885696, and
        ' 7864320 × 512 = 4026531840. A disk on a USB bus gets " USB Device" added to its model
        ' name.
        Assert.Equal({"ST3160815AS", "IDE", "160041885696"}, {HardDisk(0).Name, HardDisk(0).BusType, HardDisk(0).Size.ToString()})
        Assert.Equal({"Cruzer Micro USB Device", "USB", "4026531840"}, {HardDisk(1).Name, HardDisk(1).BusType, HardDisk(1).Size.ToString()})

        Assert.Equal(2, GraphicCard.Count)
        Assert.Equal({"i915 (8086:2772)", "256", "True"}, {GraphicCard(0).Name, GraphicCard(0).MemorySize.ToString(), GraphicCard(0).IsDX9Ready.ToString()})
        Assert.Equal({"mgag200 (102B:0522)", "16", "False"}, {GraphicCard(1).Name, GraphicCard(1).MemorySize.ToString(), GraphicCard(1).IsDX9Ready.ToString()})

        ' sr2 is not ready and is left out.
        Assert.Equal(2, OpticalDrive.Count)
        Assert.Equal({"LITE-ON LTN-526S OS0K", "False", "False"}, {OpticalDrive(0).Name, OpticalDrive(0).IsDVDDrive.ToString(), OpticalDrive(0).IsDVDBurner.ToString()})
        Assert.Equal({"HL-DT-ST DVDRAM GSA-H42N RL00", "True", "True"}, {OpticalDrive(1).Name, OpticalDrive(1).IsDVDDrive.ToString(), OpticalDrive(1).IsDVDBurner.ToString()})

        ' The name is the indented line that follows the card's header line in /proc/asound/cards.
        Assert.Equal("HDA Intel at 0xfebf8000 irq 22", SoundCard.Single().Name)
    End Sub

    <Fact>
    Public Sub GetProcessor_FlagsACore2DuoListedOnce()
        ShowMainWindow(LNG.POLISH)
        ReadHardware("core2")

        Assert.True(Processor.Single().IsCore2Duo)
        Assert.Contains("E6600  @ 2.40GHz, 2400 MHz, dwurdzeniowy", CompareRows(OSV.BASIC)(0))
        ' Listed once, but dual-core: not critical on Business.
        Assert.Contains("element_gut"">Intel(R) Core(TM)2", CompareRows(OSV.BUSINESS)(0))
    End Sub

    <Fact>
    Public Sub GetLine_FillsValuesBreaksLinesAndFallsBack()
        ' A value in the call fills the line, "\n" in the file becomes vbNewLine, and a missing
        ' key gives DefaultString.
        Dim ML As New clsMLng With {.Pfad = Application.StartupPath & "\data\polish.lng", .Sektion = "Dynamic", .DefaultString = "-", .LineBreak = "\n"}

        Assert.Equal("Twój procesor jest wolniejszy niż 800 MHz. System Windows Vista będzie działał powoli.", ML.GetLine("010", "800"))
        Assert.Equal("-", ML.GetLine("099"))
        ML.Sektion = "allgemein"
        Assert.StartsWith("Ten program sprawdzi", ML.GetLine("002"))
        Assert.Contains("Vista." & vbNewLine & vbNewLine & "Wybierz", ML.GetLine("002"))
    End Sub
End Class
