' Stand-in for the COM library DriveInfo: one DRVINF per drive in /proc/sys/dev/cdrom/info, with
' vendor, product and revision from /sys/block/<drive>/device.
Namespace DriveInfo
    Public Structure DRVINF
        Public WRITE_DVDR As Boolean
        Public READ_DVDR As Boolean
        Public DRIVE_VENDOR As String
        Public DRIVE_PRODUCT As String
        Public DRIVE_REVISION As String
        Public ERROR_DESCRIPTION As String
    End Structure

    Public Class clsDriveInfo
        Public Function GetInfo() As DRVINF()
            Dim rows As Dictionary(Of String, String) = ParseFields(ReadText(HwPath("proc/sys/dev/cdrom/info")), ":"c)
            Dim names() As String = Columns(rows, "drive name")
            Dim writers() As String = Columns(rows, "Can write DVD-R")
            Dim readers() As String = Columns(rows, "Can read DVD")
            Dim drives(names.Length - 1) As DRVINF
            For i As Integer = 0 To names.Length - 1
                drives(i).WRITE_DVDR = writers(i) = "1"
                drives(i).READ_DVDR = readers(i) = "1"
                Dim device As String = HwPath("sys/block/" & names(i) & "/device/")
                drives(i).DRIVE_VENDOR = ReadText(device & "vendor")
                drives(i).DRIVE_PRODUCT = ReadText(device & "model")
                drives(i).DRIVE_REVISION = ReadText(device & "rev")
                If File.Exists(device & "vendor") AndAlso File.Exists(device & "model") AndAlso File.Exists(device & "rev") Then
                    drives(i).ERROR_DESCRIPTION = ""
                Else
                    drives(i).ERROR_DESCRIPTION = "DRIVE NOT READY"
                End If
            Next
            Return drives
        End Function

        ' One value per drive, in the order of "drive name".
        Private Function Columns(ByVal rows As Dictionary(Of String, String), ByVal key As String) As String()
            Return Field(rows, key).Split(New Char() {" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
        End Function
    End Class
End Namespace
