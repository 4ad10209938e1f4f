''' <summary>
''' Resolves the language file from Language, applies fixed texts and images for that language to
''' the default frmMain instance, then reads the sections HTML, Static, Dynamic and MessageBox
''' through clsMLng into labels and the three public string lists. Language must be set before
''' LoadLanguage runs, since the branch choice and the file path both come from it. The lists are
''' shared state that other code reads by position, so their fill order fixes what each index means.
''' </summary>
Module modMain
    ' Sprachunterstützung
    Public Enum LNG
        GERMAN = 0
        ENGLISH = 1
        ITALIAN = 2
        TURKISH = 3
        POLISH = 4
    End Enum
    ''' <summary>
    ''' Polish is used unless other code changes Language before LoadLanguage is called.
    ''' </summary>
    Public Language As LNG = LNG.POLISH
    ''' <summary>
    ''' Holds a path relative to the startup folder; if Language matches no branch, it keeps its
    ''' previous value, which is empty on the first call.
    ''' </summary>
    Public LngFile As String = ""
    ''' <summary>
    ''' Index n holds HTML key n+1, so index 0 is "001" and index 8 is "009".
    ''' </summary>
    Public HTMLStrings As New List(Of String)
    ''' <summary>
    ''' Keys are not contiguous: indices 0 to 8 hold "001" to "009", then index 9 is "013", 10 is
    ''' "014", 11 is "018", 12 is "022" and 13 is "024".
    ''' </summary>
    Public DynStrings As New List(Of String)
    ''' <summary>
    ''' Only one entry is loaded, so index 0 ("001") is the sole valid position.
    ''' </summary>
    Public MsgBoxStrings As New List(Of String)
    ''' <summary>
    ''' Fills the three string lists and the frmMain texts from the chosen language file.
    ''' </summary>
    Public Sub LoadLanguage()
        Dim ML As New clsMLng()

        ' ersetzt bereits vorhanden Texte (in Ihrer HTML-Datei), mit einem 
        ' leeren String
        ML.DefaultString = ""

        ' Neue Zeile
        ML.LineBreak = "\n"

        ' aufzurufende Sprachdatei
        If Language = LNG.GERMAN Then
            LngFile = "data\german.lng"
        ElseIf Language = LNG.ENGLISH Then
            LngFile = "data\english.lng"
        ElseIf Language = LNG.ITALIAN Then
            LngFile = "data\italian.lng"

            ' The Italian layout hides Label24 and the link, although Label24 still gets its
            ' Static text further down.
            With frmMain
                .Label24.Visible = False
                .LinkLabel2.Visible = False
                .PictureBox10.Image = My.Resources.text_startseite_itali
                .PictureBox11.Image = My.Resources.text_starten_itali
            End With
        ElseIf Language = LNG.TURKISH Then
            LngFile = "data\turkish.lng"
            With frmMain
                .Label16.Text = "Bilgi"
                .Label18.Text = "Bilgi"
                ' Turkish replaces the link text here; the Static section never sets LinkLabel2.
                .LinkLabel2.Text = "www.chip.com.tr/forum"
                .PictureBox10.Image = My.Resources.text_startseite_turkish
                .PictureBox11.Image = My.Resources.text_starten_turkish
            End With
        ElseIf Language = LNG.POLISH Then
            LngFile = "data\polish.lng"

            ' Polish needs the path now because it reads the Allgemein section before the shared
            ' path assignment further down.
            ML.Pfad = Application.StartupPath & "\" & LngFile
            With frmMain
                .Label16.Text = "Informacje"
                .Label18.Text = "Informacje"
                .LinkLabel2.Visible = False
                .PictureBox10.Image = My.Resources.text_startseite_polish
                .PictureBox11.Image = My.Resources.text_starten_polish
                ML.Sektion = "Allgemein"
                ' Polish shows these two labels with keys "002" and "001" in place of the image
                ' banners, which are hidden.
                .lblStarttext.Text = ML.GetLine("002")
                .lblStarttext.Visible = True
                .PictureBox10.Visible = False

                .lblKlickStart.Text = ML.GetLine("001")
                .lblKlickStart.Visible = True
                .PictureBox11.Visible = False

            End With
        End If

        ' Every branch reaches this line, so all following sections read from the chosen file.
        ML.Pfad = Application.StartupPath & "\" & LngFile
        ' Clearing keeps indices stable when LoadLanguage runs again; without it, entries would be
        ' appended after the old ones.
        HTMLStrings.Clear()
        DynStrings.Clear()
        MsgBoxStrings.Clear()
        With ML
            .Sektion = "HTML"
            HTMLStrings.Add(.GetLine("001"))
            HTMLStrings.Add(.GetLine("002"))
            HTMLStrings.Add(.GetLine("003"))
            HTMLStrings.Add(.GetLine("004"))
            HTMLStrings.Add(.GetLine("005"))
            HTMLStrings.Add(.GetLine("006"))
            HTMLStrings.Add(.GetLine("007"))
            HTMLStrings.Add(.GetLine("008"))
            HTMLStrings.Add(.GetLine("009"))
        End With

        With ML
            .Sektion = "Static"
            frmMain.Label17.Text = .GetLine("001")
            frmMain.Label1.Text = .GetLine("002")
            frmMain.Label4.Text = .GetLine("003")
            frmMain.Label5.Text = .GetLine("004")
            frmMain.Label24.Text = .GetLine("005")
            frmMain.Label21.Text = .GetLine("006")
            frmMain.Label22.Text = .GetLine("007")
            frmMain.Label26.Text = .GetLine("008")
            frmMain.LinkLabel1.Text = .GetLine("009")
            .Sektion = "Dynamic"
            DynStrings.Add(.GetLine("001"))
            DynStrings.Add(.GetLine("002"))
            DynStrings.Add(.GetLine("003"))
            DynStrings.Add(.GetLine("004"))
            DynStrings.Add(.GetLine("005"))
            DynStrings.Add(.GetLine("006"))
            DynStrings.Add(.GetLine("007"))
            DynStrings.Add(.GetLine("008"))
            DynStrings.Add(.GetLine("009"))
            DynStrings.Add(.GetLine("013"))
            DynStrings.Add(.GetLine("014"))
            DynStrings.Add(.GetLine("018"))
            DynStrings.Add(.GetLine("022"))
            DynStrings.Add(.GetLine("024"))
            ' Label7 starts with the first Dynamic string, key "001".
            frmMain.Label7.Text = DynStrings(0)
            .Sektion = "MessageBox"
            MsgBoxStrings.Add(.GetLine("001"))

        End With
    End Sub


End Module
