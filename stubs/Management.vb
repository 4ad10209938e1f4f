' Stand-in for WMI (System.Management, which Mono doesn't implement): answers
' "Select * from <class>" for Win32_Processor, Win32_DiskDrive, Win32_VideoController and
' Win32_SoundDevice from /proc/cpuinfo, /sys/block, /sys/class/drm and /proc/asound/cards.
Imports System.Text.RegularExpressions

Namespace System.Management
    Public Class ManagementObject
        Private ReadOnly m_Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                ' A property that was never set throws KeyNotFoundException here, unlike WMI,
                ' which throws ManagementException for an unknown property.
                Return m_Properties(propertyName)
            End Get
            Set(ByVal value As Object)
                m_Properties(propertyName) = value
            End Set
        End Property
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly m_ClassName As String

        Public Sub New(ByVal queryString As String)
            ' Only the query's last word is kept as the class name, so a WHERE clause or a
            ' property list is ignored, unlike WMI, which runs the whole WQL query.
            m_ClassName = queryString.Trim().Split(" "c).Last()
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Select Case m_ClassName.ToLowerInvariant()
                Case "win32_processor" : Return Processors()
                Case "win32_diskdrive" : Return DiskDrives()
                Case "win32_videocontroller" : Return VideoControllers()
                Case "win32_sounddevice" : Return SoundDevices()
            End Select
            ' An unknown class throws NotSupportedException here, unlike WMI, which reports an
            ' invalid class with a ManagementException.
            Throw New NotSupportedException("WMI class " & m_ClassName)
        End Function

        Private Shared Function Processors() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            For Each block As String In Regex.Split(ReadText(HwPath("proc/cpuinfo")), "\n\s*\n")
                Dim fields As Dictionary(Of String, String) = ParseFields(block, ":"c)
                ' One object per logical processor in /proc/cpuinfo, unlike Win32_Processor, which
                ' gives one per physical processor.
                If Not fields.ContainsKey("processor") Then Continue For
                Dim cpu As New ManagementObject
                cpu("Name") = Field(fields, "model name")
                cpu("CurrentClockSpeed") = CInt(Val(Field(fields, "cpu MHz")))
                ' Like cores give like IDs: family, model and stepping in hex.
                cpu("ProcessorID") = String.Format("{0:X4}{1:X4}{2:X4}", CInt(Val(Field(fields, "cpu family"))), _
                                                   CInt(Val(Field(fields, "model"))), CInt(Val(Field(fields, "stepping"))))
                result.Add(cpu)
            Next
            Return result
        End Function

        Private Shared Function DiskDrives() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            Dim folder As String = HwPath("sys/block")
            If Not Directory.Exists(folder) Then Return result
            Dim disks() As String = Directory.GetDirectories(folder)
            Array.Sort(disks)
            For Each disk As String In disks
                ' No device: loop, ram, zram. SCSI type 5: an optical drive, not a disk.
                If Not Directory.Exists(Path.Combine(disk, "device")) OrElse ReadText(Path.Combine(disk, "device/type")) = "5" Then Continue For
                Dim busPath As String = ResolvedPath(disk)
                Dim bus As String = If(busPath.Contains("/usb"), "USB", If(busPath.Contains("/ata"), "IDE", "SCSI"))
                Dim caption As String = ReadText(Path.Combine(disk, "device/model"))
                If caption = "" Then caption = Path.GetFileName(disk)
                Dim drive As New ManagementObject
                drive("InterfaceType") = bus
                drive("Caption") = If(bus = "USB", caption & " USB Device", caption)
                drive("Size") = CLng(Val(ReadText(Path.Combine(disk, "size")))) * 512
                result.Add(drive)
            Next
            Return result
        End Function

        Private Shared Function VideoControllers() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            For Each card As String In DrmCards()
                Dim uevent As Dictionary(Of String, String) = ParseFields(ReadText(Path.Combine(card, "device/uevent")), "="c)
                Dim adapter As New ManagementObject
                adapter("Caption") = Field(uevent, "DRIVER") & " (" & Field(uevent, "PCI_ID") & ")"
                Dim vram As String = ReadText(Path.Combine(card, "device/mem_info_vram_total"))
                ' A Long with no upper limit, unlike Win32_VideoController, whose AdapterRAM is a
                ' UInt32.
                adapter("AdapterRAM") = If(vram <> "", CLng(vram), LargestMemoryRegion(ReadText(Path.Combine(card, "device/resource"))))
                result.Add(adapter)
            Next
            Return result
        End Function

        ' device/resource: "start end flags" in hex, one region a line; memory regions carry 0x200.
        Private Shared Function LargestMemoryRegion(ByVal resource As String) As Long
            Dim largest As Long = 0
            For Each line As String In resource.Split(ChrW(10))
                Dim parts() As String = line.Split(New Char() {" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
                If parts.Length < 3 Then Continue For
                Dim first As Long = Convert.ToInt64(parts(0), 16)
                Dim last As Long = Convert.ToInt64(parts(1), 16)
                If (Convert.ToInt64(parts(2), 16) And &H200) <> 0 AndAlso last > first Then
                    largest = Math.Max(largest, last - first + 1)
                End If
            Next
            Return largest
        End Function

        ' /proc/asound/cards: " 0 [PCH ]: HDA-Intel - HDA Intel PCH", then the long name indented.
        Private Shared Function SoundDevices() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            Dim lines() As String = ReadText(HwPath("proc/asound/cards")).Split(ChrW(10))
            For i As Integer = 0 To lines.Length - 2
                If Regex.IsMatch(lines(i), "^\s*\d+\s*\[") Then
                    Dim card As New ManagementObject
                    card("ProductName") = lines(i + 1).Trim()
                    result.Add(card)
                End If
            Next
            Return result
        End Function
    End Class
End Namespace
