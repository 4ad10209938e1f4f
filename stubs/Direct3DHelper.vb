' Stand-in for Direct3DHelper, the Direct3D check: one entry per /sys/class/drm/cardN (in the order
' of Win32_VideoController); Direct3D9 where the card's driver renders 3D (it has a renderD* node).
Namespace Direct3DHelper
    Public Enum Direct3DVersion
        None = 0
        Direct3D9 = 9
    End Enum

    Public Class Direct3DInfo
        Public Property Version As Direct3DVersion

        Public Shared Function CheckAdapters() As Direct3DInfo()
            Dim adapters As New List(Of Direct3DInfo)
            For Each card As String In DrmCards()
                Dim nodes As String = Path.Combine(card, "device/drm")
                Dim renders As Boolean = Directory.Exists(nodes) AndAlso Directory.GetDirectories(nodes, "renderD*").Length > 0
                adapters.Add(New Direct3DInfo With {.Version = If(renders, Direct3DVersion.Direct3D9, Direct3DVersion.None)})
            Next
            Return adapters.ToArray()
        End Function
    End Class
End Namespace
