' Shared by the stand-ins in this folder: every file they read lies under the folder named by the
' environment variable HARDWARE_ROOT (unset: /), so that a test can hand them a tree of its own.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Friend Module modHardwareRoot
    <DllImport("libc")>
    Private Function realpath(ByVal path As String, ByVal resolved As IntPtr) As IntPtr
    End Function
    <DllImport("libc")>
    Private Sub free(ByVal pointer As IntPtr)
    End Sub

    Function HwPath(ByVal relative As String) As String
        Dim root As String = Environment.GetEnvironmentVariable("HARDWARE_ROOT")
        Return Path.Combine(If(String.IsNullOrEmpty(root), "/", root), relative)
    End Function

    ' The file's text, or "" where it can't be read.
    Function ReadText(ByVal fileName As String) As String
        Try
            Return File.ReadAllText(fileName).Trim()
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ' "key<separator>value" lines as a dictionary; keys without regard to case.
    Function ParseFields(ByVal text As String, ByVal separator As Char) As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each line As String In text.Split(ChrW(10))
            Dim at As Integer = line.IndexOf(separator)
            If at > 0 Then fields(line.Substring(0, at).Trim()) = line.Substring(at + 1).Trim()
        Next
        Return fields
    End Function

    Function Field(ByVal fields As Dictionary(Of String, String), ByVal key As String) As String
        Dim value As String = ""
        fields.TryGetValue(key, value)
        Return If(value, "")
    End Function

    ' The folder a link leads to, links resolved.
    Function ResolvedPath(ByVal linkPath As String) As String
        Dim pointer As IntPtr = realpath(linkPath, IntPtr.Zero)
        If pointer = IntPtr.Zero Then Return linkPath
        ResolvedPath = Marshal.PtrToStringAnsi(pointer)
        free(pointer)
    End Function

    ' /sys/class/drm/cardN, in the order of N; connectors (cardN-HDMI-A-1) left out.
    Function DrmCards() As List(Of String)
        Dim cards As New List(Of String)
        Dim folder As String = HwPath("sys/class/drm")
        If Directory.Exists(folder) Then
            For Each card As String In Directory.GetDirectories(folder, "card*")
                If Regex.IsMatch(Path.GetFileName(card), "^card\d+$") Then cards.Add(card)
            Next
        End If
        cards.Sort(Function(a, b) CInt(Path.GetFileName(a).Substring(4)).CompareTo(CInt(Path.GetFileName(b).Substring(4))))
        Return cards
    End Function
End Module
