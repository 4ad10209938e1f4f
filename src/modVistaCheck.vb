' Collects hardware details into shared module lists, then grades them against requirement values
' chosen by edition and shows the result as an HTML table in the main form's browser. Each Get
' routine clears one public list and refills it from WMI, the .NET network or computer-info
' classes, the Direct3D helper or a COM drive-info object, and reports failures in a message box
' instead of throwing. CompareData never queries hardware itself; it only reads those lists, so
' they must be filled first or the report shows empty or "not present" rows. It also builds the
' long explanation text placed in the main form's description label, and it writes the page plus
' its background and icon images into a data folder below the application directory.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Text
Imports System.Management
Imports Direct3DHelper


Module modVistaCheck

    'Public Declarations
    Public Processor As New List(Of CPU)
    ''' <summary>
    ''' These lists are shared between the Get routines, which clear and refill them, and
    ''' CompareData, which only reads them; being module-level, they keep their contents between
    ''' calls until the matching Get routine runs again.
    ''' </summary>
    Public SoundCard As New List(Of SPU)
    Public Network As New List(Of LAN)
    Public OpticalDrive As New List(Of DVD)
    Public GraphicCard As New List(Of GPU)
    Public Memory As New List(Of RAM)
    Public HardDisk As New List(Of HDD)
    ''' <summary>
    ''' A new builder replaces this at the start of each CompareData run, so one report never
    ''' carries text from an earlier one; it stays Nothing until CompareData first runs.
    ''' </summary>
    Dim HTMLOut As StringBuilder = Nothing

    'Major Types
    Public Structure CPU
        ''' <summary>
        ''' Clock speed in MHz, copied from WMI CurrentClockSpeed and compared directly with V_MS.
        ''' </summary>
        Dim Speed As Integer
        Dim Name As String
        Dim ProcessorID As String
        ''' <summary>
        ''' When this is set, CompareData treats the processor as multi-core even if only one
        ''' processor entry is listed.
        ''' </summary>
        Dim IsCore2Duo As Boolean
    End Structure

    Public Structure SPU
        Dim Name As String
    End Structure

    Public Structure LAN
        Dim Name As String
        ''' <summary>
        ''' Held as text: link speed in bits per second divided by 1,000,000, so 100,000,000 becomes
        ''' "100".
        ''' </summary>
        Dim Speed As String
        Dim Description As String
    End Structure

    Public Structure DVD
        Dim Name As String
        ''' <summary>
        ''' CompareData tests the burner flag first, so a drive with both flags set counts as a
        ''' writer.
        ''' </summary>
        Dim IsDVDBurner As Boolean
        Dim IsDVDDrive As Boolean
    End Structure

    Public Structure GPU
        Dim Name As String
        ''' <summary>
        ''' Stays False unless the Direct3D adapter at the same list position reports Direct3D9.
        ''' </summary>
        Dim IsDX9Ready As Boolean
        ''' <summary>
        ''' Adapter memory in MB, rounded from the WMI byte count.
        ''' </summary>
        Dim MemorySize As Integer
    End Structure

    Public Structure RAM
        ''' <summary>
        ''' Total physical memory in MB, with one added by GetMemory.
        ''' </summary>
        Dim Size As Integer
    End Structure

    Public Structure HDD
        Dim Name As String
        ''' <summary>
        ''' In bytes; a missing WMI value converts to 0, and CompareData's Size &gt; 0 test then
        ''' drops the entry.
        ''' </summary>
        Dim Size As Long
        Dim BusType As String
    End Structure

    ''' <summary>
    ''' Chooses the requirement set in CompareData's Select Case; only 0 to 4 have a case, so any
    ''' other value leaves every threshold at its default.
    ''' </summary>
    Public Enum OSV
        BASIC = 0
        PREMIUM = 1
        BUSINESS = 2
        ENTERPRISE = 3
        ULTIMATE = 4
    End Enum

    ''' <summary>
    ''' AddItem maps each value to one CSS class; MIDDLE marks missing or non-writing hardware that
    ''' is shown but not counted as a failure.
    ''' </summary>
    Public Enum ICON
        GOOD = 0
        BAD = 1
        MIDDLE = 2
    End Enum


    'WMI and Framework Hardware Queries 
#Region "Hardware Queries"
    ''' <summary>
    ''' Gets the physical hard disk(s) values
    ''' </summary>
    Sub GetHardDisk()
        Try
            'Clear List
            HardDisk.Clear()

            ' Every Win32_DiskDrive instance is listed, removable ones included; CompareData later
            ' drops entries whose caption contains "usb" or whose size is 0.
            Dim WmiQuery As New System.Management.ManagementObjectSearcher("Select * from Win32_DiskDrive")
            Dim QueryCollection As Management.ManagementObjectCollection = WmiQuery.Get()
            Dim WmiObject As Management.ManagementObject
            Dim myHDD As HDD

            For Each WmiObject In QueryCollection
                myHDD = New HDD
                myHDD.Name = WmiObject("Caption")
                myHDD.BusType = WmiObject("InterfaceType").ToString()
                ' CLng turns an absent WMI size into 0 instead of throwing, which keeps media-less
                ' drives in the list with a zero size.
                myHDD.Size = CLng(WmiObject("Size"))  'In Bytes!
                HardDisk.Add(myHDD)
            Next


        Catch ex As Exception
            ' An exception ends the loop, so disks added before the failure stay in the list while
            ' later ones are lost; the same holds for every Get routine here.
            MsgBox("HDD: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStrings(0))
        End Try

    End Sub

    ''' <summary>
    ''' Gets the GraphicCard (Values from WMI + Result of DX-Check)
    ''' </summary>
    Sub GetGraphicCard()
        Try
            'Clear List
            GraphicCard.Clear()

            'Get Direct X-Specification
            Dim myDXSpecs As Direct3DInfo() = Direct3DInfo.CheckAdapters()


            'Start WMI
            Dim WmiQuery As New System.Management.ManagementObjectSearcher("Select * from Win32_VideoController")
            Dim QueryCollection As Management.ManagementObjectCollection = WmiQuery.Get()
            Dim WmiObject As Management.ManagementObject
            Dim myGPU As GPU
            ' Counter pairs the n-th WMI video controller with the n-th Direct3D adapter purely by
            ' position; nothing else links the two sources.
            Dim Counter As Integer = 0

            For Each WmiObject In QueryCollection
                myGPU = New GPU
                myGPU.Name = WmiObject("Caption").ToString()
                ' AdapterRAM bytes divided twice by 1024 gives MB, e.g. 268,435,456 becomes 256;
                ' CType rounds any fraction to the nearest integer.
                myGPU.MemorySize = CType((CLng(WmiObject("AdapterRAM")) / 1024) / 1024, Integer)

                'Get the Specification
                If Counter <= myDXSpecs.Length - 1 Then
                    If myDXSpecs(Counter).Version.ToString() = "Direct3D9" Then
                        myGPU.IsDX9Ready = True
                    Else
                        myGPU.IsDX9Ready = False
                    End If
                End If

                ' Advanced for every controller, including those with no matching adapter, so the
                ' pairing stays positional.
                Counter += 1
                GraphicCard.Add(myGPU)
            Next

        Catch ex As Exception
            MsgBox("GPU: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStrings(0))
        End Try

    End Sub

    Sub GetMemory()
        Try
            'Clear List
            Memory.Clear()

            Dim myRAM As New RAM
            Dim CI As New Devices.ComputerInfo

            'For Safeness
            myRAM.Size = ((CI.TotalPhysicalMemory / 1024) / 1024) + 1
            ' Exactly one entry is added; CompareData still sums the whole list.
            Memory.Add(myRAM)


        Catch ex As Exception
            MsgBox("RAM: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStrings(0))
        End Try

    End Sub

    Sub GetProcessor()
        Try
            'Clear List
            Processor.Clear()

            'Start WMI
            Dim WmiQuery As New System.Management.ManagementObjectSearcher("Select * from Win32_Processor")
            Dim QueryCollection As Management.ManagementObjectCollection = WmiQuery.Get()
            Dim WmiObject As Management.ManagementObject
            Dim myProcessor As CPU

            For Each WmiObject In QueryCollection
                myProcessor = New CPU
                myProcessor.Name = WmiObject("Name").ToString()
                ' This is a lower-case substring match, so any name containing "core(tm)2" is
                ' flagged.
                If LCase(myProcessor.Name).Contains("core(tm)2") Then
                    myProcessor.IsCore2Duo = True
                End If
                ' CurrentClockSpeed is in MHz, the same unit as V_MS.
                myProcessor.Speed = CInt(WmiObject("CurrentClockSpeed"))
                ' Kept so CompareData can skip a passing entry whose ID equals the previous
                ' entry's.
                myProcessor.ProcessorID = WmiObject("ProcessorID").ToString()
                Processor.Add(myProcessor)
            Next

        Catch ex As Exception
            MsgBox("CPU: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStrings(0))
        End Try

    End Sub

    Sub GetOpticalDrive()
        Try
            'Clear List
            OpticalDrive.Clear()


            'Start clsDriveInfo (COM)
            Dim DriveObject As New DriveInfo.clsDriveInfo()


            'Start and fill array
            Dim Drives() As DriveInfo.DRVINF = DriveObject.GetInfo()
            Dim myDVD As DVD
            Dim i As Integer

            'Make the List
            For i = 0 To Drives.Length - 1
                ' Drives whose error text is exactly "DRIVE NOT READY" are left out, so a machine
                ' with only such drives reaches CompareData as the no-drive case.
                If Drives(i).ERROR_DESCRIPTION <> "DRIVE NOT READY" Then
                    myDVD = New DVD
                    ' CBool maps any nonzero flag to True.
                    myDVD.IsDVDBurner = CBool(Drives(i).WRITE_DVDR)
                    myDVD.IsDVDDrive = CBool(Drives(i).READ_DVDR)
                    ' Vendor, product and revision are trimmed and joined with single spaces; an
                    ' empty part still leaves its separator.
                    myDVD.Name = Trim(Drives(i).DRIVE_VENDOR) & " " & Trim(Drives(i).DRIVE_PRODUCT) & " " & Trim(Drives(i).DRIVE_REVISION)
                    OpticalDrive.Add(myDVD)
                End If
            Next

        Catch ex As Exception
            MsgBox("DVD: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStrings(0))
        End Try

    End Sub

    Sub GetNetwork()
        Try
            'Clear List
            Network.Clear()

            'Get a list of all network interfaces on this system
            Dim AllInterfaces As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
            Dim MyLAN As LAN
            Dim i As Integer

            For i = 0 To AllInterfaces.Length - 1
                ' A new LAN is built for every interface but added only when its type matches.
                MyLAN = New LAN
                Dim CurrentType As NetworkInterfaceType = AllInterfaces(i).NetworkInterfaceType
                ' Only Ethernet, Wi-Fi and gigabit interfaces are kept; loopback, tunnel and other
                ' types are skipped.
                If (CurrentType = NetworkInterfaceType.Ethernet Or CurrentType = NetworkInterfaceType.Wireless80211 Or CurrentType = NetworkInterfaceType.GigabitEthernet) Then
                    MyLAN.Name = AllInterfaces(i).Name
                    MyLAN.Description = AllInterfaces(i).Description
                    ' Speed is in bits per second; dividing by 1,000,000 gives Mbit, e.g.
                    ' 1,000,000,000 becomes "1000" once stored in the string field.
                    MyLAN.Speed = AllInterfaces(i).Speed / 1000000
                    Network.Add(MyLAN)
                End If
            Next

        Catch ex As Exception
            MsgBox("LAN: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStrings(0))
        End Try

    End Sub

    Sub GetSoundCard()
        Try
            'Clear List
            SoundCard.Clear()

            'Start WMI
            Dim WmiQuery As New System.Management.ManagementObjectSearcher("Select * from Win32_SoundDevice")
            Dim QueryCollection As Management.ManagementObjectCollection = WmiQuery.Get()
            Dim WmiObject As Management.ManagementObject
            Dim mySound As SPU

            For Each WmiObject In QueryCollection
                mySound = New SPU
                ' Each sound device WMI lists gets its own entry, named by its ProductName.
                mySound.Name = WmiObject("ProductName").ToString()
                SoundCard.Add(mySound)
            Next

        Catch ex As Exception
            MsgBox("SPU: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStrings(0))
        End Try

    End Sub
#End Region

    Function AddItem(ByVal Text As String, ByVal Icon As ICON) As String
        ' The CSS class carries the verdict; a value outside the three defined members reaches the
        ' Else branch and yields an empty string, so its text vanishes from the page.
        If Icon = ICON.GOOD Then
            Return "<span class=""element_gut"">" & Text & "</span>"
        ElseIf Icon = ICON.BAD Then
            Return "<span class=""element_schlecht"">" & Text & "</span>"
        ElseIf Icon = ICON.MIDDLE Then
            Return "<span class=""element_empf"">" & Text & "</span>"
        Else
            Return ""
        End If
    End Function

    Sub CompareData(ByVal Version As OSV)
        Try
            Dim AppPath As String = My.Application.Info.DirectoryPath

            'First delete any old files
            If My.Computer.FileSystem.FileExists(AppPath & "\data\chip_vct.htm") Then
                My.Computer.FileSystem.DeleteFile(AppPath & "\data\chip_vct.htm")
            End If

            'Use this Stringbuilder to build the html
            HTMLOut = New StringBuilder

            ' The resource text opens the page; the table and the closing body and html tags are
            ' appended after it.
            HTMLOut.Append(My.Resources.html)


            'Requirements shown to the User (differ by edition)
            Dim MSASK As String = "" 'Processor
            ' The ASK strings are only displayed in the requirement column or quoted in long
            ' texts; grading uses the V_ numbers set below.
            Dim RASK As String = "" 'RAM
            Dim IDEASK As String = "" 'HDD 
            Dim GCASK As String = "" 'Graphic Card
            Dim CDASK As String = "" 'Optical Drive
            Dim SIASK As String = "" 'Sound Interface
            Dim MMASK As String = "" 'Multimedia
            Dim VRAMASK As String = "" 'Graphic Memory

            'The Longtext is shown at the beginning!
            Dim Longtext As String = ""

            'Requirement values
            Dim V_MS As Integer 'CPU speed in MHz
            ' All six keep their defaults, 0 or False, when Version matches no case, so the
            ' numeric thresholds then accept any value and no dual-core or writer check applies.
            Dim V_VRAM As Integer 'Graphic memory in MB
            Dim V_HDD As Long 'HDD size in bytes
            Dim V_RAM As Integer 'RAM in MB
            Dim V_OLAUFW As Boolean 'DVD writer recommended
            Dim V_DUALCORE As Boolean 'Single-core CPU is critical

            'Now compare every single data with the Requirements (Differ by Vista-Version)
            Select Case Version
                Case OSV.BASIC
                    V_MS = 800 '800 MHz => ok
                    V_VRAM = 32 '32 MB Grafikspeicher => ok
                    ' Byte thresholds sit slightly under the displayed sizes: a disk of
                    ' 20,000,000,000 bytes clears 19,000,000,000 here.
                    V_HDD = 19000000000 '19 GB HDD => ok
                    ' Together with GetMemory's +1, a machine reporting 511.2 MB is stored as 512
                    ' and passes this 500 threshold.
                    V_RAM = 500 '500 MB RAM => ok
                    V_OLAUFW = False
                    V_DUALCORE = False

                    MSASK = "800 MHz"
                    RASK = "512 MB"
                    IDEASK = "20 GB"
                    GCASK = "32 MB<br />" & DynStrings(1)
                    VRAMASK = "32 MB"
                    CDASK = DynStrings(2)
                    SIASK = DynStrings(3)
                    MMASK = DynStrings(4)

                Case OSV.PREMIUM
                    V_MS = 1000 '1 GHz CPU => ok
                    V_VRAM = 128 '128 MB VRAM => ok
                    V_HDD = 39000000000 '39 GB HDD => ok
                    V_RAM = 2000 '2 GB RAM => ok
                    V_OLAUFW = False
                    V_DUALCORE = False

                    MSASK = "1 GHz"
                    RASK = "2048 MB"
                    IDEASK = "40 GB"
                    GCASK = "128 MB<br />" & DynStrings(1)
                    VRAMASK = "128 MB"
                    CDASK = DynStrings(2)
                    SIASK = DynStrings(3)
                    MMASK = DynStrings(4)

                Case OSV.BUSINESS
                    V_MS = 1000 '1 GHz CPU => ok
                    V_VRAM = 128 '128 MB VRAM => ok 
                    V_HDD = 39000000000 '39 GB HDD => ok
                    V_RAM = 1000 '1 GB RAM => ok
                    ' From Business upward a DVD writer is recommended and a single-core processor
                    ' is flagged as critical.
                    V_OLAUFW = True
                    V_DUALCORE = True

                    MSASK = "1 GHz, " & DynStrings(6)
                    RASK = "1024 MB"
                    IDEASK = "40 GB"
                    GCASK = "128 MB<br />" & DynStrings(1)
                    VRAMASK = "128 MB"
                    CDASK = DynStrings(5)
                    SIASK = DynStrings(3)
                    MMASK = DynStrings(4)

                Case OSV.ENTERPRISE
                    V_MS = 1000 '1 GHz CPU => ok
                    V_VRAM = 128 '128 MB VRAM => ok 
                    V_HDD = 39000000000 '39 GB HDD => ok
                    V_RAM = 2000 '2 GB RAM => ok
                    V_OLAUFW = True
                    V_DUALCORE = True

                    MSASK = "1 GHz, " & DynStrings(6)
                    RASK = "2048 MB"
                    IDEASK = "40 GB"
                    GCASK = "128 MB<br />" & DynStrings(1)
                    VRAMASK = "128 MB"
                    CDASK = DynStrings(5)
                    SIASK = DynStrings(3)
                    MMASK = DynStrings(4)

                Case OSV.ULTIMATE
                    V_MS = 2000 '2 GHz CPU => ok
                    V_VRAM = 256 'Minimum for Aero => ok 
                    V_HDD = 79000000000 '79 GB HDD => ok
                    V_RAM = 2000 '2 GB RAM => ok
                    V_OLAUFW = True
                    V_DUALCORE = True

                    MSASK = "2 GHz, " & DynStrings(6)
                    RASK = "2048 MB"
                    IDEASK = "80 GB"
                    GCASK = "256 MB<br />" & DynStrings(1)
                    VRAMASK = "256 MB"
                    CDASK = DynStrings(5)
                    SIASK = DynStrings(3)
                    MMASK = DynStrings(4)
            End Select

            'Init Languagepack-Code (only for LongTexts!)
            Dim MLng As New clsMLng
            MLng.DefaultString = ""
            MLng.LineBreak = "\n"
            MLng.Pfad = LngFile
            MLng.Sektion = "Dynamic"

            'Now start the comparison
            'First the CPU! System
            Dim SysLine As String = ""
            Dim PartHTML As String = ""
            Dim MSLONG As String = ""
            ' Processor.Count is the number of WMI processor entries, so any count above one is
            ' treated as multi-core regardless of name.
            For i As Integer = 0 To Processor.Count - 1
                SysLine = Processor(i).Name & ", " & Processor(i).Speed & " MHz"
                'Is it a Core2Duo? 
                If Processor(i).IsCore2Duo Or Processor.Count > 1 Then
                    SysLine &= ", " & DynStrings(6)
                ElseIf Processor.Count = 1 Then
                    SysLine &= ", " & DynStrings(7)
                End If

                'Special case: On a single-core system with Business or higher, this is Critical!
                If V_DUALCORE And Processor.Count = 1 And Not Processor(i).IsCore2Duo Then
                    SysLine = AddItem(SysLine, ICON.BAD)
                    MSLONG = DynStrings(8) & vbNewLine & vbNewLine
                ElseIf V_DUALCORE And Processor.Count > 1 And Processor(i).Name.Contains("Pentium(R) 4") Then
                    SysLine = AddItem(SysLine, ICON.BAD)
                    MSLONG = DynStrings(8) & vbNewLine & vbNewLine
                Else
                    'Is the System good? 
                    If Processor(i).Speed >= V_MS Then
                        ' Duplicates are skipped only in the passing branch: two entries with the
                        ' same ProcessorID at 2400 MHz show one row, while slower duplicates each
                        ' add a bad row.
                        If i > 0 AndAlso Processor(i).ProcessorID = Processor(i - 1).ProcessorID Then
                            Continue For
                        End If
                        SysLine = AddItem(SysLine, ICON.GOOD)
                    Else
                        SysLine = AddItem(SysLine, ICON.BAD)
                        ' MSLONG is overwritten, not appended, so only the last failing
                        ' processor's text reaches Longtext.
                        MSLONG = MLng.GetLine("010", V_MS) & vbNewLine & vbNewLine
                    End If
                End If
                PartHTML &= SysLine
            Next

            'Move Longtext
            Longtext &= MSLONG

            'Move HTML
            Dim MSOUT As String = PartHTML

            'Now RAM! System
            SysLine = ""
            Dim SysRAM As Integer = 0
            ' With the single GetMemory entry this sum equals that value; an empty list gives 0,
            ' which fails every edition.
            For i As Integer = 0 To Memory.Count - 1
                SysRAM = SysRAM + Memory(i).Size
            Next

            SysLine = SysRAM.ToString & " MB"

            'Is the System good? 
            If SysRAM >= V_RAM Then
                SysLine = AddItem(SysLine, ICON.GOOD)
            Else
                SysLine = AddItem(SysLine, ICON.BAD)
                ' The long text quotes the displayed RASK, not the V_RAM threshold.
                Longtext &= MLng.GetLine("011", RASK) & vbNewLine & vbNewLine
            End If

            'Move HTML
            Dim RAMOUT As String = SysLine

            'Now HDD! System
            SysLine = ""
            PartHTML = ""
            Dim HDDProper As Boolean = False
            Dim HDDLong As String = ""
            For i As Integer = 0 To HardDisk.Count - 1
                ' Removable disks with "usb" in the lower-cased caption and entries without a size
                ' are left out of both the rows and the verdict.
                If HardDisk(i).Size > 0 And Not (LCase(HardDisk(i).Name).Contains("usb")) Then
                    SysLine = HardDisk(i).Name & ", " _
                                & HardDisk(i).BusType & ", " _
                                & CInt(HardDisk(i).Size / 1024 / 1024 / 1024).ToString() & " GB"

                    'Is the System good? 
                    If HardDisk(i).Size >= V_HDD Then
                        SysLine = AddItem(SysLine, ICON.GOOD)
                        HDDProper = True
                    Else
                        SysLine = AddItem(SysLine, ICON.BAD)
                        HDDLong = MLng.GetLine("012", IDEASK) & vbNewLine & vbNewLine
                    End If

                    'Move HTML
                    PartHTML &= SysLine
                End If
            Next

            ' One passing disk suppresses the long text; HDDLong holds only the last failing
            ' disk's message, and if every disk was filtered out it stays empty.
            If HDDProper = False Then
                Longtext &= HDDLong
            End If

            Dim HDDOUT As String = PartHTML

            '=======================================================================================================================================
            'GPU START
            SysLine = ""
            PartHTML = ""
            Dim GFXLong As String = "" 'LongText
            Dim GFXProper As Boolean = False
            For i As Integer = 0 To GraphicCard.Count - 1
                'Unfortunately we get the Information about every Adapter, which lives on this PC...
                'Not primary adapter? Then go to next device
                If GraphicCard(i).Name.Contains("Secondary") Then
                    Continue For
                End If

                SysLine = GraphicCard(i).Name & ", " & GraphicCard(i).MemorySize.ToString & " MB" _
                            & IIf(GraphicCard(i).IsDX9Ready, ", " & DynStrings(9), ", " & DynStrings(10)).ToString

                'Is the System good? 
                If GraphicCard(i).IsDX9Ready Then
                    If GraphicCard(i).MemorySize >= V_VRAM Then
                        SysLine = AddItem(SysLine, ICON.GOOD)
                        ' The graphics long text is added only when no primary adapter passed,
                        ' and it holds just the last failure's message.
                        GFXProper = True
                    Else
                        SysLine = AddItem(SysLine, ICON.BAD)
                        GFXLong = MLng.GetLine("015", VRAMASK) & vbNewLine & vbNewLine
                    End If
                Else
                    SysLine = AddItem(SysLine, ICON.BAD)
                    ' A card without Direct3D9 fails regardless of memory, and its message quotes
                    ' no value.
                    GFXLong = MLng.GetLine("016") & vbNewLine & vbNewLine
                End If

                'Move HTML
                PartHTML &= SysLine
            Next

            If GFXProper = False Then
                Longtext &= GFXLong
            End If

            Dim GPUOUT As String = PartHTML
            'GPU END
            '=======================================================================================================================================

            'Now Optical Disc! System
            SysLine = ""
            PartHTML = ""
            Dim DiscLong As String = ""
            Dim DiscProper As Boolean = False

            'If no DVD/CD Drive is present
            If OpticalDrive.Count = 0 Then
                SysLine = MLng.GetLine("017")
                PartHTML = AddItem(SysLine, ICON.MIDDLE)
            Else
                'At least one DVD Drive is present
                For i As Integer = 0 To OpticalDrive.Count - 1
                    'DVD Writer
                    If OpticalDrive(i).IsDVDBurner Then
                        SysLine = DynStrings(5) & " (" & OpticalDrive(i).Name & ")"
                        SysLine = AddItem(SysLine, ICON.GOOD)
                        DiscProper = True
                    ElseIf OpticalDrive(i).IsDVDDrive = False Then
                        'Or not
                        SysLine = MLng.GetLine("018") & " (" & OpticalDrive(i).Name & ")"
                        SysLine = AddItem(SysLine, ICON.MIDDLE)
                        DiscLong = MLng.GetLine("019") & vbNewLine & vbNewLine
                    Else
                        'no Writer
                        SysLine = DynStrings(2) & " (" & OpticalDrive(i).Name & ")"
                        If V_OLAUFW Then
                            SysLine = AddItem(SysLine, ICON.MIDDLE)
                            DiscLong = MLng.GetLine("019") & vbNewLine & vbNewLine
                        Else
                            SysLine = AddItem(SysLine, ICON.GOOD)
                        End If
                    End If

                    'Move HTML
                    PartHTML &= SysLine
                Next

                ' As with disks, one writer anywhere suppresses the disc long text, which holds
                ' only the last message set.
                If DiscProper = False Then
                    Longtext &= DiscLong
                End If
            End If

            Dim CDOUT As String = PartHTML

            'Now Network! System
            SysLine = ""
            PartHTML = ""

            'If no Network Adapter is present
            If Network.Count = 0 Then
                SysLine = MLng.GetLine("020")
                PartHTML = AddItem(SysLine, ICON.MIDDLE)
            Else
                For i As Integer = 0 To Network.Count - 1
                    ' Adapters described as VMware are hidden; if all are, NETOUT stays empty
                    ' instead of showing the no-adapter text, because Count was nonzero.
                    If Not (Network(i).Description.Contains("VMware")) Then
                        SysLine = Network(i).Description & ", " & Network(i).Speed & "MBit"
                        ' Every remaining adapter is GOOD, and the network section never adds long
                        ' text.
                        SysLine = AddItem(SysLine, ICON.GOOD)

                        'Move HTML
                        PartHTML &= SysLine
                    End If
                Next
            End If

            'Move HTML
            Dim NETOUT As String = PartHTML

            'Now Sound! System
            SysLine = ""
            PartHTML = ""

            'If no Sound Card is present
            If SoundCard.Count = 0 Then
                SysLine = MLng.GetLine("021")
                PartHTML = AddItem(SysLine, ICON.MIDDLE)
            Else
                For i As Integer = 0 To SoundCard.Count - 1
                    SysLine = SoundCard(i).Name
                    ' Sound devices are never graded: each is GOOD, and a missing device is only
                    ' MIDDLE.
                    SysLine = AddItem(SysLine, ICON.GOOD)

                    'Move HTML
                    PartHTML &= SysLine
                Next
            End If

            'Move HTML
            Dim SOUOUT As String = PartHTML

            ' Collected texts get a heading naming the label text; when nothing was collected, the
            ' single line from key "023" is used instead.
            If Longtext.Trim() <> "" Then
                Longtext = DynStrings(12) & " " & frmMain.Label15.Text & ":" & vbNewLine & vbNewLine & Longtext
            Else
                Longtext = MLng.GetLine("023", frmMain.Label15.Text)
            End If

            frmMain.lblBeschreibung.Text = Longtext

            '=====================================================================
            'Let's build our HTML-String
            HTMLOut.Append("<table style=""width:99%; color:#fff; border:0px solid #fff"">")
            HTMLOut.Append("<tr>")
            HTMLOut.Append("<td style=""width:150px "">&nbsp;</td>")
            HTMLOut.Append("<td style=""width:160px ""><span class=""beschriftung"">" & HTMLStrings(0) & "</span></td>")
            HTMLOut.Append("<td><span class=""beschriftung"">" & HTMLStrings(1) & "</span></td>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<td>&nbsp;</td>")
            End If
            HTMLOut.Append("</tr>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<tr><td colspan=""4"" class=""linie"">&nbsp;</td></tr>")
            Else
                HTMLOut.Append("<tr><td colspan=""3"" class=""linie"">&nbsp;</td></tr>")
            End If
            HTMLOut.Append("<tr>")
            HTMLOut.Append("<td><span class=""beschriftung"">" & HTMLStrings(2) & "</span><br /></td>")
            HTMLOut.Append("<td>" & MSASK & "</td>")
            HTMLOut.Append("<td>" & MSOUT & "</td>")
            If Language = LNG.GERMAN Then
                ' Only the German layout fills the fourth cell with an image anchor here; rows
                ' without one add an empty cell to keep the column count.
                HTMLOut.Append("<td><span class=""preisvergleich""><a href=""http://www.pricecompare.example/preisvergleich/Prozessoren%20(CPUs)/YToyOntpOjA7YTo0OntzOjY6InJlZl9pZCI7czoyOiIxMyI7czoyOiJvciI7czoyOiIxMSI7czoxMjoia2F0ZWdvcmllX2lkIjtzOjI6IjUxIjtzOjU6InNlaXRlIjtzOjE2OiJwcm9kdWt0a2F0ZWdvcmllIjt9aToxO3M6MzI6Ijc1YTk5NjMwMzcxN2Y2OWRlNGJkYjkzNTQxNTQ2ZDc2Ijt9"" target=""_blank""><img src=""suche.gif"" alt=""" & DynStrings(13) & """ border=""0"" title=""" & DynStrings(13) & """ /></a></span></td>")
            End If
            HTMLOut.Append("</tr>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<tr><td colspan=""4"" class=""linie"">&nbsp;</td></tr>")
            Else
                HTMLOut.Append("<tr><td colspan=""3"" class=""linie"">&nbsp;</td></tr>")
            End If
            HTMLOut.Append("<tr>")
            HTMLOut.Append("<td><span class=""beschriftung"">" & HTMLStrings(3) & "</span></td>")
            HTMLOut.Append("<td>" & RASK & "</td>")
            HTMLOut.Append("<td>" & RAMOUT & "</td>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<td>&nbsp;</td>")
            End If
            HTMLOut.Append("</tr>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<tr><td colspan=""4"" class=""linie"">&nbsp;</td></tr>")
            Else
                HTMLOut.Append("<tr><td colspan=""3"" class=""linie"">&nbsp;</td></tr>")
            End If
            HTMLOut.Append("<tr>")
            HTMLOut.Append("<td><span class=""beschriftung"">" & HTMLStrings(4) & "</span></td>")
            HTMLOut.Append("<td>" & IDEASK & "</td>")
            HTMLOut.Append("<td>" & HDDOUT & "</td>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<td><span class=""preisvergleich""><a href=""http://www.pricecompare.example/preisvergleich/Festplatten/YToyOntpOjA7YTo0OntzOjY6InJlZl9pZCI7czoyOiIxMyI7czoyOiJvciI7czoyOiIxMSI7czoxMjoia2F0ZWdvcmllX2lkIjtzOjI6IjQ1IjtzOjU6InNlaXRlIjtzOjE2OiJwcm9kdWt0a2F0ZWdvcmllIjt9aToxO3M6MzI6ImY3MWU2OTI2ODZhODJlZjdjZjgxOTBjOTYxMDM2OGZjIjt9"" target=""_blank""><img src=""suche.gif"" alt=""" & DynStrings(13) & """ border=""0"" title=""" & DynStrings(13) & """ /></a></span></td>")
            End If
            HTMLOut.Append("</tr>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<tr><td colspan=""4"" class=""linie"">&nbsp;</td></tr>")
            Else
                HTMLOut.Append("<tr><td colspan=""3"" class=""linie"">&nbsp;</td></tr>")
            End If
            HTMLOut.Append("<tr>")
            HTMLOut.Append("<td><span class=""beschriftung"">" & HTMLStrings(5) & "</span></td>")
            HTMLOut.Append("<td>" & GCASK & "</td>")
            HTMLOut.Append("<td>" & GPUOUT & "</td>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<td><span class=""preisvergleich""><a href=""http://www.pricecompare.example/preisvergleich/Grafikkarten%20(AGP%20&amp;%20PCIe)/YToyOntpOjA7YTo0OntzOjY6InJlZl9pZCI7czoyOiIxMyI7czoyOiJvciI7czoyOiIxMSI7czoxMjoia2F0ZWdvcmllX2lkIjtzOjI6IjQ5IjtzOjU6InNlaXRlIjtzOjE2OiJwcm9kdWt0a2F0ZWdvcmllIjt9aToxO3M6MzI6ImUyMmIyYzFiNTM4NTRhOWY1ZTQ0MmYwZjAzNWRmYWE3Ijt9"" target=""_blank""><img src=""suche.gif"" alt=""" & DynStrings(13) & """ border=""0"" title=""" & DynStrings(13) & """ /></a></span></td>")
            End If
            HTMLOut.Append("</tr>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<tr><td colspan=""4"" class=""linie"">&nbsp;</td></tr>")
            Else
                HTMLOut.Append("<tr><td colspan=""3"" class=""linie"">&nbsp;</td></tr>")
            End If
            HTMLOut.Append("<tr>")
            HTMLOut.Append("<td><span class=""beschriftung"">" & HTMLStrings(6) & "</span></td>")
            HTMLOut.Append("<td>" & CDASK & "</td>")
            HTMLOut.Append("<td>" & CDOUT & "</td>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<td><span class=""preisvergleich""><a href=""http://www.pricecompare.example/preisvergleich/DVD%20Brenner/YToyOntpOjA7YTo0OntzOjY6InJlZl9pZCI7czoyOiIxMyI7czoyOiJvciI7czoyOiIxMSI7czoxMjoia2F0ZWdvcmllX2lkIjtzOjI6IjQ3IjtzOjU6InNlaXRlIjtzOjE2OiJwcm9kdWt0a2F0ZWdvcmllIjt9aToxO3M6MzI6IjA5NWU0NzNlY2Q0NTc2NzViM2NhMTdkN2FhMzBiNjQwIjt9"" target=""_blank""><img src=""suche.gif"" alt=""" & DynStrings(13) & """ border=""0"" title=""" & DynStrings(13) & """ /></a></span></td>")
            End If
            HTMLOut.Append("</tr>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<tr><td colspan=""4"" class=""linie"">&nbsp;</td></tr>")
            Else
                HTMLOut.Append("<tr><td colspan=""3"" class=""linie"">&nbsp;</td></tr>")
            End If
            HTMLOut.Append("<tr>")
            HTMLOut.Append("<td><span class=""beschriftung"">" & HTMLStrings(7) & "</span></td>")
            ' Network and sound have no requirement text, so their second cell is blank.
            HTMLOut.Append("<td>&nbsp;</td>")
            HTMLOut.Append("<td>" & NETOUT & "</td>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<td>&nbsp;</td>")
            End If
            HTMLOut.Append("</tr>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<tr><td colspan=""4"" class=""linie"">&nbsp;</td></tr>")
            Else
                HTMLOut.Append("<tr><td colspan=""3"" class=""linie"">&nbsp;</td></tr>")
            End If
            HTMLOut.Append("<tr>")
            HTMLOut.Append("<td><span class=""beschriftung"">" & HTMLStrings(8) & "</span></td>")
            HTMLOut.Append("<td>&nbsp;</td>")
            HTMLOut.Append("<td>" & SOUOUT & "</td>")
            If Language = LNG.GERMAN Then
                HTMLOut.Append("<td><span class=""preisvergleich""><a href=""http://www.pricecompare.example/preisvergleich/Soundkarten%20(intern,%20extern)/YToyOntpOjA7YTo0OntzOjY6InJlZl9pZCI7czoyOiIxMyI7czoyOiJvciI7czoyOiIxMSI7czoxMjoia2F0ZWdvcmllX2lkIjtzOjI6IjUzIjtzOjU6InNlaXRlIjtzOjE2OiJwcm9kdWt0a2F0ZWdvcmllIjt9aToxO3M6MzI6ImY0MDEwYmNmZGM2ODM2ZDdjNWQ3OWI5MGM4ZmUxNDU3Ijt9"" target=""_blank""><img src=""suche.gif"" alt=""" & DynStrings(13) & """ border=""0"" title=""" & DynStrings(13) & """ /></a></span></td>")
            End If
            HTMLOut.Append("</tr>")
            HTMLOut.Append("</table>")
            HTMLOut.Append("</body></html>")


            'Save Background to Disk
            If Not Directory.Exists(AppPath & "\data") Then
                Directory.CreateDirectory(AppPath & "\data")
            End If

            'Write Background & Icons
            My.Resources.background_middle.Save(AppPath & "\data\html_bground.jpg", Imaging.ImageFormat.Jpeg)
            My.Resources.html_gut.Save(AppPath & "\data\gut.gif", Imaging.ImageFormat.Gif)
            My.Resources.html_schlecht.Save(AppPath & "\data\schlecht.gif", Imaging.ImageFormat.Gif)

            'Write HTML File
            File.WriteAllText(AppPath & "\data\chip_vct.htm", HTMLOut.ToString(), Encoding.Default)

            'Display Browser
            frmMain.WebBrowser1.Url = New Uri(AppPath & "\data\chip_vct.htm")

        Catch ex As Exception
            'Just in case...
            File.WriteAllText(My.Application.Info.DirectoryPath & "\error", ex.Message)
            ' The message is first written to a file named "error" in the application folder; if
            ' that write itself throws, this box is skipped and the exception leaves CompareData.
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStrings(0))

        End Try

    End Sub

End Module
