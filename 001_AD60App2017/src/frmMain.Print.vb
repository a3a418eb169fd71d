' Prints a one-page landscape discharge report for a battery measurement, and opens a comparison
' file. Drucken gives Chart1 a fresh PrintDocument, points pd_PrintDoc and all three dialogs at
' it, and shows the preview. The preview's Shown handler swaps in its own print and page-setup
' buttons once. Those buttons go through PrintDialog_Show and PageDialog_Show to the same
' document. pd_PrintPage renders each page from clsDat values: the visible chart, a ruled grid
' drawn with the two line helpers, and a logo area chosen by a stored setting. Chart printer
' colours are loaded before each print path and restored after it.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Text
Imports System.IO
Imports TelsaTro.ucDisplayPanel


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Printing"
    ''' <summary>
    ''' The label works as the print button, and this handler always goes through the preview rather
    ''' than printing directly.
    ''' </summary>
    Private Sub lblPrint_Click(sender As Object, e As EventArgs) Handles lblPrint.Click
        Drucken()
    End Sub

    ''' <summary>
    ''' Printer colours are loaded only after the user confirms the dialog, so cancelling leaves the
    ''' chart colours untouched.
    ''' </summary>
    Private Sub Drucken_OhneVorschau()
        PrintDialog1.Document = pd_PrintDoc
        PrintDialog1.PrinterSettings = pd_PrintDoc.PrinterSettings
        PrintDialog1.AllowSomePages = True

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Load_ChartColorPrinter()
            Chart1.Printing.PrintDocument.DefaultPageSettings.Landscape = True
            AddHandler Chart1.Printing.PrintDocument.PrintPage, AddressOf pd_PrintPage
            ' The printer and page range chosen in the dialog are copied back to the document
            ' before Print.
            pd_PrintDoc.PrinterSettings = PrintDialog1.PrinterSettings
            pd_PrintDoc.Print()
            Setze_ChartColors_vom_Printer_zurueck()
        End If
    End Sub

    Private Sub Drucken()
        Load_ChartColorPrinter()
        ' A new document on each call means PrintPage handlers added by earlier calls stay on the
        ' old document, so pages are not drawn twice.
        Chart1.Printing.PrintDocument = New Printing.PrintDocument
        ' pd_PrintDoc is the object the preview toolbar handlers print and reconfigure, so it has
        ' to be the chart's document.
        pd_PrintDoc = Chart1.Printing.PrintDocument
        AddHandler Chart1.Printing.PrintDocument.PrintPage, AddressOf pd_PrintPage

        'Alle Objekte Initialisiere
        PrintPreviewDialog1.Document = pd_PrintDoc
        PageSetupDialog1.Document = pd_PrintDoc
        PrintDialog1.Document = pd_PrintDoc
        ' Sharing the PrinterSettings object means a printer chosen later in PrintDialog_Show
        ' applies to this same document.
        PrintDialog1.PrinterSettings = pd_PrintDoc.PrinterSettings
        PrintDialog1.AllowSomePages = True
        PrintPreviewDialog1.PrintPreviewControl.AutoZoom = True
        ' Setting Zoom switches AutoZoom off in PrintPreviewControl, so the preview opens at 110 %
        ' rather than fitted.
        PrintPreviewDialog1.PrintPreviewControl.Zoom = 1.1
        PrintPreviewDialog1.Document.DefaultPageSettings.Landscape = True
        ' Margins are in hundredths of an inch, so 79 is about 0.79 in per side; pd_PrintPage
        ' draws at fixed coordinates and does not read MarginBounds.
        PrintPreviewDialog1.Document.DefaultPageSettings.Margins = New Drawing.Printing.Margins(79, 79, 79, 79)
        PrintPreviewDialog1.ShowIcon = True
        PrintPreviewDialog1.AutoSizeMode = AutoSizeMode.GrowAndShrink
        PrintPreviewDialog1.WindowState = FormWindowState.Maximized
        ' The dialog is modal, and printing from its toolbar happens while it is open, so the
        ' colour restore below runs only after all of that.
        PrintPreviewDialog1.ShowDialog()
        Setze_ChartColors_vom_Printer_zurueck()
    End Sub

    Private Sub GetControlsFromDialog(sender As Object, e As EventArgs) Handles PrintPreviewDialog1.Shown
        ' The same dialog instance is shown on every print and Shown fires each time. The flag
        ' limits the toolbar rebuild to the first showing; without it, buttons would be added
        ' again each time.
        ' Mono's preview dialog has a ToolBar instead of this ToolStrip; it keeps its own buttons.
        Dim toolStrip As ToolStrip = TryCast(PrintPreviewDialog1.Controls(1), ToolStrip)
        If PDFirstLoad And toolStrip IsNot Nothing Then
            Dim aItem = toolStrip.Items.Item("printToolStripButton")
            With aItem
                ' The new button copies the built-in print button's text and image but opens
                ' PrintDialog_Show, and is placed first; the original is removed below so its
                ' direct print path is not offered.
                Dim Newitem = toolStrip.Items.Add(.Text, .Image, New EventHandler(AddressOf PrintDialog_Show))
                Newitem.DisplayStyle = ToolStripItemDisplayStyle.Image
                toolStrip.Items.Insert(0, Newitem)
            End With
            toolStrip.Items.Remove(aItem)
            ' Index 8 assumes the default item order of the preview ToolStrip.
            Dim ButtonPage = toolStrip.Items.Add(getRMValue("String34"), Nothing, New EventHandler(AddressOf PageDialog_Show))
            ButtonPage.DisplayStyle = ToolStripItemDisplayStyle.Text
            toolStrip.Items.Insert(8, ButtonPage)
            PDFirstLoad = False
        End If
        ' Mono's preview has a ToolBar: its print button (Tag 0) gets Tag -1, so the dialog's own
        ' handler leaves it to PrintDialog_Show, and a page-setup button beside its Close button.
        Dim toolBar As ToolBar = TryCast(PrintPreviewDialog1.Controls(0), ToolBar)
        If PDFirstLoad And toolBar IsNot Nothing Then
            toolBar.Buttons(0).Tag = -1
            ' Only clicks on the first button are forwarded; the other toolbar buttons keep the
            ' dialog's own behaviour.
            AddHandler toolBar.ButtonClick, Sub(s, a) If a.Button Is toolBar.Buttons(0) Then PrintDialog_Show(s, a)
            Dim ButtonPage As New Button With {.Text = getRMValue("String34"), .AutoSize = True, .Top = 2,
                .Left = toolBar.Controls.OfType(Of Button)().First().Right + 4}
            AddHandler ButtonPage.Click, AddressOf PageDialog_Show
            toolBar.Controls.Add(ButtonPage)
            PDFirstLoad = False
        End If
    End Sub

    Private Sub PageDialog_Show(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Replacing the document's default page settings makes them apply to both the redrawn
            ' preview and a later print.
            pd_PrintDoc.DefaultPageSettings = PageSetupDialog1.PageSettings
            ' The preview's pages are drawn again with the new settings.
            PrintPreviewDialog1.PrintPreviewControl.InvalidatePreview()
        End If
    End Sub

    Private Sub PrintDialog_Show(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Mono's preview leaves its own print controller on the document: print to the printer.
            pd_PrintDoc.PrintController = New StandardPrintController
            ' Prints with the settings chosen in PrintDialog1, which shares the document's
            ' PrinterSettings.
            pd_PrintDoc.Print()
        End If
    End Sub

    ''' <summary>
    ''' Draws the whole report in page units, hundredths of an inch by default. The header strip
    ''' spans y 10–45, the value table y 45–150, the chart y 150–770, and the device name sits at
    ''' 777. HasMorePages is never set, so each print yields one page.
    ''' </summary>
    Private Sub pd_PrintPage(sender As Object, ev As PrintPageEventArgs)
        Dim xl_StrStartZeit, xl_StrNennC, xl_StrNennWh, xl_StrKapazität, xl_StrEnergie, xl_StrMessZeit, xl_StrAVGU, xl_StrChemie, xl_StrNennU As String
        Dim Wert As String

        'Zurücksetzen dieser Variablen
        xl_StrStartZeit = clsDat.Discharge_StartTime
        xl_StrNennC = clsDat.Bat_NennC & " mAh (100%)"
        xl_StrNennWh = clsDat.Bat_NennWh & " Wh (100%)"
        xl_StrKapazität = clsDat.Mess_Capacity & " mAh (" & clsDat.Mess_CapacityPrz & "%)"
        xl_StrEnergie = FormatNumber(clsDat.Mess_Energy, 2) & " Wh" & " (" & clsDat.Mess_EnergyPrz & "%)"
        xl_StrMessZeit = clsDat.Mess_Time
        xl_StrAVGU = "Ø " & FormatNumber(clsDat.Mess_AVGU, 2) & " V"
        xl_StrChemie = clsDat.Bat_Chemistry
        xl_StrNennU = clsDat.Bat_NennU

        'Szene Panel 0
        Wert = clsDat.Discharge_CutOfU
        Dim xl_StrAPI As String = "APi  " & clsDat.Mess_API
        ' Pack charge voltage is the per-cell value times the cells in series, e.g. 4.2 × 3
        ' formats as "12.60 V".
        Dim xl_StrLadeU As String = FormatNumber(clsDat.Cell_ChargeU * clsDat.Cell_Seriell, 2) & " V"

        'Start Voltage
        Dim xl_StrStartU As String = FormatNumber(clsDat.Mess_StartU, 2) & " V"
        Dim xl_StrDevName As String = clsDat.Dev_Name

        'Schriftdefinition
        Dim fontArial10 As New System.Drawing.Font("Arial", 10)
        Dim fontArial10Bold As New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        Dim fontArial12Bold As New System.Drawing.Font("Arial", 12, FontStyle.Bold)
        Dim fontArial8 As New System.Drawing.Font("Arial", 8)
        Dim fontArial8Info As New System.Drawing.Font("Arial", 8)
        Dim fontArial9Bold As New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        Dim fontArial8Bold As New System.Drawing.Font("Arial", 8, FontStyle.Bold)
        Dim fontWingDings As New System.Drawing.Font("Wingdings", 38)

        'Chart define
        Dim Chartdraw As Chart
        ' Whichever chart is on screen is printed; if Chart1 is hidden, Chart2 is printed.
        If Chart1.Visible Then Chartdraw = Chart1 Else Chartdraw = Chart2

        'Überschrift
        ev.Graphics.DrawString(lblStatus.Text, fontArial10Bold, Brushes.Black, 160, 20)
        ev.Graphics.DrawString(xl_StrStartZeit, fontArial8Info, Brushes.DarkGray, 995, 24)

        'Chart
        Dim Koord_HorVert As Integer = 20
        Dim Seitenplatz As Integer = 150
        ' The chart's own size is replaced next by a fixed 1090×620. The chart then fills x
        ' 20–1110 and y 150–770, exactly inside the frame lines drawn below.
        Dim imageRectangle As New Rectangle(Koord_HorVert, Seitenplatz, Chartdraw.Size.Width, Chartdraw.Size.Height)
        imageRectangle.Width = 1090
        imageRectangle.Height = 620
        Chartdraw.Printing.PrintPaint(ev.Graphics, imageRectangle)

        'Rahmen
        DrawLinePoint_Hor(ev, Color.Black, 2, 10, 1110, 20) 'oben
        DrawLinePoint_Hor(ev, Color.Black, 2, 770, 1110, 20) 'unten
        ' For vertical lines the arguments are end y, start y and x: (…, 10, 770, 20) draws from
        ' (20,770) up to (20,10).
        DrawLinePoint_Vert(ev, Color.Black, 2, 10, 770, 20) 'links
        DrawLinePoint_Vert(ev, Color.Black, 2, 10, 770, 1110) 'rechts
        DrawLinePoint_Hor(ev, Color.Black, 1, 150, 1110, 20) 'Titelzeile nach unten

        'Erste Zeile
        DrawLinePoint_Vert(ev, Color.Black, 1, 10, 150, 150) 'rechts von Aktiv
        ev.Graphics.DrawString(getRMValue("lblResult_Resultcap"), fontArial8, Brushes.Black, 27, 25)

        ' Assigning to Short rounds the percentage. Up to 50 gives the first glyph, 51–70 the
        ' second, and anything else the third, including negatives and values over 70; e.g. 65 %
        ' gives the second.
        Dim Selector As Short = clsDat.Mess_EnergyPrz
        Select Case Selector
            Case 0 To 50
                ev.Graphics.DrawString("D", fontWingDings, Brushes.Black, 55, 65)
            Case 51 To 70
                ev.Graphics.DrawString("Ü", fontWingDings, Brushes.Black, 55, 65)
            Case Else
                ev.Graphics.DrawString("C", fontWingDings, Brushes.Black, 55, 65)
        End Select

        'Zentriert Outputfeld mit Objekt und Text
        Dim OK_Outputfeld_Ueberschrift As String = Get_Result(clsDat.Mess_EnergyPrz)
        ' A 150-wide box from x = 5 centres the text around x = 80. Its height is then cut to the
        ' measured text height, so the box holds one line.
        Dim Box_Überschrift As New Rectangle(5, 47, 150, 150)
        Dim size As SizeF = ev.Graphics.MeasureString(OK_Outputfeld_Ueberschrift, fontArial12Bold)

        Box_Überschrift.Height = size.Height
        Dim format As New StringFormat()
        format.Alignment = StringAlignment.Center
        ev.Graphics.DrawString(OK_Outputfeld_Ueberschrift, fontArial12Bold, Brushes.Black, Box_Überschrift, format)
        Dim OK_Ergebnisfeld_Ueberschrift As String = ""
        Box_Überschrift = New Rectangle(5, 125, 150, 133)
        size = ev.Graphics.MeasureString(OK_Ergebnisfeld_Ueberschrift, fontArial10Bold)
        Box_Überschrift.Height = size.Height
        format = New StringFormat()
        format.Alignment = StringAlignment.Center
        ev.Graphics.DrawString(xl_StrAPI, fontArial10Bold, Brushes.Black, Box_Überschrift, format)

        'Anzeige links + rechts
        DrawLinePoint_Hor(ev, Color.Black, 1, 45, 1110, 150) 'Unterkante Aktiv 
        ' A header divider at x = 970 from y 10 to 45; the start time is drawn to its right at x
        ' 995.
        DrawLinePoint_Vert(ev, Color.Black, 1, 10, 45, 970) 'OK
        DrawLinePoint_Hor(ev, Color.Black, 1, 66, 900, 150) 'Unterkante Aktiv 
        DrawLinePoint_Hor(ev, Color.Black, 1, 87, 900, 150) 'Unterkante Aktiv 
        DrawLinePoint_Hor(ev, Color.Black, 1, 107, 900, 150) 'Unterkante Aktiv 
        DrawLinePoint_Hor(ev, Color.Black, 1, 127, 900, 150) 'Unterkante Aktiv 

        ev.Graphics.DrawString(getRMValue("UcDisplayPanel2"), fontArial8, Brushes.Black, 155, 70)
        ev.Graphics.DrawString(getRMValue("UcDisplayPanel1"), fontArial8, Brushes.Black, 155, 91)
        ev.Graphics.DrawString(getRMValue("lblResult_NennUcap"), fontArial8, Brushes.Black, 155, 112)
        ev.Graphics.DrawString(getRMValue("lblResult_chemSyscap"), fontArial8, Brushes.Black, 155, 133)

        ' Column dividers at x 260, 370, 490, 660 and 900 each run from y 45 down to 150.
        DrawLinePoint_Vert(ev, Color.Black, 1, 150, 45, 260) 'rechts von Aktiv
        ev.Graphics.DrawString(getRMValue("String35"), fontArial8Bold, Brushes.Black, 265, 49)
        ev.Graphics.DrawString(xl_StrNennWh, fontArial8, Brushes.Black, 265, 70)
        ev.Graphics.DrawString(xl_StrNennC, fontArial8, Brushes.Black, 265, 91)
        ev.Graphics.DrawString(FormatNumber(clsDat.Bat_NennU, 2) & " V", fontArial8, Brushes.Black, 265, 112)
        ev.Graphics.DrawString(Get_ChemSysName(clsDat.Bat_Chemistry), fontArial8, Brushes.Black, 265, 133)

        '-------------------------------------------------------------------
        'Spalte 1
        DrawLinePoint_Vert(ev, Color.Black, 1, 150, 45, 370) 'rechts von Aktiv
        ev.Graphics.DrawString(getRMValue("String36"), fontArial8Bold, Brushes.Black, 375, 49)
        ev.Graphics.DrawString(xl_StrEnergie, fontArial8, Brushes.Black, 375, 70)
        ev.Graphics.DrawString(xl_StrKapazität, fontArial8, Brushes.Black, 375, 91)
        ev.Graphics.DrawString(xl_StrAVGU, fontArial8, Brushes.Black, 375, 112)

        '-------------------------------------------------------------------
        'Spalte 2
        DrawLinePoint_Vert(ev, Color.Black, 1, 150, 45, 490) 'rechts von Aktiv
        ev.Graphics.DrawString(getRMValue("UcDisplayPanel3"), fontArial8Bold, Brushes.Black, 495, 49)
        ev.Graphics.DrawString(xl_StrMessZeit & " sec.", fontArial8, Brushes.Black, 495, 70)
        ev.Graphics.DrawString("Ri: " & clsDat.Mess_Ri & " mOhm", fontArial8, Brushes.Black, 495, 91)
        ev.Graphics.DrawString(getRMValue("lblResult_AVGCcap") & ": " & FormatNumber(clsDat.Mess_AVGC, 2) & " A", fontArial8, Brushes.Black, 495, 112)
        ev.Graphics.DrawString(getRMValue("String37") & ": " & clsDat.Mess_CurrentRatio & " C", fontArial8, Brushes.Black, 495, 133)

        '-------------------------------------------------------------------
        'Spalte 3
        DrawLinePoint_Vert(ev, Color.Black, 1, 150, 45, 660) 'rechts von Säule 2
        ev.Graphics.DrawString(getRMValue("String38"), fontArial8, Brushes.Black, 665, 49)

        ' In this column, labels start at x 665 and their values at x 830.
        ev.Graphics.DrawString(xl_StrLadeU, fontArial8, Brushes.Black, 830, 49)

        ev.Graphics.DrawString(getRMValue("lblResult_StartUcap"), fontArial8, Brushes.Black, 665, 70)
        ev.Graphics.DrawString(FormatNumber(clsDat.Mess_StartU, 2) & " V", fontArial8, Brushes.Black, 830, 70)

        ev.Graphics.DrawString(getRMValue("String41"), fontArial8, Brushes.Black, 665, 91)
        ' Pack cut-off voltage is the per-cell cut-off times the cells in series.
        ev.Graphics.DrawString(FormatNumber(clsDat.Cell_CutOfU * clsDat.Cell_Seriell, 2) & " V", fontArial8, Brushes.Black, 830, 91)

        ev.Graphics.DrawString(getRMValue("String40"), fontArial8, Brushes.Black, 665, 110)
        ev.Graphics.DrawString(FormatNumber(clsDat.Mess_CutOffVoltage, 2) & " V", fontArial8, Brushes.Black, 830, 110)

        ev.Graphics.DrawString(getRMValue("String39"), fontArial8, Brushes.Black, 665, 131)
        ev.Graphics.DrawString(FormatNumber(clsDat.Mess_EofOffVoltage, 2) & " V", fontArial8, Brushes.Black, 830, 131)

        ' The area from x 900 to the frame at 1110 is reserved for the logo, address or info text.
        DrawLinePoint_Vert(ev, Color.Black, 1, 150, 45, 900) 'rechts >> LOGO
        ev.Graphics.DrawString(xl_StrDevName, fontArial8Info, Brushes.Gray, 23, 777)

        'Anzeigeart Logo
        Dim LogoType As Short = CShort(GetSetting(Application.ProductName, "LOGO", "RadioStatus", CStr(0)))
        Select Case LogoType
            Case 0
                'Nutze kein Logo
                Exit Select
            Case 1
                ' A relative default path such as "logo.png" is resolved against the process's
                ' current directory.
                Dim xl_StrBildname As String = GetSetting(Application.ProductName, "LOGO", "Pfad", "logo.png")
                If IO.File.Exists(xl_StrBildname) Then
                    Dim img As System.Drawing.Image = System.Drawing.Bitmap.FromFile(xl_StrBildname)
                    Dim logoRectFLoat As RectangleF = RectangleF.Empty
                    logoRectFLoat.X = 900
                    logoRectFLoat.Y = 45
                    logoRectFLoat.Width = img.Width
                    logoRectFLoat.Height = img.Height
                    ' The destination rectangle uses the image's pixel width and height as page
                    ' units. The image is not scaled, so a large one extends past the 210-unit
                    ' space right of x 900.
                    ev.Graphics.DrawImage(img, System.Drawing.Rectangle.Round(logoRectFLoat), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel)
                    'Ressourcen freigeben (Hintergrundlogo)
                    img.Dispose()
                End If
                Exit Select
            Case 2
                Dim xl_AW_String As String = GetSetting(Application.ProductName, "LOGO", "Adress", "Beispiel Batterien AG" & vbCrLf & "Musterweg 1" & vbCrLf & "00000 Musterstadt")
                ev.Graphics.DrawString(xl_AW_String, fontArial8, Brushes.Black, 907, 52)
                Exit Select
            Case Else
                ' Only non-empty fields add a line. DrawString with a point does not wrap or clip,
                ' so long entries can run past the frame.
                Dim TxT As New Text.StringBuilder
                If clsDat.Opt_AkkuName <> "" Then TxT.AppendLine("Name: " & clsDat.Opt_AkkuName)
                If clsDat.Opt_ArtNr <> "" Then TxT.AppendLine("Item No.: " & clsDat.Opt_ArtNr)
                If clsDat.Opt_Hersteller <> "" Then TxT.AppendLine("Manufacturer: " & clsDat.Opt_Hersteller)
                If clsDat.Opt_Kunde <> "" Then TxT.AppendLine("Customer: " & clsDat.Opt_Kunde)
                If clsDat.Opt_RefNr <> "" Then TxT.AppendLine("Reference: " & clsDat.Opt_RefNr)
                If clsDat.Opt_Tester <> "" Then TxT.AppendLine("Inspector: " & clsDat.Opt_Tester)
                If clsDat.Opt_Projekt <> "" Then TxT.AppendLine("Project No. " & clsDat.Opt_Projekt)
                If clsDat.Opt_Infos <> "" Then TxT.AppendLine("-> " & clsDat.Opt_Infos)
                ev.Graphics.DrawString(TxT.ToString, fontArial8Info, Brushes.Black, 905, 50)
        End Select
        ' Fonts are created anew for every page and are released here once the page is drawn.
        For Each fnt As Font In {fontArial10, fontArial10Bold, fontArial8, fontArial8Info, fontArial12Bold, fontArial9Bold, fontArial8Bold, fontWingDings}
            fnt.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' Despite its name, Länge is the end x coordinate, not a length. A new pen is made and
    ''' disposed on each call.
    ''' </summary>
    Private Sub DrawLinePoint_Hor(e As PrintPageEventArgs, Farbe As Color, LineSize As Short, Position_Von_Oben As Integer, Länge As Integer, Position_Von_Links As Integer)
        Dim CLine = New Pen(Farbe, LineSize)
        Dim CRahmen1 As New Point(Position_Von_Links, Position_Von_Oben)
        Dim CRahmen2 As New Point(Länge, Position_Von_Oben)
        e.Graphics.DrawLine(CLine, CRahmen1, CRahmen2)
        CLine.Dispose()
    End Sub

    ''' <summary>
    ''' Höhe is the end y coordinate and Position_Von_Oben the start y, so the line can run upward.
    ''' </summary>
    Private Sub DrawLinePoint_Vert(e As PrintPageEventArgs, Farbe As Color, LineSize As Short, Höhe As Integer, Position_Von_Oben As Integer, Position_Von_Links As Integer)
        Dim CLine = New Pen(Farbe, LineSize)
        Dim CRahmen1 As New Point(Position_Von_Links, Position_Von_Oben)
        Dim CRahmen2 As New Point(Position_Von_Links, Höhe)
        e.Graphics.DrawLine(CLine, CRahmen1, CRahmen2)
        CLine.Dispose()
    End Sub
#End Region


    Private Sub lblCompare_Click(sender As Object, e As EventArgs) Handles lblCompare.Click
        OpenFileDialog1.Filter = "ad60 File|*.ad60"
        ' Clearing FileName stops the previously opened name from being suggested.
        OpenFileDialog1.FileName = ""
        'Hole das Verzeichnis und füge es dem Pfad als Vorschlag hinzu
        Dim Startpfad As String = GetSetting(Application.ProductName, "LAST", "LOADPATH", "")

        ' The last load folder is suggested only if it still exists; the empty default fails this
        ' check.
        If My.Computer.FileSystem.DirectoryExists(Startpfad) Then OpenFileDialog1.InitialDirectory = Startpfad
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A wait cursor is shown while the comparison file loads, then the default cursor is
            ' restored.
            Cursor = Cursors.WaitCursor
            Load_Compare_battery(OpenFileDialog1.FileName, False)

            Cursor = Cursors.Default
        End If
    End Sub

End Class
