Public Class frmMain
    ' Set once the hardware has been read; choosing another edition then compares again.
    Private m_HardwareRead As Boolean = False

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadLanguage()
        cmbVersion.SelectedIndex = 0
    End Sub

    ' The start prompt: PictureBox11, or lblKlickStart where Polish shows it in its place.
    Private Sub StartCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.Click, lblKlickStart.Click
        Dim Background As Bitmap = My.Resources.background_middle
        SmoothImage(Background)
        Me.BackgroundImage = Background

        GetProcessor()
        GetMemory()
        GetHardDisk()
        GetGraphicCard()
        GetOpticalDrive()
        GetNetwork()
        GetSoundCard()
        m_HardwareRead = True
        CompareData(CType(cmbVersion.SelectedIndex, OSV))
    End Sub

    ' The items stand in the order of OSV.
    Private Sub cmbVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVersion.SelectedIndexChanged
        Label15.Text = cmbVersion.SelectedItem.ToString()
        If m_HardwareRead Then
            CompareData(CType(cmbVersion.SelectedIndex, OSV))
        End If
    End Sub

    Private Sub LinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel2.LinkClicked
        Dim Address As String = CType(sender, LinkLabel).Text
        If Not Address.Contains("://") Then
            Address = "http://" & Address
        End If
        Try
            Process.Start(Address)
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono finds no shell handler for an address here: hand it to xdg-open.
            Process.Start("xdg-open", Address)
        End Try
    End Sub
End Class
