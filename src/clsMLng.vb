' Reads message texts from an INI-style language file through the Windows GetPrivateProfileString
' API and fills in numbered placeholders. Callers set Pfad, Sektion, DefaultString and LineBreak
' first, then call GetLine with a key and values. GetLine hands the stored settings to MLng, which
' reads the entry, substitutes %1, %2 and so on, and turns the line-break marker into vbNewLine.
Option Explicit On
Public Class clsMLng
    Private m_Pfad As String = "" '--> Pfad zu lng Datei
    Private m_Sektion As String = "" '--> Tag welcher innerhalb der lng datei gesucht wird ( z.B.: [ Modul 1 ]
    Private m_Default As String = "" '--> Fehler Rückgabe wert
    Private m_Delimeter As String = "" '--> Schlüssel trenner: (z.B: %1: Fehler aufgetreten: %2
    Private m_LineBreak As String = "" '--> Zeilenumbruch Trenner

    ''' <summary>
    ''' ANSI variant: it writes the value into the caller's preallocated string and returns the
    ''' number of characters copied.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" _
      Alias "GetPrivateProfileStringA" (ByVal iniSectionName As String, _
                                        ByVal iniKeyName As String, _
                                        ByVal iniDefault As String, _
                                        ByVal iniReturnedString As String, _
                                        ByVal iniSize As Integer, _
                                        ByVal iniFileName As String) As Integer

    Public Property Pfad() As String
        Get
            Return m_Pfad
        End Get
        Set(ByVal Value As String)
            m_Pfad = Value
        End Set
    End Property
    Public Property Sektion() As String
        Get
            Return m_Sektion
        End Get
        Set(ByVal Value As String)
            m_Sektion = Value
        End Set
    End Property
    Public Property DefaultString() As String
        Get
            Return m_Default
        End Get
        Set(ByVal Value As String)
            m_Default = Value
        End Set
    End Property
    Public Property LineBreak() As String
        Get
            Return m_LineBreak
        End Get
        Set(ByVal Value As String)
            m_LineBreak = Value
        End Set
    End Property
    Public Function GetLine(ByVal LineID As String, ByVal ParamArray InputVars() As String) As String
        ' Each call reads the file again; nothing is cached between calls.
        GetLine = Me.MLng(m_Pfad, m_Sektion, LineID, m_Default, m_LineBreak, InputVars)
    End Function
    Public Function MLng(ByVal sINIFile As String, ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String, ByVal sLineBreak As String, ByVal ParamArray InputVars() As Object) As String
        Dim lngReturnStrLen As Integer
        Dim sLang As String
        Dim sLine As String
        Dim sRetVal As String
        Dim sSplit() As String
        'x Kill Buffer
        sRetVal = ""
        lngReturnStrLen = 0

        'x Memkopy maskieren
        sLang = Space(1024)

        ' The buffer holds 1024 spaces but only 1023 is passed as its size. The result is cut to
        ' the returned length, so a missing key yields sDefault.
        lngReturnStrLen = GetPrivateProfileString(sSection, sKey, sDefault, _
        sLang, 1023, sINIFile)

        'x Suche Linier
        sLang = Left(sLang, lngReturnStrLen)

        'x Splitt Line
        sSplit = Split(sLang, "%")

        'x Gibt es Variabeln
        If UBound(sSplit) = UBound(InputVars) + 1 Then
            'x Ersetzt die Variablen
            For X As Integer = 0 To UBound(sSplit) - 1
                ' Values are inserted only when the text holds exactly one '%' per value. For
                ' example, "%1: Fehler %2" splits into 3 pieces, so it needs two values, and X=0
                ' replaces "%1" with the first.
                sLang = Replace(sLang, "%" & X + 1, InputVars(X))
            Next
        End If

        'x Gibt ein line break zeichen?
        If sLineBreak = "" Then
            ' With an empty marker the text is returned unchanged.
            sLine = sLang
        Else
            ' With marker "|", the text "A|B" comes back as two lines.
            sRetVal = Replace(sLang, sLineBreak, vbNewLine)
            Return sRetVal
        End If

        MLng = sLine

    End Function
End Class
