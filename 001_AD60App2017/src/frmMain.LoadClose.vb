' Startup and shutdown code for the main form. Load sets the captions from the string table,
' clears all measurement state through ResetLabels, applies the saved colour scheme and window
' size, and opens an XML file if one is given on the command line. FormClosing may ask for
' confirmation and then saves the window size. Resize only arms a timer. Test_FrameAuswertung
' splits a fixed sample frame into fields by position and shows them in a message box.
Imports System.Text
Imports System.IO
Imports System.Globalization
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents Chart2 As System.Windows.Forms.DataVisualization.Charting.Chart


    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With On Error Resume Next, any statement that fails is skipped and loading continues, so
        ' one missing setting or resource does not stop the form from opening.
        On Error Resume Next
        lblDebug.Visible = False
        ' Zeige Culture-Info in StatusBar an (z.B. DE-de, US-us, IT-it ...)
        culture = CultureInfo.CurrentCulture
        lblBottom_Lang.Text = culture.Name
        picLogo.Dock = DockStyle.Fill ' Anzeige des Firmen-Logo
        ' This runs before any file is opened, so the accumulators and display panels start empty
        ' and the save and print actions start hidden.
        ResetLabels()

        ' Die Beschriftungen in der Vergleichswertung
        UcDisplayPanel1.text_Caption = getRMValue("UcDisplayPanel1")
        UcDisplayPanel2.text_Caption = getRMValue("UcDisplayPanel2")
        UcDisplayPanel3.text_Caption = getRMValue("UcDisplayPanel3")
        UcDisplayPanel4.text_Caption = getRMValue("UcDisplayPanel4")
        UcDisplayPanel5.text_Caption = getRMValue("UcDisplayPanel5")

        ' Die Kapazitäts-Captions in der Vergleichswertung
        lblCapt_Kapazität.Text = getRMValue("UcDisplayPanel1")
        lblCapt_Energie.Text = getRMValue("UcDisplayPanel2")
        lblCapt_Zeit.Text = getRMValue("UcDisplayPanel3")

        ' Nennwerte
        lblResult_NennUcap.Text = getRMValue("lblResult_NennUcap")
        lblResult_NennCcap.Text = getRMValue("lblResult_NennCcap")
        lblResult_NennWhcap.Text = getRMValue("lblResult_NennWhcap")
        lblResult_chemSyscap.Text = getRMValue("lblResult_chemSyscap")
        lblResult_Resultcap.Text = getRMValue("lblResult_Resultcap")
        ' The default "1" converts to True, so the second API caption is used until the setting is
        ' stored as zero.
        boolRi = CBool(GetSetting(Application.ProductName, "SETUP", "chkViewRiChart", CStr(1)))
        If boolRi Then
            lblResult_APIcap.Text = getRMValue("lblResult_APIcap2")
        Else
            lblResult_APIcap.Text = getRMValue("lblResult_APIcap1")
        End If
        lblResult_StartUcap.Text = getRMValue("lblResult_StartUcap")
        lblResult_AVGCcap.Text = getRMValue("lblResult_AVGCcap")

        Dim strCol As String = ""
        ' The setting holds a path to a colour-scheme file. If that file is missing,
        ' LoadColorSchema is skipped, but SetColorSchema still applies whatever scheme is
        ' currently in memory.
        strCol = GetSetting(Application.ProductName, "LAST", "COLORS", "")
        If File.Exists(strCol) Then LoadColorSchema(strCol)
        SetColorSchema()

        GetFormSize(Me)
        PerformLayout() ' Mono lays out nothing when the designer's Maximized is set back to Normal here

        ' CShort only accepts -32768 to 32767. If the conversion fails, Resume Next leaves
        ' MaxChartPoints unchanged.
        MaxChartPoints = CShort(GetSetting(Application.ProductName, "SETUP", "MaxValues", CStr(600)))

        Chart2.Tag = GetSetting(Application.ProductName, "LAST", "Chart2", "0")

        ' The no-logo setting skips only the logo; the window title and the command-line file
        ' below follow either way.
        If Int(GetSetting(Application.ProductName, "LOGO", "chkOhneLogo",
               CStr(0))) <> 1 Then Load_Logo() ' Anzeige des Firmen-Logo
        Me.Text = "AD60 App V1.2." & SW_Version

        If My.Application.CommandLineArgs.Count > 0 Then ' Datei als Parameter
            Dim strBezeichner As String
            Dim arr As Array
            Dim strLine As String = System.Environment.CommandLine
            ' The file is the first argument; Mono's command line does not quote the program path,
            ' so splitting it on quote+space finds no file.
            strBezeichner = My.Application.CommandLineArgs(0)

            ' Any double quotes left in the argument are removed before the name is passed to
            ' Open_XML.
            strBezeichner = Replace(strBezeichner, Chr(34), "")
            Me.Cursor = Cursors.WaitCursor
            Open_XML(strBezeichner, False)
            lblCompare.Visible = True
            Me.Cursor = Cursors.Default
        End If

    End Sub
    Private Sub Load_Logo()
        On Error Resume Next
        ' Anzeige des Firmen-Logo
        Dim logo As String = GetSetting(Application.ProductName, "LOGO", "Pfad", "logo.png")
        ' A relative default such as logo.png is looked up in the current working directory. If
        ' the file is missing, the picture box stays empty.
        If File.Exists(logo) Then picLogo.Image = Image.FromFile(logo)
    End Sub
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' The question is asked only while blnMess is set. Otherwise e.Cancel is left untouched
        ' and the form closes.
        If blnMess Then
            If MessageBox.Show(CStr(getRMValue("String46")), "Exit",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                e.Cancel = False
            Else
                e.Cancel = True
            End If
        End If
        ' These settings are written even when the user answers No and the close is cancelled.
        SaveSetting(Application.ProductName, "SETUP", "FIRST", CStr(1))

        SaveFormSize(Me)
    End Sub
    Sub ResetLabels()
        On Error Resume Next
        ' Mess- und Akkuinformationen, aktuellle Werte, unten am Formular
        TestBar_Ah.Value = 0
        TestBar_Sec.Value = 0
        TestBar_Wh.Value = 0
        UcDisplayPanel1.text_Value = ""
        UcDisplayPanel1.text_Icon = ""
        UcDisplayPanel1.text_Info = ""
        UcDisplayPanel2.text_Value = ""
        UcDisplayPanel2.text_Icon = ""
        UcDisplayPanel2.text_Info = ""
        UcDisplayPanel3.text_Value = ""
        UcDisplayPanel3.text_Icon = ""
        UcDisplayPanel3.text_Info = ""
        UcDisplayPanel4.text_Value = ""
        UcDisplayPanel4.text_Icon = ""
        UcDisplayPanel4.text_Info = ""
        UcDisplayPanel5.text_Value = ""
        UcDisplayPanel5.text_Icon = ""
        UcDisplayPanel5.text_Info = ""

        lblVal_IstVoltage.Text = ""
        lblVal_StartVoltage.Text = ""
        lblVal_Current.Text = ""
        lblBottom_CutOfVoltage.Text = ""

        lblStartStop.Visible = False
        lblChangeChart.Visible = False
        lblChangeCurrent.Visible = False
        lblPrint.Enabled = False
        lblSave.Enabled = False
        lblStatus.Text = ""

        lblDevicePower.Text = ""
        lblDeviceTemp.Text = ""
        lblResult_API.Text = ""
        lblResult_AVGC.Text = ""
        lblResult_chemSys.Text = ""
        lblResult_NennC.Text = ""
        lblResult_NennU.Text = ""
        lblResult_NennWh.Text = ""
        lblResult_Result.Text = ""

        lblSave.Visible = False
        PanelResult.Visible = False
        lblPrint.Visible = False
        lblChartSeries.Visible = False
        lblViewStepProgress.Visible = False

        ' Clearing the series together with ArrayStufe and the running sums resets the chart and
        ' the accumulators as a pair, so the next measurement starts from step zero with empty
        ' totals.
        Chart1.Series.Clear()   ' grafik löschen
        ArrayStufe = 0          'stufe zurücksetzen
        avgVolt = 0
        StepAvgVolt = 0
        StepSumVolt = 0
        sumCurrent = 0
        sumVolt = 0
        SumWattSec = 0
        publ_ist_mA = 0
        publ_sum_mAh = 0
        publ_ad60_sec = 0
        firstValueTime = ""
        isFormUsed = False
    End Sub
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        ' This only enables TimerSizeChange. A burst of resize events while the user drags the
        ' border just keeps the timer enabled, and no layout work happens in this handler.
        TimerSizeChange.Enabled = True
    End Sub
    Private Sub Test_FrameAuswertung()

        Dim strFrame As String = "M@0081234567;2222222;3333333;4444444;5555555;7777777~"

        ' Trace on the sample frame: characters 5 to 11 give "1234567" and character 12 is the
        ' separator. The fields at 13, 21, 29 and 37 give "2222222", "3333333", "4444444" and
        ' "5555555", so each field is 7 characters followed by one separator. The last block,
        ' 7777777, is never read.
        Dim istA As Long = Trim(strFrame.Substring(5, 7))
        Dim istV As Integer = Trim(strFrame.Substring(13, 7))
        Dim istSEC As String = Trim(strFrame.Substring(21, 7))
        Dim istAH As String = Trim(strFrame.Substring(29, 7))
        Dim istTemp As String = Trim(strFrame.Substring(37, 7))
        Dim result As New StringBuilder

        ' For the numeric fields, the reported length is that of the converted number's ToString.
        ' For the string fields, it is the length of the trimmed text.
        result.Append("Volt: " & istV & " = " & istV.ToString.Length & vbNewLine)
        result.Append("Strom: " & istA & " = " & istA.ToString.Length & vbNewLine)
        result.Append("Kapazität: " & istAH & " = " & istAH.ToString.Length & vbNewLine)
        result.Append("Sekunden: " & istSEC & " = " & istSEC.Length & vbNewLine)
        result.Append("Temperatur: " & istTemp & " = " & istTemp.Length & vbNewLine)

        MsgBox(result.ToString)


    End Sub

End Class
