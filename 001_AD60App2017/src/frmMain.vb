' Designer half of the main window class: it disposes the component container, declares the
' WithEvents controls and printing components, holds the form-level measurement and display state,
' and imports two Windows API functions. Field initializers create the chart series, writable
' dialogs and second print document before the constructor body runs. The constructor then calls
' InitializeComponent, which builds the designer controls that the WithEvents fields refer to.
Imports System.Text
Imports System.IO.Ports
Imports System.Math
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading
Imports System.Diagnostics
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if releasing the component container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True), not from
            ' finalization, and only if one was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the form's code bind to these controls' events, and
    ''' rebinds them whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents lblResult_chemSys As Label
    Friend WithEvents lblResult_Resultcap As Label
    Friend WithEvents lblResult_APIcap As Label
    Friend WithEvents lblResult_StartUcap As Label
    Friend WithEvents lblResult_AVGCcap As Label
    Friend WithEvents lblResult_Result As Label
    Friend WithEvents lblResult_API As Label
    Friend WithEvents lblResult_StartU As Label
    Friend WithEvents lblResult_AVGC As Label
    Friend WithEvents lblChartSeries As Label
    Friend WithEvents lblViewStepProgress As Label
    Friend WithEvents lblBottom_CutOfVoltage As Label
    Friend WithEvents picLogo As PictureBox
    Friend WithEvents lblCompare As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents lblBottom_Lang As Label
    Friend WithEvents lblPrintControl As Label
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As PrintDocument
    Friend WithEvents PageSetupDialog1 As PageSetupDialog
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents ExportToCSVToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TimerRampe As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents ChartTypeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FastlineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents SplineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblDebug As Label
    Friend WithEvents lblAkkuTemp As Label
    Friend WithEvents ExportToCSVOpenFormatToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TimerEOF As System.Windows.Forms.Timer

    Private errSB As New System.Text.StringBuilder
    ''' <summary>
    ''' These New instances are separate objects from the designer's PageSetupDialog1 and
    ''' PrintDialog1, created when the form is constructed.
    ''' </summary>
    Private _PageDialog As New PageSetupDialog
    Private _PrintDialog As New PrintDialog
    Const SW_Version As Short = 116
    Dim culture As System.Globalization.CultureInfo
    Public clsDat As ClassData
    Dim isFormUsed As Boolean = False

    Dim Echo As String = ""
    Public ActionStatus As Short = 0

    Dim blnMess As Boolean = False
    ''' <summary>
    ''' Despite the int prefix these counters are Long, and they start at zero.
    ''' </summary>
    Dim intCount As Long = 0
    Dim intSek As Long = 0

    Dim myAL As New ArrayList
    Dim SumWattSec As Double = 0

    Dim avgVolt As Double = 0
    Dim sumVolt As Double = 0
    Dim sumCurrent As Double = 0
    Dim StepAvgVolt As Double = 0
    Dim StepSumVolt As Double = 0
    Dim ArrayStufe As Short = 0
    Dim TempAr As arrProgrammAblauf

    Dim publ_ist_mA As Integer = 0
    Dim publ_sum_mAh As Double = 0
    Dim publ_ad60_sec As Long = 0

    Dim viewRealCurrent As Boolean = False
    Dim sollCurrentNow As Double = 0

    Dim boolRi As Boolean = False

    Private fStepProg As frmStepProgress
    Dim StepElapsedTime As Short = 0
    Dim writer As StreamWriter

    Dim frmD As frmDebug
    Dim viewAD60BlockValues As Boolean = True

    Dim fmComWindow As frmCompare
    Dim TeilerFromOpenDocument As Short = 0

    Dim firstValueTime As String = ""
    ''' <summary>
    ''' The two time fields have different types: firstValueTime is a String starting empty,
    ''' endValueTime a Date starting at its default value.
    ''' </summary>
    Dim endValueTime As Date

    ''' <summary>
    ''' Field initializers run before the constructor body, so these Public series exist before
    ''' InitializeComponent and can be reached by other code holding the form.
    ''' </summary>
    Public Series1 As New Windows.Forms.DataVisualization.Charting.Series
    Public Series2 As New Windows.Forms.DataVisualization.Charting.Series
    Public SeriesRi As New Windows.Forms.DataVisualization.Charting.Series
    ''' <summary>
    ''' A second PrintDocument next to PrintDocument1, also WithEvents so its PrintPage and related
    ''' events can be handled.
    ''' </summary>
    Private WithEvents pd_PrintDoc As New Printing.PrintDocument
    Dim PDFirstLoad As Boolean = True

    ''' <summary>
    ''' The Alias selects the ANSI entry point; the caller passes lpszRemoteName as a presized
    ''' buffer with its length in cbRemoteName, and a return of zero means success.
    ''' </summary>
    Private Declare Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionA" (ByVal lpszLocalName As String, ByVal lpszRemoteName As String, ByRef cbRemoteName As Integer) As Integer

    ''' <summary>
    ''' The empty Sub body is only the required shape for a DllImport declaration; Shared means no
    ''' form instance is needed to call it.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHChangeNotify")> _
    Public Shared Sub SHChangeNotify(ByVal wEventId As Integer, ByVal uFlags As Integer, ByVal dwItem1 As Integer, ByVal dwItem2 As Integer)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
