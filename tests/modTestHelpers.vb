Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module modTestHelpers
    ' CompareData writes the report beside the exe (here: beside the runner).
    Friend ReadOnly ReportFile As String = Path.Combine(Application.StartupPath, "data", "chip_vct.htm")
    ' tests/, three folders above the test assembly.
    Friend ReadOnly TestsFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", ".."))

    ' A new main window in the given language, shown, so that its Load has run.
    Function ShowMainWindow(ByVal Lang As LNG) As frmMain
        Language = Lang
        File.Delete(ReportFile)
        Global.VistaChecktool.My.MyProject.Forms.frmMain = Nothing
        Global.VistaChecktool.My.MyProject.Forms.frmMain.Show()
        Return Global.VistaChecktool.My.MyProject.Forms.frmMain
    End Function

    ' Raises the control's Click as a mouse click does.
    Sub Click(ByVal Target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, New Object() {EventArgs.Empty})
    End Sub

    ' Runs CompareData and returns the report's rows: CPU, RAM, disk, graphics, optical, network, sound.
    Function CompareRows(ByVal Version As OSV) As String()
        CompareData(Version)
        Dim Parts() As String = File.ReadAllText(ReportFile).Split(New String() {"class=""linie"""}, StringSplitOptions.None)
        Return Parts.Skip(1).ToArray()
    End Function

    ' Fills the hardware lists from the tree under tests/ named Folder.
    Sub ReadHardware(ByVal Folder As String)
        Environment.SetEnvironmentVariable("HARDWARE_ROOT", Path.Combine(TestsFolder, Folder))
        Try
            GetProcessor()
            GetHardDisk()
            GetGraphicCard()
            GetOpticalDrive()
            GetSoundCard()
        Finally
            Environment.SetEnvironmentVariable("HARDWARE_ROOT", Nothing)
        End Try
    End Sub
End Module
