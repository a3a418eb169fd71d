' Loads and saves ad60 measurement files, exports readings as CSV and hands the loaded data to an
' edit form. Opening reads the XML, copies each element under Messungen/Messung into a fresh
' clsDat, and plots the '#'-separated reading rows onto the chart series, thinning them when the
' run is longer than MaxChartPoints. Saving writes the same elements back by name, taking rows
' from myAL when a run has filled it and otherwise from the series kept at load time; both CSV
' exports follow that same order through Get_Readings. A trace of each open collects in errSB,
' which lblOpen_Click writes to a log file beside the executable.
Imports System.IO
Imports System.Xml
Imports AD60_App_2017.ModulePublic
Imports System.Globalization
Imports System.Threading
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Open XML"


    ''' <summary>
    ''' Opens a file into a second frmMain, leaving this window's chart as it is. Unlike
    ''' lblOpen_Click, it neither clears errSB nor starts in the last load folder.
    ''' </summary>
    Private Sub ImNeuenFensterÖffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImNeuenFensterÖffnenToolStripMenuItem.Click
        OpenFileDialog1.Filter = "ad60 File|*.ad60"
        OpenFileDialog1.FileName = ""
        ' ShowDialog returns a DialogResult, which is kept as an Integer here and compared with
        ' DialogResult.OK.
        Dim DialogBoxState As Integer = OpenFileDialog1.ShowDialog()
        If DialogBoxState = DialogResult.OK Then
            Open_XML(OpenFileDialog1.FileName, newWindow:=True)
        End If
    End Sub
    Private Sub lblOpen_Click(sender As Object, e As EventArgs) Handles lblOpen.Click
        ' Cleared first so the log written at the end of this handler holds only the trace of this
        ' open.
        errSB.Clear()
        OpenFileDialog1.Filter = "ad60 File|*.ad60"
        OpenFileDialog1.FileName = ""
        ' Reads the folder that Open_New_Chart stores with SaveSetting after each load. The empty
        ' default fails DirectoryExists, so the dialog then keeps its own start folder.
        Dim LastLoadDir As String = GetSetting(Application.ProductName, "LAST", "LOADPATH", "")
        If My.Computer.FileSystem.DirectoryExists(LastLoadDir) Then OpenFileDialog1.InitialDirectory = LastLoadDir
        Dim DialogBoxState As Integer = OpenFileDialog1.ShowDialog()
        If DialogBoxState = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            ' isFormUsed decides whether the file goes into a new window or replaces this window's
            ' chart.
            Open_XML(OpenFileDialog1.FileName, isFormUsed)
            lblCompare.Visible = True
            Me.Cursor = Cursors.Default
        End If
        ' This runs even when the dialog is cancelled. The StreamWriter replaces any earlier log,
        ' so the file holds only the latest trace, which may be empty.
        Dim strLogfile As String = "myLogfile.txt"
        Dim strPath As String = Application.StartupPath & "\" & strLogfile
        Using objWriter As New System.IO.StreamWriter(strPath)
            objWriter.Write(errSB.ToString)
        End Using
    End Sub

    ''' <summary>
    ''' Parses the file once before any chart work. LoadXml throws on malformed text, and it does so
    ''' before a new window is created or the current chart is touched. Open_New_Chart then reads
    ''' the file again by itself.
    ''' </summary>
    Private Sub Open_XML(Pfad As String, Optional newWindow As Boolean = False)
        Dim txtxml As String
        Using strDoc As StreamReader = New StreamReader(Pfad)
            txtxml = strDoc.ReadToEnd()
        End Using
        Dim MyDoc As New System.Xml.XmlDocument
        ' With no resolver, external DTDs and entities named in the file are not fetched while it
        ' is parsed.
        MyDoc.XmlResolver = Nothing
        MyDoc.LoadXml(txtxml)

        If newWindow Then
            ' The new window gets ActionStatus 5 before it is shown, and its chart is loaded after
            ' Show. On the other branch the current form sets ActionStatus only after its chart
            ' has loaded.
            Dim newfrmMain As frmMain = New frmMain
            newfrmMain.ActionStatus = 5
            newfrmMain.Show()
            newfrmMain.Open_New_Chart(Pfad, True)
            newfrmMain.picLogo.Visible = False
        Else
            Open_New_Chart(Pfad, False)
            ActionStatus = 5
            picLogo.Visible = False
        End If

    End Sub




    ''' <summary>
    ''' Parses with the en-US culture, so the text is read in month/day/year order whatever the
    ''' machine's culture is. With no As clause the result is typed Object, and each attempt is also
    ''' written to the console.
    ''' </summary>
    Private Function ConvertToDateTime(ByVal value As String)
        Dim convertedValue As DateTime
        Try
            convertedValue = Convert.ToDateTime( _
                                                value, _
                                                CultureInfo.CreateSpecificCulture("en-US") _
                                                )

            Console.WriteLine("'{0}' converts to {1}.", _
                                     value, convertedValue)
            Return convertedValue
        Catch FormatEx As System.FormatException
            Console.WriteLine("'{0}' is not in the proper format.", _
                              value & vbCrLf & FormatEx.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the culture name stored in a file's lang element. When that element is missing,
    ''' SelectSingleNode gives Nothing and reading InnerText throws, which leads to the fallback.
    ''' </summary>
    Private Function Get_Languange(ByVal MyDoc As System.Xml.XmlDocument) As String
        Dim eStr As String = ""

        Try
            eStr = MyDoc.SelectSingleNode("//Messungen/Messung/lang").InnerText
        Catch ex As Exception
            ' Guesses the culture from the average voltage text: "3.71" gives en-US, while "3,71"
            ' gives the name of the culture field. If Mess_AVGU is missing too, this line throws
            ' out of the method.
            If MyDoc.SelectSingleNode("//Messungen/Messung/Mess_AVGU").InnerText.IndexOf(".") <> -1 Then
                eStr = "en-US"
            Else
                eStr = culture.Name
            End If
        End Try

        Return eStr
    End Function
#End Region
    ''' <summary>
    ''' Builds the chart and result fields from a saved file. Each element read below must exist,
    ''' because a missing node makes InnerText throw before the chart is drawn. The '#'-separated
    ''' rows then become chart points, with thinning when needed and a closing point appended at the
    ''' end.
    ''' </summary>
    Public Sub Open_New_Chart(ByVal Pfad As String, Optional newWindow As Boolean = False)
        Dim txtxml As String
        Using strDoc As StreamReader = New StreamReader(Pfad)
            txtxml = strDoc.ReadToEnd()
        End Using
        Dim MyDoc As New System.Xml.XmlDocument
        MyDoc.XmlResolver = Nothing
        MyDoc.LoadXml(txtxml)
        ' A new ClassData replaces the previous one, so values from an earlier file or run do not
        ' carry over into this one.
        clsDat = New ClassData
        Set_ChartColors()
        lblStatus.Text = Path.GetFileName(Pfad)
        clsDat.ID_GUID = MyDoc.SelectSingleNode("//Messungen/Messung/ID_GUID").InnerText
        clsDat.Bat_Chemistry = MyDoc.SelectSingleNode("//Messungen/Messung/Bat_Chemistry").InnerText
        clsDat.Bat_NennC = MyDoc.SelectSingleNode("//Messungen/Messung/Bat_NennC").InnerText
        clsDat.Bat_NennU = MyDoc.SelectSingleNode("//Messungen/Messung/Bat_NennU").InnerText
        clsDat.Bat_NennWh = MyDoc.SelectSingleNode("//Messungen/Messung/Bat_NennWh").InnerText
        clsDat.Cell_ChargeU = MyDoc.SelectSingleNode("//Messungen/Messung/Cell_ChargeU").InnerText
        clsDat.Cell_CutOfU = MyDoc.SelectSingleNode("//Messungen/Messung/Cell_CutOfU").InnerText
        clsDat.Cell_NennU = MyDoc.SelectSingleNode("//Messungen/Messung/Cell_NennU").InnerText
        clsDat.Cell_Seriell = MyDoc.SelectSingleNode("//Messungen/Messung/Cell_Seriell").InnerText
        clsDat.Dev_ComPort = MyDoc.SelectSingleNode("//Messungen/Messung/Dev_ComPort").InnerText
        clsDat.Dev_MaxCurrent = MyDoc.SelectSingleNode("//Messungen/Messung/Dev_MaxCurrent").InnerText
        clsDat.Dev_MaxVolt = MyDoc.SelectSingleNode("//Messungen/Messung/Dev_MaxVolt").InnerText
        clsDat.Dev_MaxWatt = MyDoc.SelectSingleNode("//Messungen/Messung/Dev_MaxWatt").InnerText
        clsDat.Dev_Name = MyDoc.SelectSingleNode("//Messungen/Messung/Dev_Name").InnerText
        clsDat.Dev_SerialNo = MyDoc.SelectSingleNode("//Messungen/Messung/Dev_SerialNo").InnerText
        clsDat.Discharge_Current = MyDoc.SelectSingleNode("//Messungen/Messung/Discharge_Current").InnerText
        clsDat.Discharge_CutOfU = MyDoc.SelectSingleNode("//Messungen/Messung/Discharge_CutOfU").InnerText
        clsDat.Discharge_EndTime = MyDoc.SelectSingleNode("//Messungen/Messung/Discharge_EndTime").InnerText
        clsDat.Discharge_MaxCurrent = MyDoc.SelectSingleNode("//Messungen/Messung/Discharge_MaxCurrent").InnerText
        clsDat.Discharge_StartTime = MyDoc.SelectSingleNode("//Messungen/Messung/Discharge_StartTime").InnerText
        clsDat.Discharge_Time = MyDoc.SelectSingleNode("//Messungen/Messung/Discharge_Time").InnerText
        clsDat.Mess_API = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_API").InnerText
        clsDat.Mess_AVGC = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_AVGC").InnerText
        clsDat.Mess_AVGU = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_AVGU").InnerText
        clsDat.Mess_Capacity = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Capacity").InnerText
        clsDat.Mess_CapacityPrz = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_CapacityPrz").InnerText
        clsDat.Mess_Current = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Current").InnerText
        clsDat.Mess_Ri = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Ri").InnerText
        clsDat.Mess_EnergyPrz = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_EnergyPrz").InnerText
        clsDat.Mess_Energy = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Energy").InnerText
        clsDat.Mess_RiCurrent = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_RiCurrent").InnerText
        clsDat.Mess_RiDropU = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_RiDropU").InnerText
        clsDat.Mess_RiTime = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_RiTime").InnerText
        clsDat.Mess_Sektor1Count = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Sektor1Count").InnerText
        clsDat.Mess_Sektor2Count = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Sektor2Count").InnerText
        clsDat.Mess_Sektor3Count = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Sektor3Count").InnerText
        clsDat.Mess_Sektor4Count = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Sektor4Count").InnerText
        clsDat.Mess_Sektor1U = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Sektor1U").InnerText
        clsDat.Mess_Sektor2U = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Sektor2U").InnerText
        clsDat.Mess_Sektor3U = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Sektor3U").InnerText
        clsDat.Mess_Sektor4U = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Sektor4U").InnerText
        clsDat.Mess_StartU = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_StartU").InnerText
        clsDat.Mess_Time = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Time").InnerText
        clsDat.Mess_Voltage = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Voltage").InnerText
        clsDat.Opt_AkkuName = MyDoc.SelectSingleNode("//Messungen/Messung/Opt_AkkuName").InnerText
        clsDat.Opt_ArtNr = MyDoc.SelectSingleNode("//Messungen/Messung/Opt_ArtNr").InnerText
        clsDat.Opt_Hersteller = MyDoc.SelectSingleNode("//Messungen/Messung/Opt_Hersteller").InnerText
        clsDat.Opt_Infos = MyDoc.SelectSingleNode("//Messungen/Messung/Opt_Infos").InnerText
        clsDat.Opt_Kunde = MyDoc.SelectSingleNode("//Messungen/Messung/Opt_Kunde").InnerText
        clsDat.Opt_Projekt = MyDoc.SelectSingleNode("//Messungen/Messung/Opt_Projekt").InnerText
        clsDat.Opt_RefNr = MyDoc.SelectSingleNode("//Messungen/Messung/Opt_RefNr").InnerText
        clsDat.Opt_Tester = MyDoc.SelectSingleNode("//Messungen/Messung/Opt_Tester").InnerText
        clsDat.Mess_EofOffVoltage = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_EofOffVoltage").InnerText
        clsDat.Mess_CutOffVoltage = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_CutOffVoltage").InnerText
        clsDat.Mess_CurrentRatio = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_CurrentRatio").InnerText
        ' Unlike Get_Languange, this read has no fallback, so a file without a lang element throws
        ' here.
        clsDat.ID_Lang = MyDoc.SelectSingleNode("//Messungen/Messung/lang").InnerText
        clsDat.Mess_Art = MyDoc.SelectSingleNode("//Messungen/Messung/Mess_Art").InnerText
        ' The stored program text is passed through Crypt with False. Save_Messung writes it back
        ' through Crypt with True, so the two calls must stay paired.
        clsDat.Prog_String = Crypt(MyDoc.SelectSingleNode("//Messungen/Messung/Prog_String").InnerText, False)

        ' The result labels are filled from the stored summary values, not recomputed from the
        ' reading rows.
        SetText_Ri(clsDat.Mess_Ri)
        SetText_AVGSpannung(clsDat.Mess_AVGU)
        SetText_IstKapazität(clsDat.Mess_Capacity)
        SetText_DischargeTime(clsDat.Mess_Time)
        SetText_IstWattSekunde(clsDat.Mess_Energy)

        Dim intTeiler As Short = 0
        ' And evaluates both sides. Example: Mess_Time 3600 with MaxChartPoints 1000 gives 3.6,
        ' which CShort rounds to 4. When MaxChartPoints is 0, or the run is no longer than it,
        ' intTeiler stays 0 and every row is plotted.
        If MaxChartPoints > 0 And clsDat.Mess_Time > MaxChartPoints Then
            intTeiler = CShort(clsDat.Mess_Time / MaxChartPoints)
            TeilerFromOpenDocument = intTeiler
        End If
        errSB.AppendLine("Teiler: " & intTeiler)
        Set_ResultOnOff(True)

        ' Counter paces the thinning. ChartZaehler counts the points actually plotted and is used
        ' later to decide whether a closing point is needed.
        Dim Zaehler As Integer = 0
        Dim valStrom As Double = 0
        Dim valSpannung As Double = 0
        Dim Counter As Integer = 0
        Dim ChartZaehler As Integer = 0
        ' The array element holds the rows joined with '#', and the fields inside each row are
        ' separated by ';'.
        Dim arrString As String = MyDoc.SelectSingleNode("//Messungen/Messung/array").InnerText
        errSB.AppendLine("Array:")
        errSB.AppendLine(arrString)
        errSB.AppendLine(" ")
        Dim arrData As String() = arrString.Split("#")


        Dim iStrom As String
        Dim iSpannung As String
        Dim iZeit As String
        Dim iRi As String

        ' iStrom, iSpannung, iZeit and iRi are declared outside this loop, so after it ends they
        ' still hold the last row's values, which the closing point below uses.
        Dim i As Long = 0
        For i = 0 To arrData.Length - 1

            Dim strDaten As String = arrData(i).ToString
            errSB.AppendLine(strDaten)
            ' Field layout per row: 0 is current in milliamperes, 1 voltage, 2 time, 7 Ri; fields 3
            ' to 6 are read and dropped. The i-variables live outside the loop, so a row with
            ' fewer fields keeps the previous row's values.
            Dim arrSubString() As String = strDaten.Split(";")

            Dim x As Int16 = 0
            For x = 0 To arrSubString.Length - 1
                If x = 0 Then
                    iStrom = arrSubString(x).ToString
                ElseIf x = 1 Then
                    iSpannung = arrSubString(x).ToString
                ElseIf x = 2 Then
                    iZeit = arrSubString(x).ToString
                ElseIf x = 3 Then
                    arrSubString(x).ToString
                ElseIf x = 4 Then
                    arrSubString(x).ToString
                ElseIf x = 5 Then
                    arrSubString(x).ToString
                ElseIf x = 6 Then
                    arrSubString(x).ToString
                ElseIf x = 7 Then
                    iRi = arrSubString(x).ToString
                End If
            Next

            ' With intTeiler 4, Counter is 0 at row 0, then counts 1, 2, 3 and 4 over the next
            ' four rows. It is reset at row 4, so rows 0, 4, 8 and so on are plotted. With
            ' intTeiler 0 or 1, every row passes.
            If Counter = intTeiler Or Counter = 0 Or intTeiler = 0 Then
                valSpannung = iSpannung
                ' Int truncates before scaling, so "3712.6" gives 3.712 A. The string-to-number
                ' conversions in this loop follow the current culture.
                valStrom = Int(iStrom) / 1000
                ' The X value is the time text, so the points carry the time as given in the row.
                Series1.Points.AddXY(iZeit, System.Convert.ToDouble(valSpannung))
                Series2.Points.AddXY(iZeit, System.Convert.ToDouble(valStrom))
                errSB.AppendLine("Set Chart-Points: " & iZeit & " | " & valSpannung & " | " & valStrom)
                If boolRi Then
                    ' A run logs Ri with two decimals; CLng rounds it as the live chart does.
                    SeriesRi.Points.AddXY(iZeit, CLng(iRi))
                End If
                Counter = 0
                ChartZaehler += 1
            End If
            Counter += 1
            Zaehler += 1
        Next

        ' When thinning skipped rows, fewer points than Mess_Time were plotted. The last row's
        ' values are then added at an X label made from Mess_Time with a space appended, so the
        ' curve still ends at the final reading.
        If ChartZaehler < clsDat.Mess_Time Then
            Series1.Points.AddXY(CStr(clsDat.Mess_Time) & " ", System.Convert.ToDouble(iSpannung))
            Series2.Points.AddXY(CStr(clsDat.Mess_Time) & " ", System.Convert.ToDouble(Int(iStrom) / 1000))
            errSB.AppendLine("Set Last Chart-Point: " & CStr(clsDat.Mess_Time) & " | " & System.Convert.ToDouble(iSpannung) & " | " & System.Convert.ToDouble(Int(iStrom) / 1000))
            If boolRi Then
                SeriesRi.Points.AddXY(CStr(clsDat.Mess_Time) & " ", CLng(iRi))
            End If

        End If

        ' The secondary axis title is cleared when Ri is shown but the last row's Ri is not
        ' numeric. Otherwise it is set from the resource string.
        If boolRi And Not IsNumeric(iRi) Then
            Chart1.ChartAreas(0).AxisY2.Title = ""
        Else
            Chart1.ChartAreas(0).AxisY2.Title = CStr(getRMValue("String44"))
        End If
        ' Rows are kept joined with '#' as in the file; Save_Messung writes this text back
        ' unchanged when myAL is empty.
        clsDat.Mess_Series = arrString
        Load_Chart2()
        lblStatus.Text = Path.GetFileName(Pfad)
        ' Chart layout continues in the timer's handler once it is enabled here.
        TimerSizeChange.Enabled = True
        lblChangeChart.Visible = True

        ' The folder of the opened file is stored in the user's VB program settings under
        ' LAST/LOADPATH, where lblOpen_Click reads it before the next open.
        Dim fData As String = Path.GetDirectoryName(Pfad)
        SaveSetting(Application.ProductName, "LAST", "LOADPATH", fData)


    End Sub

    ''' <summary>
    ''' Writes clsDat as an ad60 file in the layout that Open_New_Chart reads. The element order
    ''' differs from the read order, which is harmless because reading selects each element by name.
    ''' The Using block closes the writer, which flushes the file.
    ''' </summary>
    Private Sub Save_Messung(Pfad As String)
        Dim newSetting As XmlWriterSettings = New XmlWriterSettings()
        newSetting.Indent = True

        ' Erzeuge ein neues XmlWriter Objekt (MyXmlWriter) welches mit NewSetting instanziert  
        ' wird. Anschließend kann über das XmlWriter Objekt die neu erzeugte Datei  
        ' Arrangiert werden  
        Using MyXmlWriter As XmlWriter = System.Xml.XmlWriter.Create(Pfad, newSetting)
            MyXmlWriter.WriteStartDocument()
            MyXmlWriter.WriteStartElement("Messungen")
            MyXmlWriter.WriteStartElement("Messung")
            ' WriteElementString escapes reserved XML characters in the text, so free-text fields
            ' such as Opt_Infos are read back exactly as they were entered.
            MyXmlWriter.WriteElementString("lang", clsDat.ID_Lang)
            MyXmlWriter.WriteElementString("ID_GUID", clsDat.ID_GUID.ToString)
            MyXmlWriter.WriteElementString("Bat_Chemistry", clsDat.Bat_Chemistry.ToString)
            MyXmlWriter.WriteElementString("Bat_NennC", clsDat.Bat_NennC.ToString)
            MyXmlWriter.WriteElementString("Bat_NennU", clsDat.Bat_NennU.ToString)
            MyXmlWriter.WriteElementString("Bat_NennWh", clsDat.Bat_NennWh.ToString)
            MyXmlWriter.WriteElementString("Cell_ChargeU", clsDat.Cell_ChargeU.ToString)
            MyXmlWriter.WriteElementString("Cell_CutOfU", clsDat.Cell_CutOfU.ToString)
            MyXmlWriter.WriteElementString("Cell_NennU", clsDat.Cell_NennU.ToString)
            MyXmlWriter.WriteElementString("Cell_Seriell", clsDat.Cell_Seriell.ToString)
            MyXmlWriter.WriteElementString("Dev_ComPort", clsDat.Dev_ComPort.ToString)
            MyXmlWriter.WriteElementString("Dev_MaxCurrent", clsDat.Dev_MaxCurrent.ToString)
            MyXmlWriter.WriteElementString("Dev_MaxVolt", clsDat.Dev_MaxVolt.ToString)
            MyXmlWriter.WriteElementString("Dev_MaxWatt", clsDat.Dev_MaxWatt.ToString)
            MyXmlWriter.WriteElementString("Dev_Name", clsDat.Dev_Name.ToString)
            MyXmlWriter.WriteElementString("Dev_SerialNo", clsDat.Dev_SerialNo.ToString)
            MyXmlWriter.WriteElementString("Discharge_Current", clsDat.Discharge_Current.ToString)
            MyXmlWriter.WriteElementString("Discharge_CutOfU", clsDat.Discharge_CutOfU.ToString)
            MyXmlWriter.WriteElementString("Discharge_EndTime", clsDat.Discharge_EndTime.ToString)
            MyXmlWriter.WriteElementString("Discharge_MaxCurrent", clsDat.Discharge_MaxCurrent.ToString)
            MyXmlWriter.WriteElementString("Discharge_StartTime", clsDat.Discharge_StartTime.ToString)
            MyXmlWriter.WriteElementString("Discharge_Time", clsDat.Discharge_Time.ToString)
            MyXmlWriter.WriteElementString("Mess_Art", clsDat.Mess_Art.ToString)
            MyXmlWriter.WriteElementString("Mess_API", clsDat.Mess_API.ToString)
            MyXmlWriter.WriteElementString("Mess_AVGC", clsDat.Mess_AVGC.ToString)
            MyXmlWriter.WriteElementString("Mess_AVGU", clsDat.Mess_AVGU.ToString)
            MyXmlWriter.WriteElementString("Mess_Capacity", clsDat.Mess_Capacity.ToString)
            MyXmlWriter.WriteElementString("Mess_CapacityPrz", clsDat.Mess_CapacityPrz.ToString)
            MyXmlWriter.WriteElementString("Mess_Current", clsDat.Mess_Current.ToString)
            MyXmlWriter.WriteElementString("Mess_Energy", clsDat.Mess_Energy.ToString)
            MyXmlWriter.WriteElementString("Mess_EnergyPrz", clsDat.Mess_EnergyPrz.ToString)
            MyXmlWriter.WriteElementString("Mess_Ri", clsDat.Mess_Ri.ToString)
            MyXmlWriter.WriteElementString("Mess_RiCurrent", clsDat.Mess_RiCurrent.ToString)
            MyXmlWriter.WriteElementString("Mess_RiDropU", clsDat.Mess_RiDropU.ToString)
            MyXmlWriter.WriteElementString("Mess_RiTime", clsDat.Mess_RiTime.ToString)
            MyXmlWriter.WriteElementString("Mess_StartU", clsDat.Mess_StartU)
            MyXmlWriter.WriteElementString("Mess_Time", clsDat.Mess_Time)
            MyXmlWriter.WriteElementString("Mess_Voltage", clsDat.Mess_Voltage)
            MyXmlWriter.WriteElementString("Mess_EofOffVoltage", clsDat.Mess_EofOffVoltage)
            MyXmlWriter.WriteElementString("Mess_CutOffVoltage", clsDat.Mess_CutOffVoltage)
            MyXmlWriter.WriteElementString("Mess_CurrentRatio", clsDat.Mess_CurrentRatio)
            MyXmlWriter.WriteElementString("Mess_Sektor1Count", clsDat.Mess_Sektor1Count.ToString)
            MyXmlWriter.WriteElementString("Mess_Sektor2Count", clsDat.Mess_Sektor2Count.ToString)
            MyXmlWriter.WriteElementString("Mess_Sektor3Count", clsDat.Mess_Sektor3Count.ToString)
            MyXmlWriter.WriteElementString("Mess_Sektor4Count", clsDat.Mess_Sektor4Count.ToString)
            MyXmlWriter.WriteElementString("Mess_Sektor1U", clsDat.Mess_Sektor1U.ToString)
            MyXmlWriter.WriteElementString("Mess_Sektor2U", clsDat.Mess_Sektor2U.ToString)
            MyXmlWriter.WriteElementString("Mess_Sektor3U", clsDat.Mess_Sektor3U.ToString)
            MyXmlWriter.WriteElementString("Mess_Sektor4U", clsDat.Mess_Sektor4U.ToString)
            MyXmlWriter.WriteElementString("Opt_AkkuName", clsDat.Opt_AkkuName)
            MyXmlWriter.WriteElementString("Opt_ArtNr", clsDat.Opt_ArtNr)
            MyXmlWriter.WriteElementString("Opt_Hersteller", clsDat.Opt_Hersteller)
            MyXmlWriter.WriteElementString("Opt_Infos", clsDat.Opt_Infos)
            MyXmlWriter.WriteElementString("Opt_Kunde", clsDat.Opt_Kunde)
            MyXmlWriter.WriteElementString("Opt_Projekt", clsDat.Opt_Projekt)
            MyXmlWriter.WriteElementString("Opt_RefNr", clsDat.Opt_RefNr)
            MyXmlWriter.WriteElementString("Opt_Tester", clsDat.Opt_Tester)

            ' An empty myAL joins to "", and the rows kept from the loaded file are then used
            ' instead. This lets a file that was opened and edited be saved without losing its
            ' readings.
            Dim myText As String = String.Join("#", TryCast(myAL.ToArray(GetType(String)), String()))
            If myText = "" Then
                myText = clsDat.Mess_Series
            End If
            MyXmlWriter.WriteStartElement("array")
            MyXmlWriter.WriteString(myText)
            MyXmlWriter.WriteEndElement()
            MyXmlWriter.WriteStartElement("Prog_String")
            MyXmlWriter.WriteString(Crypt(clsDat.Prog_String, True))
            MyXmlWriter.WriteEndElement()

            ' The first end closes Messung and the second closes Messungen, matching the two start
            ' elements above.
            MyXmlWriter.WriteEndElement()
            MyXmlWriter.WriteEndElement()
            MyXmlWriter.WriteEndDocument()
        End Using
    End Sub
    ''' <summary>
    ''' The rows both CSV exports write: as in Save_Messung, the readings of a run in myAL come
    ''' before a loaded series.
    ''' </summary>
    Private Function Get_Readings() As String()
        ' myAL is converted to a String array, so it is expected to hold only strings. Splitting
        ' the kept series on '#' restores the rows as they were loaded.
        Return If(myAL.Count > 0, TryCast(myAL.ToArray(GetType(String)), String()), clsDat.Mess_Series.Split("#"))
    End Function
    ''' <summary>
    ''' Writes a header followed by each reading row exactly as stored. The ';'-separated fields are
    ''' not reparsed, so each row must already match the header's column order.
    ''' </summary>
    Private Sub Save2CSV(Datei As String)
        Dim arrData As String() = Get_Readings()
        Dim sb As StringBuilder = New StringBuilder()
        sb.AppendLine("Current;Voltage;Time;Capacity;Wh;AVG-Voltage;Temp;Ri;Date")
        Dim i As Long = 0
        For i = 0 To arrData.Length - 1

            Dim strDaten As String = arrData(i).ToString
            sb.AppendLine(strDaten)
        Next

        ' The StreamWriter replaces any existing file, and Close flushes the text before the
        ' writer is disposed.
        Dim txtWriter As New System.IO.StreamWriter(Datei)
        txtWriter.Write(sb.ToString())
        txtWriter.Close()
        txtWriter.Dispose()
    End Sub

    ''' <summary>
    ''' Encodes the program steps for storage. Each step becomes
    ''' "index;clsSekunden;clsMilliAmpere;clsAbschaltU;clsGesamtSekunden;clsArt#", so two steps give
    ''' "0;...#1;...#" with a trailing '#'. A constant-discharge measurement has no steps and
    ''' returns an empty string.
    ''' </summary>
    Public Function Get_StufenToString() As String
        If clsDat.Mess_Art = CTyp_Messart.Konstant_Entladung Then
            Return String.Empty
        Else
            Dim arrProgramm As New arrProgrammAblauf

            Dim i As Short = 0
            Dim sb As StringBuilder = New StringBuilder()
            For i = 0 To clsDat.ArrListStufen.Count - 1
                arrProgramm = clsDat.ArrListStufen.Item(i)
                sb.Append(i & ";" & arrProgramm.clsSekunden & ";" & arrProgramm.clsMilliAmpere & ";" & arrProgramm.clsAbschaltU & ";" & arrProgramm.clsGesamtSekunden & ";" & arrProgramm.clsArt & "#")

            Next
            Return sb.ToString
        End If


    End Function
    ''' <summary>
    ''' Maps each reading row onto the 26-column header below. Only ID, Date, Voltage, Current,
    ''' Capacity, Power and the two temperature columns are filled; every other cell is left empty.
    ''' </summary>
    Private Sub Save2CSVopenFormat(Datei As String)

        ' openEnergy data format
        Dim arrData As String() = Get_Readings()

        Dim sb As StringBuilder = New StringBuilder()
        sb.AppendLine("ID;Date;DateUtc;Input Voltage;Voltage;Current;Capacity;Power;Cell 1;Cell 2;Cell 3;Cell 4;Cell 5;Cell 6;Cell 7;Cell 8;Cell 9;Cell 10;Int. Temperature;Ext. Temperature;Break;BreakName;BreakDetails;InFolder;RowDetails;SensorReconfig")
        Dim iMilliAmpere As String
        Dim iSpannung As String
        Dim iCapacity As String
        Dim iAVGSpannung As String
        Dim iCount As String
        Dim iAkkuTemp As String
        Dim iStrom As String
        Dim iDatum As String
        Dim iPower As String
        Dim iDeviceTemp As String
        Dim i As Long = 0
        For i = 0 To arrData.Length - 1

            ' A row with fewer fields leaves the later variables unassigned, or holding values
            ' from the previous row.
            Dim arrSubString() As String = arrData(i).ToString.Split(";")

            Dim x As Int16
            x = 0

            ' A run's row (as Recive_720 logs it) is 0 mA, 1 voltage, 3 capacity, 5 average
            ' voltage, 6 battery temperature, 8 mA, 9 reading number, 10 time stamp, 11 power, 12
            ' device temperature. Values carry over from the previous row when a row is short.
            For x = 0 To arrSubString.Length - 1
                If x = 0 Then
                    iMilliAmpere = arrSubString(x).ToString
                ElseIf x = 1 Then
                    iSpannung = arrSubString(x).ToString
                ElseIf x = 2 Then
                    arrSubString(x).ToString
                ElseIf x = 3 Then
                    iCapacity = arrSubString(x).ToString
                ElseIf x = 4 Then
                    arrSubString(x).ToString
                ElseIf x = 5 Then
                    iAVGSpannung = arrSubString(x).ToString

                ElseIf x = 6 Then
                    iAkkuTemp = arrSubString(x).ToString
                ElseIf x = 7 Then
                    arrSubString(x).ToString
                ElseIf x = 8 Then
                    iStrom = arrSubString(x).ToString
                    ' The mA are divided by 1000, so "1500" becomes 1.5 A; non-numeric text
                    ' becomes 0.
                    If IsNumeric(iStrom) Then iStrom = CDbl(iStrom) / 1000 Else iStrom = 0
                ElseIf x = 9 Then
                    iCount = arrSubString(x).ToString

                ElseIf x = 10 Then
                    iDatum = arrSubString(x).ToString
                ElseIf x = 11 Then
                    iPower = arrSubString(x).ToString
                ElseIf x = 12 Then
                    iDeviceTemp = arrSubString(x).ToString

                End If
            Next
            ' Current is taken from field 8 after its conversion to amperes, not from field 0. The
            ' device temperature goes to Int. Temperature, and the battery temperature goes to
            ' Ext. Temperature.
            sb.AppendLine(iCount & ";" & iDatum & ";;;" & iSpannung & ";" & iStrom & ";" & iCapacity & ";" & iPower & ";;;;;;;;;;;" & iDeviceTemp & ";" & iAkkuTemp & ";;;;;;;;")
        Next
        ' The StreamWriter replaces any existing file, and Close flushes the text before Dispose.
        Dim txtWriter As New System.IO.StreamWriter(Datei)
        txtWriter.Write(sb.ToString())
        txtWriter.Close()
        txtWriter.Dispose()
    End Sub


#Region "Edit"
    ''' <summary>
    ''' Without loaded or recorded data there is nothing to edit, so the handler returns. frmM gives
    ''' the edit form a reference back to this window.
    ''' </summary>
    Private Sub lblEditData_Click(sender As Object, e As EventArgs) Handles lblEditData.Click
        If clsDat Is Nothing Then Exit Sub
        Dim myFNew As New frmNew
        myFNew.frmM = Me
        ' Shown first: step 3b's Load clears its fields, so the run's data is filled in after it.
        myFNew.Show()
        myFNew.Load_Step3b(True)

    End Sub
#End Region


End Class
