' Loads archived battery measurements into the chart so they can be compared with the open one,
' and writes the current measurement to an automatic file archive. Load_Compare_battery reads one
' archive file, draws its voltage curve as a new chart series and registers it in the frmCompare
' window, whose list is first given an entry for the currently loaded measurement in clsDat.
' Check_Autoarchivierung reads the archiving mode from the settings and, in file mode, calls
' Save_Autoarchive_FileSystem. That method saves the measurement into a year/month folder and
' appends a summary entry to an index.xml file. The remaining handlers switch the thread culture,
' open the setup form and toggle the chart legend.
Imports System.Threading
Imports System.IO.Ports
Imports System.Globalization
Imports System.IO
Imports System.Drawing.Printing
Imports System.Resources
Imports System.Xml
Imports System.Xml.XPath


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The frmCompare window is created only when none is open; otherwise the existing fmComWindow
    ''' reference is reused. Exactly one series is added per call, named by the file's ID_GUID.
    ''' </summary>
    Private Sub Load_Compare_battery(ByVal Pfad As String, Optional newWindow As Boolean = False)

        Try
            If Application.OpenForms.OfType(Of frmCompare)().Any = False Then
                fmComWindow = New frmCompare
                fmComWindow.f = Me
            End If

            Dim ActDataArr As String = ""
            Dim ActDataArrNom As Double = 0
            Dim ActTime As Long = 0
            Dim ActNomC As Double = 0
            Dim ActMessC As Double = 0
            Dim ActMessCPrz As Short = 0
            Dim ActNomWh As Double = 0
            Dim ActMessWh As Double = 0
            Dim ActMessWhPrz As Short = 0
            Dim ID_GUID As String = ""
            Dim AvgC As Double = 0
            Dim AvgU As Double = 0

            ' Each child element of the root overwrites the same locals, so only the values of the
            ' last child are used. The element strings are converted implicitly to numbers, so
            ' parsing follows the current thread culture that ComboBox1 sets.
            Dim allnodes = XElement.Load(Pfad).Elements
            Console.WriteLine("Load File from: " & Pfad)

            For Each node In allnodes
                ActDataArrNom = node.Element("Bat_NennU").Value
                ActDataArr = node.Element("array").Value
                ActTime = node.Element("Mess_Time").Value
                ActNomC = node.Element("Bat_NennC").Value
                ActMessC = node.Element("Mess_Capacity").Value
                ActMessCPrz = node.Element("Mess_CapacityPrz").Value
                ActNomWh = node.Element("Bat_NennWh").Value
                ActMessWh = node.Element("Mess_Energy").Value
                ActMessWhPrz = node.Element("Mess_EnergyPrz").Value
                ID_GUID = node.Element("ID_GUID").Value
                AvgC = node.Element("Mess_AVGC").Value
                AvgU = node.Element("Mess_AVGU").Value
            Next

            Dim Teiler As Short = TeilerFromOpenDocument
            Dim zufall As New Random
            ' The series gets a random opaque colour, and the same colour is passed to the list
            ' entry below so the list row and curve match. Next(255) yields 0 to 254 per channel.
            Dim rndColor As Color = Color.FromArgb(255, zufall.Next(255), zufall.Next(255), zufall.Next(255))
            Dim SeriesName As String = Path.GetFileNameWithoutExtension(Pfad)

            ' Add a series to the chart
            Dim SerCC As System.Windows.Forms.DataVisualization.Charting.Series = Chart1.Series.Add(ID_GUID)
            SerCC.ChartArea = "Default"
            SerCC.ChartType = DataVisualization.Charting.SeriesChartType.FastLine
            SerCC.BorderWidth = 2

            SerCC.Color = rndColor


            Dim counter As Integer = 0
            Dim spannung As Double = 0
            Dim messCount As Integer = 0


            'Array zerlegen
            ' Rows are separated by '#' and fields within a row by ';'. Field 0 is the current in
            ' mA, field 1 the voltage and field 2 the seconds used as the X value. Any further
            ' fields are read but not kept.
            Dim arr_zeile() As String = ActDataArr.Split("#"c)


            For i1 As Integer = 0 To arr_zeile.Length - 1
                Dim i As Short = 0

                ' Splitting a row that is empty, such as the piece after a trailing '#', yields a
                ' single empty field.
                Dim arr_messpunkt() As String = arr_zeile(i1).Split(";"c)

                Dim arr_value_mA As String
                Dim arr_value_spannung As String
                Dim arr_value_zeit_sek As String

                '1 = Zeit
                '2 = Spannung
                '3 Summe von 'Zeit'!?

                For x As Short = 0 To arr_messpunkt.Length - 1
                    If x = 0 Then
                        arr_value_mA = arr_messpunkt(x).ToString()
                    ElseIf x = 1 Then
                        arr_value_spannung = arr_messpunkt(x).ToString()
                    ElseIf x = 2 Then
                        arr_value_zeit_sek = arr_messpunkt(x).ToString()
                    ElseIf x = 3 Then
                        arr_messpunkt(x).ToString()
                    ElseIf x = 4 Then
                        arr_messpunkt(x).ToString()
                    ElseIf x = 5 Then
                        arr_messpunkt(x).ToString()
                    ElseIf x = 6 Then
                        arr_messpunkt(x).ToString()
                    End If
                Next

                'Teiler <> 0: 
                'Teiler kommt vom geöffneten Dokument bei Idexierung!!!
                'Nicht aus der Datei!!
                If TeilerFromOpenDocument > 0 Then
                    Teiler = TeilerFromOpenDocument
                    ' The counter is reset to 0 after a point is plotted and then incremented, so
                    ' the first row and every Teiler-th row after it are drawn. For example, with
                    ' Teiler 3, rows 0, 3 and 6 are plotted and rows 1, 2, 4 and 5 are skipped.
                    If counter = Teiler Or counter = 0 Or Teiler = 0 Then
                        spannung = CDbl(arr_value_spannung)

                        Dim Ampere As Double = Int(arr_value_mA) / 1000
                        ' X is the seconds field and Y the parsed voltage; the current is not
                        ' plotted.
                        SerCC.Points.AddXY(arr_value_zeit_sek, spannung)

                        counter = 0
                    End If
                Else
                    spannung = CDbl(arr_value_spannung)
                    Dim Ampere As Double = Int(arr_value_mA) / 1000

                    ' With no positive divider, every row becomes a chart point.
                    SerCC.Points.AddXY(arr_value_zeit_sek, spannung)
                End If

                counter = counter + 1
                messCount = messCount + 1
            Next

            fmComWindow.Show()
            fmComWindow.TopMost = True
            ' The window's Tag holds the GUID of the currently loaded measurement, not the one
            ' just read from the file.
            fmComWindow.Tag = clsDat.ID_GUID

            'Eintrag UNBEKANNT in Liste
            Dim CurrentComboName As String = ""
            ' Only for an empty list is the open measurement added first, with the fixed colour
            ' series1Col and series index 1. Its name falls back to the status label text when no
            ' battery name is set.
            If fmComWindow.ListView1.Items.Count = 0 Then
                CurrentComboName = clsDat.Opt_AkkuName
                If CurrentComboName = "" Then
                    CurrentComboName = lblStatus.Text
                End If

                'getting name from connected device
                fmComWindow.Add_Compare_Item(True, Farbschema.series1Col, CurrentComboName, clsDat.Bat_NennU, clsDat.Bat_NennC, clsDat.Bat_NennWh, clsDat.Mess_Capacity, clsDat.Mess_Energy, clsDat.Mess_CapacityPrz, clsDat.Mess_EnergyPrz, clsDat.Mess_Time, clsDat.ID_GUID, 1, clsDat.Mess_AVGC, clsDat.Mess_AVGU)
            End If
            ' A file whose ID_GUID is already in the list is rejected with a message, and neither
            ' its list entry nor its curve is added.
            For items As Int16 = 0 To fmComWindow.ListView1.Items.Count - 1
                ' SubItems(0) holds the GUID, so this check also matches the entry just added for
                ' the open measurement. A file of that same measurement is therefore rejected too.
                If fmComWindow.ListView1.Items(items).SubItems(0).Text = ID_GUID Then
                    Chart1.Series.Remove(SerCC)
                    MsgBox(getRMValue("String42"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next
            ' Series.Add appends, so Count - 1 is the index of the series created above; the list
            ' entry uses it to refer to its curve.
            fmComWindow.Add_Compare_Item(False, rndColor, SeriesName, ActDataArrNom, ActNomC, ActNomWh, ActMessC, ActMessWh, ActMessCPrz, ActMessWhPrz, ActTime, ID_GUID, Chart1.Series.Count - 1, AvgC, AvgU)
        Catch ex As Exception
            ' Any failure, such as a missing element or an unparsable number, ends up here as a
            ' message box.
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try


    End Sub


    ''' <summary>
    ''' Red ranges over 0 to 255, but green and blue only over 0 to 99, because the upper bound of
    ''' Next is exclusive. The colours therefore lean towards red and dark tones.
    ''' </summary>
    Private Function GetRandomColor() As Color
        Dim random As New Random()
        GetRandomColor = Color.FromArgb(random.Next(0, 256), random.Next(0, 100), random.Next(0, 100))
    End Function

    ''' <summary>
    ''' Index 0 selects German number and date formatting for this thread; any other index selects
    ''' US formatting. This affects later implicit conversions, such as those when loading
    ''' comparison files.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        If ComboBox1.SelectedIndex = 0 Then
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Else
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        End If
    End Sub

    ''' <summary>
    ''' Opens the setup form on its third tab (index 2) with the logo option selected, linked back
    ''' to this form.
    ''' </summary>
    Private Sub picLogo_Click(sender As Object, e As EventArgs) Handles picLogo.Click
        Dim FM As New frmSetup
        FM.rdbLogo.Select()
        FM.f = Me
        FM.TabControl1.SelectedIndex = 2
        FM.Show()
    End Sub

    ''' <summary>
    ''' Each click on the chart flips the visibility of the legend named Legend1.
    ''' </summary>
    Private Sub Chart1_Click(sender As Object, e As EventArgs) Handles Chart1.Click
        If Chart1.Legends.Item("Legend1").Enabled = True Then
            Chart1.Legends.Item("Legend1").Enabled = False
        Else
            Chart1.Legends.Item("Legend1").Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Nothing is archived while ActionStatus is 6. Only mode 1 does work here; modes 0 and 2 fall
    ''' through without action.
    ''' </summary>
    Private Sub Check_Autoarchivierung()

        If ActionStatus = 6 Then Exit Sub

        ' The stored setting string is converted to Short; a missing setting gives "0", which
        ' means no archiving.
        Dim autoArchivierung As Short = (GetSetting(Application.ProductName, "SETUP", "cboArchiving", "0"))
        '0 = Auto-Archif aus
        '1 = speicher im Dateisystem
        '2 = speicher in DB

        Select Case autoArchivierung
            Case 0

            Case 1
                Save_Autoarchive_FileSystem()
            Case 2

        End Select
    End Sub

    Private Sub Save_Autoarchive_FileSystem()
        Dim ab_prz As Integer = (GetSetting(Application.ProductName, "ARCHIVE", "ab_prz", "0"))
        ' Archiving happens only when the measured capacity percentage reaches the configured
        ' threshold. With the default of 0, every non-negative percentage qualifies.
        If clsDat.Mess_CapacityPrz >= ab_prz Then
            Try
                Dim PFAD_Archive As String = getRMValue("String45")
                Dim BasisPfad As String = ""
                Dim ArchivePfad As String = GetSetting(Application.ProductName, "ARCHIVE", "Pfad", "")
                Dim vollständigerPfad As String = ""

                ' When the configured folder does not exist, the application folder is used
                ' instead. In both cases, index.xml lives in the base folder, while measurement
                ' files go into the resource-named subfolder below it.
                If Not Directory.Exists(ArchivePfad) Then
                    ArchivePfad = Application.StartupPath & "\" & PFAD_Archive
                    BasisPfad = Application.StartupPath
                Else
                    BasisPfad = ArchivePfad
                    ArchivePfad = ArchivePfad & "\" & PFAD_Archive
                End If

                ' Month has no leading zero, so month 3 gives a folder named "3" under the year
                ' folder.
                vollständigerPfad = ArchivePfad & "\" & DateTime.Today.Year & "\" & DateTime.Today.Month

                If Not Directory.Exists(vollständigerPfad) Then
                    Directory.CreateDirectory(vollständigerPfad)
                End If

                ' The file is named GUID.ad60, prefixed with the normalized, trimmed reference
                ' number and an underscore when that number is not empty.
                Dim tmpOpt_RefNr As String = normalize(Trim(clsDat.Opt_RefNr))
                Dim FilePFad As String = vollständigerPfad & "\" & clsDat.ID_GUID & ".ad60"
                If tmpOpt_RefNr <> "" Then
                    FilePFad = vollständigerPfad & "\" & tmpOpt_RefNr & "_" & clsDat.ID_GUID & ".ad60"
                End If

                ' The measurement file is written before the index, so a failure while updating
                ' the index leaves the file saved but unlisted.
                Save_Messung(FilePFad)

                ' Datei öffnen und einen neuen Eintrag einfügen.
                Dim strFileINDEXName As String = BasisPfad & "\index.xml"

                If System.IO.File.Exists(strFileINDEXName) = True Then
                    Dim node = New XElement("Mess", "hallo")

                    Dim xmlIndex As XElement = XElement.Load(strFileINDEXName)
                    ' The new entry's ID is the number of existing entries. With two entries
                    ' present, the new one gets ID 2, and the root's ID attribute is set to 2 as
                    ' well.
                    Dim elementCount As Integer = xmlIndex.Elements.Count
                    xmlIndex.SetAttributeValue("ID", elementCount)
                    xmlIndex.Add(AddElement(elementCount, clsDat.ID_GUID, FilePFad,
                                CStr(clsDat.Bat_Chemistry),
                             CStr(clsDat.Bat_NennC), CStr(clsDat.Bat_NennU),
                             clsDat.Discharge_StartTime,
                             CStr(clsDat.Mess_API), CStr(clsDat.Mess_AVGC), CStr(clsDat.Mess_AVGU),
                             CStr(clsDat.Mess_Capacity), CStr(clsDat.Mess_CapacityPrz),
                             CStr(clsDat.Mess_Energy), CStr(clsDat.Mess_EnergyPrz),
                             CStr(clsDat.Mess_Ri),
                             clsDat.Opt_AkkuName, clsDat.Opt_ArtNr, clsDat.Opt_Hersteller,
                             clsDat.Opt_Infos, clsDat.Opt_Kunde, clsDat.Opt_Projekt, clsDat.Opt_RefNr,
                             clsDat.Opt_Tester))

                    xmlIndex.Save(strFileINDEXName)

                Else
                    ' First run creates the index with an Archive root and one Mess entry with ID
                    ' 0. Average current, average voltage and energy are formatted to one decimal
                    ' here, while the append path above passes them through CStr.
                    Dim xmlDoc As Object = New XmlDocument
                    xmlDoc.InsertBefore(xmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing), xmlDoc.DocumentElement)
                    xmlDoc.AppendChild(xmlDoc.CreateElement("Archive"))
                    Dim elem As XmlElement = xmlDoc.SelectSingleNode("Archive").AppendChild(xmlDoc.CreateElement("Mess"))
                    elem.SetAttribute("ID", CStr(0))
                    elem.AppendChild(xmlDoc.CreateElement("ID_GUID")).InnerText = clsDat.ID_GUID.ToString
                    elem.AppendChild(xmlDoc.CreateElement("Link")).InnerText = FilePFad
                    elem.AppendChild(xmlDoc.CreateElement("Bat_Chemistry")).InnerText = CStr(clsDat.Bat_Chemistry)
                    elem.AppendChild(xmlDoc.CreateElement("Bat_NennC")).InnerText = CStr(clsDat.Bat_NennC)
                    elem.AppendChild(xmlDoc.CreateElement("Bat_NennU")).InnerText = CStr(clsDat.Bat_NennU)
                    elem.AppendChild(xmlDoc.CreateElement("Discharge_StartTime")).InnerText = clsDat.Discharge_StartTime
                    elem.AppendChild(xmlDoc.CreateElement("Mess_API")).InnerText = CStr(clsDat.Mess_API)
                    elem.AppendChild(xmlDoc.CreateElement("Mess_AVGC")).InnerText = FormatNumber(clsDat.Mess_AVGC.ToString, 1)
                    elem.AppendChild(xmlDoc.CreateElement("Mess_AVGU")).InnerText = FormatNumber(clsDat.Mess_AVGU.ToString, 1)
                    elem.AppendChild(xmlDoc.CreateElement("Mess_Capacity")).InnerText = clsDat.Mess_Capacity.ToString
                    elem.AppendChild(xmlDoc.CreateElement("Mess_CapacityPrz")).InnerText = clsDat.Mess_CapacityPrz.ToString
                    elem.AppendChild(xmlDoc.CreateElement("Mess_Energy")).InnerText = FormatNumber(clsDat.Mess_Energy.ToString, 1)
                    elem.AppendChild(xmlDoc.CreateElement("Mess_EnergyPrz")).InnerText = clsDat.Mess_EnergyPrz.ToString
                    elem.AppendChild(xmlDoc.CreateElement("Mess_Ri")).InnerText = clsDat.Mess_Ri.ToString
                    elem.AppendChild(xmlDoc.CreateElement("Opt_AkkuName")).InnerText = clsDat.Opt_AkkuName
                    elem.AppendChild(xmlDoc.CreateElement("Opt_ArtNr")).InnerText = clsDat.Opt_ArtNr
                    elem.AppendChild(xmlDoc.CreateElement("Opt_Hersteller")).InnerText = clsDat.Opt_Hersteller
                    elem.AppendChild(xmlDoc.CreateElement("Opt_Infos")).InnerText = clsDat.Opt_Infos
                    elem.AppendChild(xmlDoc.CreateElement("Opt_Kunde")).InnerText = clsDat.Opt_Kunde
                    elem.AppendChild(xmlDoc.CreateElement("Opt_Projekt")).InnerText = clsDat.Opt_Projekt
                    elem.AppendChild(xmlDoc.CreateElement("Opt_RefNr")).InnerText = clsDat.Opt_RefNr
                    elem.AppendChild(xmlDoc.CreateElement("Opt_Tester")).InnerText = clsDat.Opt_Tester
                    xmlDoc.Save(strFileINDEXName)

                End If

                ' After a successful save, the temperature and power displays are cleared along
                ' with the status update.
                SetText_StatusBottom("Messung wurde automatischen gespeichert")
                SetText_DeviceTemp("")
                SetText_AkkuTemp("")

                SetText_DevicePower("")



            Catch ex As Exception
                ' Any error while saving is reported only in the status bar and is not rethrown,
                ' so the caller continues normally.
                SetText_StatusBottom("Fehler beim automatischen speichern")
            End Try
        End If

    End Sub

End Class
