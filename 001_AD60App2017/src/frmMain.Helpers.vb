' Holds helper code for the main form. It builds one XML measurement record from string fields,
' turns a mapped drive letter into its network path, and writes file-type registrations under
' HKEY_CLASSES_ROOT. It also handles menu, label and timer events. AddElement and the registry
' routines keep no state of their own. The event handlers act on form members such as Series1,
' frmD and endValueTime, and pass work on to Save2CSV, Save2CSVopenFormat, Set_ControlTimerOnOff
' and Open_ComPortDischarge. A small IFormatProvider at the end hands out the current culture's
' number and date formats.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports AD60_App
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delegate signatures for setter callbacks; SetChartCallback passes voltage and current as
    ''' Double and the seconds and Ri values as Int64.
    ''' </summary>
    Public Delegate Sub SetBooleanCallback(ByVal bol As Boolean)
    Public Delegate Sub SetChartCallback(ByVal volt As Double, ByVal curr As Double, ByVal sek As Int64, ByVal Ri As Int64)
    Public Delegate Sub SetColorCallback(ByVal col As Color)
    Public Delegate Sub SetSeriesPoints1(ByVal bol As Boolean, ByVal istSek As Int64)
    Public Delegate Sub SetTextCallback(ByVal text As String)

    ''' <summary>
    ''' Returns one "Mess" element whose ID attribute is ElementsCount and whose children follow the
    ''' argument order, one child per argument; readers must use the same child names. Only the
    ''' average current, average voltage and energy are reformatted; every other value is stored
    ''' exactly as passed.
    ''' </summary>
    Private Function AddElement(ByVal ElementsCount As Long, ByVal sGUID As String, ByVal sLink As String, ByVal sBat_Chemistry As String, ByVal sBat_NennC As String, ByVal sBat_NennU As String, ByVal sDischarge_StartTime As String, ByVal sMess_API As String, ByVal sMess_AVGC As String, ByVal sMess_AVGU As String, ByVal sMess_Capacity As String, ByVal sMess_CapacityPrz As String, ByVal sMess_Energy As String, ByVal sMess_EnergyPrz As String, ByVal sMess_Ri As String, ByVal sOpt_AkkuName As String, ByVal sOpt_ArtNr As String, ByVal sOpt_Hersteller As String, ByVal sOpt_Infos As String, ByVal sOpt_Kunde As String, ByVal sOpt_Projekt As String, ByVal sOpt_RefNr As String, ByVal sOpt_Tester As String) As XElement
        ' FormatNumber turns the string into a number with the current culture and rounds it to
        ' one decimal, so "12.345" becomes "12.3" under a dot-decimal culture; a non-numeric
        ' string throws here and no element is returned.
        Return New XElement("Mess", New XAttribute("ID", ElementsCount),
                                             New XElement("ID_GUID", sGUID),
                                             New XElement("Link", sLink),
                                             New XElement("Bat_Chemistry", sBat_Chemistry),
                                             New XElement("Bat_NennC", sBat_NennC),
                                             New XElement("Bat_NennU", sBat_NennU),
                                             New XElement("Discharge_StartTime", sDischarge_StartTime),
                                             New XElement("Mess_API", sMess_API),
                                             New XElement("Mess_AVGC", FormatNumber(sMess_AVGC, 1)),
                                             New XElement("Mess_AVGU", FormatNumber(sMess_AVGU, 1)),
                                             New XElement("Mess_Capacity", sMess_Capacity),
                                             New XElement("Mess_CapacityPrz", sMess_CapacityPrz),
                                             New XElement("Mess_Energy", FormatNumber(sMess_Energy, 1)),
                                             New XElement("Mess_EnergyPrz", sMess_EnergyPrz),
                                             New XElement("Mess_Ri", sMess_Ri),
                                             New XElement("Opt_AkkuName", sOpt_AkkuName),
                                             New XElement("Opt_ArtNr", sOpt_ArtNr),
                                             New XElement("Opt_Hersteller", sOpt_Hersteller),
                                             New XElement("Opt_Infos", sOpt_Infos),
                                             New XElement("Opt_Kunde", sOpt_Kunde),
                                             New XElement("Opt_Projekt", sOpt_Projekt),
                                             New XElement("Opt_RefNr", sOpt_RefNr),
                                             New XElement("Opt_Tester", sOpt_Tester)
                                             )
    End Function
    ''' <summary>
    ''' Resolves a drive letter to its network path; on any exception it gives back the argument
    ''' unchanged, so callers always receive a usable path string or their own input.
    ''' </summary>
    Friend Shared Function GetUncPath(ByVal strDriveLetter As String) As String
        Try
            ' The buffer is pre-filled with 260 spaces and its length is passed along, so the
            ' called function has room to write the remote name into it.
            Dim mLen As Integer = 260
            Dim remoteBuffer As String
            remoteBuffer = New String(" "c, mLen)
            Dim strLocal As String
            ' Only the first character is used, so "Z", "Z:" and "Z:\data" all query "Z:".
            strLocal = strDriveLetter.Substring(0, 1) & ":"
            WNetGetConnection(strLocal, remoteBuffer, mLen)
            ' The result is cut at the first null character; if none was written, IndexOf returns
            ' -1, Substring throws, and the Catch returns the original argument.
            GetUncPath = remoteBuffer.Substring(0, remoteBuffer.IndexOf(Chr(0)))

        Catch ex As Exception
            GetUncPath = strDriveLetter
        End Try
    End Function

    ''' <summary>
    ''' Registers an extension under HKEY_CLASSES_ROOT in three keys: the extension points to
    ''' className, className carries the description, and className\Shell\Open\Command holds the
    ''' launch line. Returns False if any registry step throws, and True otherwise.
    ''' </summary>
    Function CreateFileAssociation(ByVal [extension] As String, ByVal className As String, ByVal description As String, ByVal exeProgram As String) As Boolean
        Dim key1 As Microsoft.Win32.RegistryKey = Nothing
        Dim key2 As Microsoft.Win32.RegistryKey = Nothing
        Dim key2b As Microsoft.Win32.RegistryKey = Nothing

        ' A missing leading dot is added, so "csv" becomes ".csv"; this runs before the Try, so an
        ' exception here reaches the caller instead of returning False.
        If [extension].Substring(0, 1) <> "." Then [extension] = "." & [extension]
        Try
            'Create the key structure in the registry
            key1 = Registry.ClassesRoot.CreateSubKey([extension])
            key1.SetValue("", className)

            key2 = Registry.ClassesRoot.CreateSubKey(className)
            key2.SetValue("", description)

            key2b = Registry.ClassesRoot.CreateSubKey(className & "\Shell\Open\Command")
            ' The quotes around %1 keep a file path with spaces together as one argument for the
            ' program.
            key2b.SetValue("", exeProgram & " ""%1""")
        Catch
            Return False
        Finally
            ' The Finally closes whichever keys were opened, both on success and after the early
            ' Return False.
            If key1 IsNot Nothing Then key1.Close()
            If key2 IsNot Nothing Then key2.Close()
            If key2b IsNot Nothing Then key2b.Close()
        End Try

        ' The shell is notified only after all three keys have been written and closed; the
        ' failure path returns before this point.
        SHChangeNotify(&H8000000, 0, 0, 0)
        Return True

    End Function

    ''' <summary>
    ''' Registers the ".setxt" extension: the extension key gets its display text, content type,
    ''' perceived type and a ShellNew entry, and the class key gets its open command and icon.
    ''' </summary>
    Private Sub Register_Anwendung()
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing

        If 0 = 0 Then
            Dim oDescription As String
            Dim sKey_ext As String
            Dim sKey_Con As String
            Dim sContentType As String
            Dim sKey_Per As String
            Dim sPerceivedType As String
            Dim sNullFile As String

            oDescription = "Easytext-Datei"
            sKey_ext = ".setxt\ShellNew"
            sKey_Con = "Content Type"
            sContentType = "text/plain"
            sKey_Per = "PerceivedType"
            sPerceivedType = "text"
            sNullFile = "Nullfile"

            regKey = My.Computer.Registry.ClassesRoot.CreateSubKey(".setxt")
            ' The extension's default value equals the class key name written below, and that
            ' match is what links ".setxt" to its open command and icon.
            regKey.SetValue("", oDescription)
            regKey.SetValue(sKey_Con, sContentType)
            regKey.SetValue(sKey_Per, sPerceivedType)
            ' An empty "Nullfile" value under ShellNew lets the shell create a new empty file of
            ' this type.
            Call My.Computer.Registry.ClassesRoot.CreateSubKey(sKey_ext).SetValue(sNullFile, "")

            Dim oName As String
            Dim sKey_Command As String
            Dim sKey_Icon As String
            Dim sClassDescription As String
            Dim sCommand As String
            Dim oIcon As String

            oName = "Easytext-Datei"
            sKey_Command = "Easytext-Datei\shell\open\command"
            sKey_Icon = "Easytext-Datei\DefaultIcon"
            sClassDescription = "Easytext-Datei"
            ' The executable path is quoted so an install folder with spaces still resolves; %1 is
            ' appended without quotes.
            sCommand = """" & My.Application.Info.DirectoryPath & "\EasyText.exe"" %1"
            oIcon = """" & My.Application.Info.DirectoryPath & "\icon.ico"""

            Call My.Computer.Registry.ClassesRoot.CreateSubKey(oName).SetValue("", sClassDescription)
            Call My.Computer.Registry.ClassesRoot.CreateSubKey(sKey_Command).SetValue("", sCommand)
            Call My.Computer.Registry.ClassesRoot.CreateSubKey(sKey_Icon).SetValue("", oIcon)
            Exit Sub
        End If

        Try

            If My.Application.CommandLineArgs.Count > 0 Then
                Dim sCommandLine As String = Environment.CommandLine
            End If

        Catch
            MessageBox.Show(Err.Description, "Fehler")
        End Try

    End Sub
    ''' <summary>
    ''' Saves the chart data through Save2CSV to a file chosen by the user.
    ''' </summary>
    Private Sub ExportToCSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToCSVToolStripMenuItem.Click
        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.Filter = "CSV|*.csv"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.ShowDialog()
        ' Cancelling the dialog leaves FileName empty, so nothing is written.
        If saveFileDialog1.FileName <> "" Then
            Call Save2CSV(saveFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the CSV export, but the file is written by Save2CSVopenFormat.
    ''' </summary>
    Private Sub ExportToCSVOpenFormatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToCSVOpenFormatToolStripMenuItem.Click
        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.Filter = "CSV|*.csv"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.ShowDialog()
        If saveFileDialog1.FileName <> "" Then
            Call Save2CSVopenFormat(saveFileDialog1.FileName)
        End If


    End Sub

    Private Sub FastlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FastlineToolStripMenuItem.Click
        'points with straight lines, very fast
        Series1.ChartType = DataVisualization.Charting.SeriesChartType.FastLine
    End Sub

    Private Sub LineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineToolStripMenuItem.Click
        Series1.ChartType = DataVisualization.Charting.SeriesChartType.Line
    End Sub

    ''' <summary>
    ''' Draws Series1 as a stepped line in red; the other chart-type handlers leave Color alone, so
    ''' the red stays after switching.
    ''' </summary>
    Private Sub SplineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplineToolStripMenuItem.Click
        Series1.ChartType = DataVisualization.Charting.SeriesChartType.StepLine
        Series1.Color = Color.Red
    End Sub

    ''' <summary>
    ''' Each click toggles the debug form between shown and hidden.
    ''' </summary>
    Private Sub lblDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDebug.Click
        If frmD.Visible = True Then
            frmD.Visible = False
        Else
            frmD.Visible = True
        End If
    End Sub

    Private Sub TimerEOF_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerEOF.Tick
        ' Using >= rather than equality means a tick that arrives after endValueTime still
        ' triggers the end of the run.
        If Now >= endValueTime Then
            Call Set_ControlTimerOnOff(False)
            Call Open_ComPortDischarge("M@10000000~")
        End If
    End Sub
End Class

''' <summary>
''' Supplies formats from the current culture: NumberFormatInfo and DateTimeFormatInfo requests get
''' the current instances, and any other type gets Nothing, so the caller falls back to its own
''' defaults.
''' </summary>
Public Class CurrentCultureFormatProvider
    Implements IFormatProvider

    Public Function GetFormat(ByVal formatType As Type) As Object Implements IFormatProvider.GetFormat
        ' Every request is logged to the console with the requested type name.
        Console.WriteLine("Requesting an object of type {0}", formatType.Name)
        If formatType Is GetType(NumberFormatInfo) Then
            GetFormat = NumberFormatInfo.CurrentInfo
        ElseIf formatType Is GetType(DateTimeFormatInfo) Then
            GetFormat = DateTimeFormatInfo.CurrentInfo
        Else
            GetFormat = Nothing
        End If
    End Function
End Class
