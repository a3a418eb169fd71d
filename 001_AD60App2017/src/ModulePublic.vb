Imports VB = Microsoft.VisualBasic

Module ModulePublic

    'FarbenSystem
    Public Farbschema As New ClassColors
    ''' <summary>
    ''' Upper bound for the number of chart points; this module never sets it, so it stays 0 until
    ''' other code assigns it.
    ''' </summary>
    Public MaxChartPoints As Short

    Public Const BaudRate As Short = 19200
    Public Const PortTimeOut As Short = 500

    Public isRunning As Boolean = False
    Public AD60_OS As Double = 0 'use Lader OS V >= 1.0 for special functions
    Public Const viewAPI As Boolean = False

    ''' <summary>
    ''' Never read or written by any code in this module; the language choice in getRMValue uses the
    ''' framework's CurrentCulture directly.
    ''' </summary>
    Private Property CultureInfo As System.Globalization.CultureInfo
    ''' <summary>
    ''' Shared cache of the resource manager; getRMValue fills it on first use and reuses it for
    ''' every later lookup.
    ''' </summary>
    Public rm As System.Resources.ResourceManager

    ''' <summary>
    ''' Returns the localized text for a resource key. The language is fixed on the first call, so a
    ''' culture change after that has no effect on later lookups.
    ''' </summary>
    Public Function getRMValue(ByVal strValue As String) As Object

        If IsNothing(ModulePublic.rm) Then 'auf diese weise Zugriff
            'force rm according to the current language-setting
            Select Case System.Globalization.CultureInfo.CurrentCulture.ToString.ToUpper.Substring(0, 2)
                Case "DE"
                    ModulePublic.rm = My.Resources.Resource_de.ResourceManager
                Case "CS", "CZ"
                    ModulePublic.rm = My.Resources.Resource_cs.ResourceManager
                Case Else
                    ModulePublic.rm = My.Resources.Resource_en.ResourceManager

            End Select

        End If

        ' ResourceManager.GetString returns Nothing for a key that is not in the chosen resource
        ' set.
        Return ModulePublic.rm.GetString(strValue)
    End Function

    ''' <summary>
    ''' Holds one step of a program as plain public fields; the parameterless constructor leaves
    ''' every field at its default of zero.
    ''' </summary>
    Public Class arrProgrammAblauf
        Public clsSekunden As Int32
        Public clsMilliAmpere As Int32
        Public clsAbschaltU As Double
        Public clsGesamtSekunden As Int64
        Public clsArt As Short

        ''' <summary>
        ''' The argument order (seconds, cutoff voltage, milliamperes, total seconds, step type)
        ''' differs from the field order, so callers must pass the voltage second and the current
        ''' third.
        ''' </summary>
        Public Sub New(ByVal Sekunden As Int32, ByVal AbschaltU As Double, ByVal MilliAmp As Int32, ByVal GesamtSekunden As Int64, ByVal StufenArt As Short)
            clsSekunden = Sekunden
            clsAbschaltU = AbschaltU
            clsMilliAmpere = MilliAmp
            clsGesamtSekunden = GesamtSekunden
            clsArt = StufenArt

        End Sub

        Public Sub New()

        End Sub

    End Class

    ''' <summary>
    ''' Maps a chemistry code to a display name, with 0 written as "unknow"; unlike Get_ChemName it
    ''' writes NiMH and NiCD without hyphens.
    ''' </summary>
    Public Function Get_ChemSysName(ByVal ch As Short) As String

        Select Case ch
            Case 0
                Get_ChemSysName = "unknow"
            Case ChemAD60.chem_licol
                Get_ChemSysName = "Li-Ion"
            Case ChemAD60.chem_liplo
                Get_ChemSysName = "Li-Po"
            Case ChemAD60.chem_life
                Get_ChemSysName = "LiFePo4"
            Case ChemAD60.chem_nimh
                Get_ChemSysName = "NiMH"
            Case ChemAD60.chem_nicd
                Get_ChemSysName = "NiCD"
            Case ChemAD60.chem_pb
                Get_ChemSysName = "Pb"
            Case ChemAD60.chem_nizn
                Get_ChemSysName = "NiZn"
            Case ChemAD60.chem_alkaline
                Get_ChemSysName = "Alkaline"
        End Select
    End Function

#Region "Formular-Info speichern"

    ''' <summary>
    ''' Bounds are saved only in the Normal state; when Maximized, only the state is written, so the
    ''' last normal bounds stay stored for the next restore. A minimized form saves nothing.
    ''' </summary>
    Public Sub SaveFormSize(ByVal frmAny As Form)

        'Fensterposition speichern

        If frmAny.WindowState = FormWindowState.Normal Then

            SaveSetting(Application.ProductName, "FormPositions", frmAny.Name & "_Top", frmAny.Top.ToString)
            SaveSetting(Application.ProductName, "FormPositions", frmAny.Name & "_Left", frmAny.Left.ToString)
            SaveSetting(Application.ProductName, "FormPositions", frmAny.Name & "_Height", frmAny.Height.ToString)
            SaveSetting(Application.ProductName, "FormPositions", frmAny.Name & "_Width", frmAny.Width.ToString)
            ' CStr of an enum gives its number as text, here "0", which GetFormSize turns back
            ' into the enum.
            SaveSetting(Application.ProductName, "FormPositions", frmAny.Name & "_WindowState", CStr(FormWindowState.Normal))
        End If

        If frmAny.WindowState = FormWindowState.Maximized Then
            SaveSetting(Application.ProductName, "FormPositions", frmAny.Name & "_WindowState", CStr(FormWindowState.Maximized))
        End If

    End Sub

    ''' <summary>
    ''' Each GetSetting falls back to the form's current value, so a form with no stored entries
    ''' keeps its designer position and size.
    ''' </summary>
    Public Sub GetFormSize(ByVal frmAny As Form)
        'Fensterposition auslesen
        frmAny.Top = CInt(GetSetting(Application.ProductName, "FormPositions", frmAny.Name & "_Top", frmAny.Top.ToString))
        frmAny.Left = CInt(GetSetting(Application.ProductName, "FormPositions", frmAny.Name & "_Left", frmAny.Left.ToString))
        frmAny.Height = CInt(GetSetting(Application.ProductName, "FormPositions", frmAny.Name & "_Height", frmAny.Height.ToString))
        frmAny.Width = CInt(GetSetting(Application.ProductName, "FormPositions", frmAny.Name & "_Width", frmAny.Width.ToString))
        ' Applied after the bounds, so a maximized form still has the saved normal bounds to
        ' return to.
        frmAny.WindowState = CType(GetSetting(Application.ProductName, "FormPositions", frmAny.Name & "_WindowState", CStr(FormWindowState.Normal)), FormWindowState)
    End Sub

#End Region

    ''' <summary>
    ''' Formats seconds as HH:MM:SS. For example, 3725 seconds gives TotalHours 1.03, truncated to
    ''' 1, minutes 2 and seconds 5, so "01:02:05".
    ''' </summary>
    Public Function Show_FormatZeit(ByVal Sekunden As Long) As String
        Dim ts As TimeSpan = New TimeSpan(Sekunden * TimeSpan.TicksPerSecond)

        ' TotalHours rather than Hours is used so the hour field keeps counting past a day: 90000
        ' seconds gives "25:00:00".
        Dim HH As String = Int(ts.TotalHours)
        Dim MM As String = ts.Minutes
        Dim SS As String = ts.Seconds

        Return HH.PadLeft(2, "0"c) & ":" & MM.PadLeft(2, "0"c) & ":" & SS.PadLeft(2, "0"c)

    End Function


#Region ""

    ''' <summary>
    ''' Same codes as Get_ChemSysName, but Case Else turns every unlisted code, 0 included, into
    ''' "unknow", and NiMH and NiCD are written with hyphens.
    ''' </summary>
    Public Function Get_ChemName(ByVal chem As Short) As String

        Select Case chem
            'ChemAD60
            Case ChemAD60.chem_licol
                'charger
                Get_ChemName = "Li-Ion"

            Case ChemAD60.chem_liplo
                'charger
                Get_ChemName = "Li-Po"

            Case ChemAD60.chem_life
                'charger
                Get_ChemName = "LiFePo4"
            Case ChemAD60.chem_nimh
                Get_ChemName = "Ni-MH"
            Case ChemAD60.chem_nicd
                Get_ChemName = "Ni-CD"
            Case ChemAD60.chem_pb
                Get_ChemName = "Pb"
            Case ChemAD60.chem_nizn
                Get_ChemName = "NiZn"
            Case ChemAD60.chem_alkaline
                Get_ChemName = "Alkaline"
            Case Else
                Get_ChemName = "unknow"
        End Select
    End Function

#End Region


    'Formeln zum Ver- und Entschlüsseln
    Friend Function Crypt(ByVal Inp As String, ByVal Mode As Boolean) As String
        Const Schluessel As String = "VB.net2017" 'Zugangsdaten
        Dim lKey As Long 'Zwischenspeicher
        Dim o As Long
        Dim i As Integer
        Dim ii As Integer
        Dim sTemp As String
        Try

            ' The key position ii advances once per input character and wraps to 1 after the key's
            ' last character, so the key repeats along the text.
            For i = 1 To Len(Inp)
                ii = ii + 1
                If (ii > Len(Schluessel)) Then ii = 1
                lKey = Asc(Mid$(Schluessel, ii, 1))
                If Mode Then 'Mode = True dann Verschlüsseln, sonst entschlüsseln
                    o = Asc(Mid$(Inp, i, 1))
                    ' Each character becomes two hex digits of its code XOR the key character's
                    ' code; e.g. if the codes are 65 and 66, the XOR is 3 and is written "03".
                    sTemp = Hex(o Xor lKey)
                    If (Len(sTemp) < 2) Then sTemp = "0" & sTemp
                    Crypt = Crypt & sTemp
                Else
                    ' Decoding reads one pair of hex digits per step, so the loop stops after half
                    ' the input's length.
                    If i > Len(Inp) / 2 Then
                        Exit For
                    End If
                    ' Pair i starts at position 2i-1, e.g. i=2 reads characters 3-4. XOR with the
                    ' same key character restores the original code. Text that is not valid hex
                    ' raises an error that the Catch turns into "".
                    o = CByte("&H" & Mid$(Inp, (i * 2 - 1), 2)) Xor lKey
                    Crypt = Crypt & Chr(o)
                End If
            Next i
        Catch ex As Exception
            Return ""
        End Try
        Return Crypt
    End Function


    ''' <summary>
    ''' Builds a lower-case, hyphen-separated slug. For example, "Müller &amp; Söhne" becomes
    ''' "mueller - soehne" and then "mueller-soehne".
    ''' </summary>
    Function normalize(ByVal inputString As String) As String

        ' A failing Replace does not stop the function; execution goes on with the next step.
        On Error Resume Next
        Dim s As String

        ' Lower-casing comes first because the later accent and umlaut replacements list only
        ' lower-case forms.
        s = LCase(inputString)
        s = Trim(s)
        s = Replace(s, vbCrLf, "")
        s = Replace(s, "«", "")
        s = Replace(s, "»", "")
        s = Replace(s, ".", "-")
        s = Replace(s, ";", "-")
        s = Replace(s, ",", "-")
        s = Replace(s, ">", "")
        s = Replace(s, "<", "")
        s = Replace(s, "|", "")
        s = Replace(s, "ç", "c")
        s = Replace(s, "á", "a")
        s = Replace(s, "à", "a")
        s = Replace(s, "è", "e")
        s = Replace(s, "ô", "o")
        s = Replace(s, "ó", "o")
        s = Replace(s, "é", "e")
        s = Replace(s, "'", "")
        s = Replace(s, "[", "")
        s = Replace(s, "]", "")
        s = Replace(s, "{", "")
        s = Replace(s, "}", "")
        s = Replace(s, "(", "")
        s = Replace(s, ")", "")
        s = Replace(s, """", "")
        s = Replace(s, """", "")
        s = Replace(s, "^", "")
        s = Replace(s, "@", "-")
        s = Replace(s, ":", "-")
        s = Replace(s, ";", "-")
        s = Replace(s, "!", "")
        s = Replace(s, "/", "-")
        s = Replace(s, "+", "-")
        s = Replace(s, "&", "-")
        s = Replace(s, "´", "")
        s = Replace(s, "`", "")
        s = Replace(s, "ö", "oe")
        s = Replace(s, "ä", "ae")
        s = Replace(s, "ü", "ue")
        s = Replace(s, "ß", "ss")
        s = Replace(s, "ø", "-")
        s = Replace(s, "%", "")
        s = Replace(s, "?", "")
        s = Replace(s, "*", "")
        s = Replace(s, "æ", "a")
        s = Replace(s, "ý", "y")
        s = Replace(s, "µ", "u")
        s = Replace(s, "®", "")
        s = Replace(s, "°", "")
        s = Replace(s, "²", "")
        s = Replace(s, "³", "")
        s = Replace(s, "+", "-")
        s = Replace(s, "\", "-")
        s = Replace(s, "=", "-")
        s = Replace(s, "#", "-")
        s = Replace(s, "~", "-")
        s = Replace(s, "§", "")
        s = Replace(s, "$", "")
        s = Replace(s, "â", "a")
        ' Runs of spaces are shrunk before spaces become hyphens; each Replace is a single pass,
        ' so longer runs leave leftovers for the shorter patterns that follow.
        s = Replace(s, "     ", " ")
        s = Replace(s, "    ", " ")
        s = Replace(s, "   ", " ")
        s = Replace(s, "  ", " ")
        s = Replace(s, " ", "-")
        ' Hyphen runs are shrunk from longest to shortest; a run of seven becomes "-" plus "-"
        ' from the first step, and the final "--" step joins them.
        s = Replace(s, "------", "-")
        s = Replace(s, "-----", "-")
        s = Replace(s, "----", "-")
        s = Replace(s, "---", "-")
        s = Replace(s, "--", "-")
        Return s
    End Function

    ''' <summary>
    ''' Chemistry codes used by Get_ChemSysName and Get_ChemName; 0 is not a member and is treated
    ''' as unknown.
    ''' </summary>
    Public Enum ChemAD60
        chem_licol = 1
        chem_liplo = 2
        chem_life = 3
        chem_nimh = 4
        chem_nicd = 5
        chem_pb = 6
        chem_nizn = 7
        chem_alkaline = 8
    End Enum

    Public Enum CTyp_Messart
        Konstant_Entladung = 0
        Programm_Entladung = 1
    End Enum

    Public Enum enumMessArt
        ''' <summary>
        ''' Same number (0) as Konstant_Entladung, so the two compare equal as integers.
        ''' </summary>
        OHNE_MESSUNG = CTyp_Messart.Konstant_Entladung
    End Enum

    Public Enum CTyp_StufeEntlLadung
        Entladen = 1
    End Enum

End Module
