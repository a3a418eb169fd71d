''' <summary>
''' Lets the user pick a serial port, query the device on it, and copy its ratings, battery voltage,
''' serial number, OS version and name into fN.frmM.clsDat before moving on to step 2. btnTest_Click
''' opens the port and sends the first command. From then on, myComPort_DataReceived runs a chain in
''' which each complete reply triggers the next command, until the name reply closes the port and
''' enables btnNext. Replies arrive off the UI thread, so every label and progress update goes
''' through the Set helpers, which re-invoke themselves on the control's thread. Timer1 and
''' isConnected together form a timeout for the first answer.
''' </summary>
Public Class ucStep1
    ''' <summary>
    ''' Buffers partial serial input across DataReceived events until a whole reply is present; it
    ''' is cleared before each test and after each handled reply.
    ''' </summary>
    Private Echo As String = ""
    Public fN As frmNew
    ''' <summary>
    ''' Set only when the device answers the first command; Timer1_Tick reads it to decide whether
    ''' the test timed out.
    ''' </summary>
    Private isConnected As Boolean = False
    Private startUpDate As String = ""

#Region "update Text CrossThread"
    Delegate Sub SetTextCallback(ByVal [text] As String)
    Delegate Sub SetIntCallback(ByVal [value] As Integer)
    Delegate Sub SetBooleanCallback(ByVal [bol] As Boolean)
#End Region

    Private Sub cboCOM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCOM.SelectedIndexChanged
        ResetFields()
    End Sub

#Region "Fields"
    ''' <summary>
    ''' Clears both the labels and the device data in clsDat, so a port change or failed test leaves
    ''' no values from an earlier device behind. With On Error Resume Next a failing assignment is
    ''' skipped and the rest still run. btnNext stays disabled until a full test succeeds again.
    ''' </summary>
    Private Sub ResetFields()
        On Error Resume Next
        lblDeviceName.Text = ""
        lblAmpere.Text = ""
        lblWatt.Text = ""
        lblVoltage.Text = ""
        lblOk.Text = ""
        lblSN.Text = ""

        lblBattVoltage.Text = ""
        ' btnNext_Click converts this Tag with CDbl, so it is reset to a number rather than left
        ' empty.
        lblBattVoltage.Tag = 0

        lblOS.Text = ""
        lblOS.Tag = 0

        fN.frmM.clsDat.Dev_SerialNo = ""
        fN.frmM.clsDat.Dev_Name = ""
        fN.frmM.clsDat.Dev_MaxWatt = 0
        fN.frmM.clsDat.Dev_MaxVolt = 0
        fN.frmM.clsDat.Dev_MaxCurrent = 0
        fN.frmM.clsDat.Dev_ComPort = ""
        fN.frmM.clsDat.Dev_OSversion = 0

        isConnected = False
        btnNext.Enabled = False
    End Sub
#End Region

#Region "control System"
    Private Sub lblSys_Click(sender As Object, e As EventArgs) Handles lblSys.Click
        Try
            Process.Start("c:\windows\system32\devmgmt.msc")
        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
#End Region

#Region "Control Load"
    Private Sub ucStep1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Load_FarbSchema()
            lblOk.Text = ""

            ' The shortcut label is only offered when the Device Manager console file exists.
            If IO.File.Exists("c:\windows\system32\devmgmt.msc") = False Then
                lblSys.Enabled = False
            End If

            btnNext.Enabled = False
            'serielle Coms einlesen und in combo zuweisen
            For Each s As String In My.Computer.Ports.SerialPortNames
                cboCOM.Items.Add(s)
            Next
            ' Restores the port index saved by Set_ControlsOnOff, defaulting to 1. If fewer ports
            ' exist the assignment throws and the empty Catch leaves no selection. Setting
            ' SelectedIndex also fires cboCOM_SelectedIndexChanged and so ResetFields.
            cboCOM.SelectedIndex = GetSetting(Application.ProductName, "SETUP", "PORT", 1)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "load FarbSchema"
    Private Sub Load_FarbSchema()
        On Error Resume Next
        Me.BackColor = Farbschema.FormPanelMainCol

        btnNext.BackColor = Farbschema.ButtonBgColNext
        btnNext.ForeColor = Farbschema.ButtonTextColNext
        btnTest.BackColor = Farbschema.ButtonBgColNext
        btnTest.ForeColor = Farbschema.ButtonTextColNext

        lblH1.ForeColor = Farbschema.FontCaptionCol

        Label1.ForeColor = Farbschema.FontValueCol
        Label2.ForeColor = Farbschema.FontValueCol
        Label4.ForeColor = Farbschema.FontValueCol
        Label5.ForeColor = Farbschema.FontValueCol
        Label6.ForeColor = Farbschema.FontValueCol

        lblAmpere.ForeColor = Farbschema.FontValueCol
        lblVoltage.ForeColor = Farbschema.FontValueCol
        lblWatt.ForeColor = Farbschema.FontValueCol
        lblSys.ForeColor = Farbschema.FontValueCol

        lblOk.ForeColor = Farbschema.FontValueCol

        lblSN.ForeColor = Farbschema.FontCaptionCol
        lblDeviceName.ForeColor = Farbschema.FontCaptionCol

        lblBattVoltage.ForeColor = Farbschema.FontValueCol

        lblOS.ForeColor = Farbschema.FontCaptionCol

        cboCOM.BackColor = Farbschema.txtBoxBgCol
        cboCOM.ForeColor = Farbschema.txtBoxFontCol
    End Sub
#End Region

#Region "next Step 2"
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        On Error Resume Next

        ' The Tag holds the formatted open voltage from SetText_OpenVoltage, e.g. "12.60", or 0
        ' after a reset; the port is taken from the combo text here, not during the test.
        fN.frmM.clsDat.Mess_StartU = CDbl(lblBattVoltage.Tag)
        fN.frmM.clsDat.Dev_ComPort = cboCOM.Text
        fN.Load_Step2(True)
    End Sub
#End Region

#Region "TestCom"
    ''' <summary>
    ''' Acts once per test as a timeout: it disables itself, and if the device never sent its first
    ''' reply, the port is closed, the fields cleared and lblOk shows "r".
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        If isConnected = False Then
            If SerialPort1.IsOpen Then SerialPort1.Close()
            ResetFields()
            SetText_lblOK("r")
        End If
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Try
            Cursor = Cursors.WaitCursor
            isConnected = False
            Echo = ""
            ResetFields()
            ProgressBar1.Value = 0

            ' The timer starts before the port opens, so a port that opens but never answers still
            ' ends in the Timer1_Tick timeout path.
            Timer1.Enabled = True

            Set_ControlsOnOff(False)
            Set_ProgresbarVisibile(True)

            Set_ProgressbarValue(1)

            SetText_lblOK("")
            If SerialPort1.IsOpen Then SerialPort1.Close()
            SerialPort1.PortName = cboCOM.Text
            SerialPort1.BaudRate = BaudRate
            SerialPort1.ReadTimeout = PortTimeOut
            SerialPort1.WriteTimeout = PortTimeOut
            SerialPort1.Open()

            ' Only the first command is sent here; each later command is sent from
            ' myComPort_DataReceived as the previous reply arrives. A failure opening or writing
            ' lands in the Catch, which restores the idle state at once.
            SerialPort1.Write("M@99900000~")

            Cursor = Cursors.Default
        Catch ex As Exception
            If SerialPort1.IsOpen Then SerialPort1.Close()
            ResetFields()
            SetText_lblOK("r")
            Set_ProgresbarVisibile(False)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each event appends the bytes that arrived to Echo. A reply is only handled once the buffer
    ''' is exactly "?" or starts with "M" and ends with "~"; otherwise it waits for more data. The
    ''' reply prefix picks the next command, giving the order 999, 200, 001, 201, 220, then either
    ''' 231 (and possibly 914) or straight to 202.
    ''' </summary>
    Private Sub myComPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Echo &= SerialPort1.ReadExisting

        ' This answer to the first command sets isConnected, which keeps Timer1_Tick from treating
        ' the test as timed out.
        If Echo = "?" Then
            Echo = ""
            SetText_lblOK("a")
            SerialPort1.Write("M@20000000~")
            isConnected = True
            Set_ProgressbarValue(2)
        ElseIf Echo.StartsWith("M") And Echo.EndsWith("~") Then
            Dim s As String = Echo
            Echo = ""

            If s.StartsWith("M@200") Then
                Set_ProgressbarValue(3)
                ' Fixed five-character fields follow the five-character prefix: "M@200  300   60
                ' 10~" yields watt "300", volt "60" and current "10" after trimming.
                Dim w As String = Trim(s.Substring(5, 5))
                Dim v As String = Trim(s.Substring(10, 5))
                Dim i As String = Trim(s.Substring(15, 5))
                SetText_MaxStrom(i)
                SetText_MaxVolt(v)
                SetText_MaxWatt(w)

                SerialPort1.Write("M@00100000~")

            ElseIf s.StartsWith("M@001") Then
                Set_ProgressbarValue(4)
                Dim u As String

                ' An 11-character reply carries five digits, e.g. "M@00112600~" gives 12600,
                ' divided by 1000 to 12.6 and shown as "12.60". Longer replies are read as seven
                ' characters from index 5.
                If s.Length = 11 Then
                    u = Trim(s.Substring(5, 5))
                Else
                    u = Trim(s.Substring(5, 7))
                End If

                Dim Batt As Double = Int(u) / 1000

                SetText_OpenVoltage(FormatNumber(Batt, 2))

                SerialPort1.Write("M@20100000~")

            ElseIf s.StartsWith("M@201") Then
                Set_ProgressbarValue(5)
                Dim sn As String
                ' The serial number is whatever lies between the prefix and "~".
                sn = Replace(s, "~", "")
                sn = Replace(sn, "M@201", "")
                SetText_SN(sn)

                SerialPort1.Write("M@22000000~")

            ElseIf s.StartsWith("M@220") Then
                Set_ProgressbarValue(6)
                Dim Os As String
                Os = Replace(s, "~", "")
                Os = Replace(Os, "M@220", "")
                ' SetText_OS gets the text before V and spaces are stripped below.
                SetText_OS(Os)
                Os = Replace(Os, "V", "")
                Os = Replace(Os, " ", "")
                ' Turning the dot into the culture's decimal separator lets the version parse in
                ' any culture. A non-numeric version leaves OsD at 0 and takes the older path.
                Os = Replace(Os, ".", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                Dim OsD As Double = 0
                If IsNumeric(Os) Then OsD = CDbl(Os)


                ' Example: "7.47" parses to 7.47 and takes the M@231 branch, while "7.46" goes
                ' straight to the M@202 name request.
                If OsD >= 7.47 Then
                    SerialPort1.Write("M@23100000~")
                Else
                    SerialPort1.Write("M@20200000~")
                End If

            ElseIf s.StartsWith("M@231") Then
                Set_ProgressbarValue(7)

                ' If the text after the prefix is not a date, today's date as day.month.year,
                ' padded to 16 characters, is sent, then the M@914 command, each followed by a
                ' half-second pause. The M@914 reply then leads to the name request; a valid date
                ' skips straight to it.
                If IsDate(Replace(Replace(Replace(s, "~", ""), "M@231", ""), "M@231", " ")) = False Then
                    Dim dat As String = Date.Today.Day & "." & Date.Today.Month & "." & Date.Today.Year
                    SerialPort1.Write("M@23000000" & dat.PadRight(16, " ") & "~")
                    Threading.Thread.Sleep(500)


                    SerialPort1.Write("M@91400000~")
                    Threading.Thread.Sleep(500)
                Else
                    SerialPort1.Write("M@20200000~")
                End If

            ElseIf s.StartsWith("M@914") Then
                Set_ProgressbarValue(8)
                SerialPort1.Write("M@20200000~")

            ElseIf s.StartsWith("M@202") Then
                ' The name reply ends the chain: btnNext is enabled (which also saves the port),
                ' the port is closed and the progress bar hidden.
                Set_ProgressbarValue(9)
                Dim nam As String
                nam = Replace(s, "~", "")
                nam = Replace(nam, "M@202", "")
                SetText_Name(nam)

                Set_ControlsOnOff(True)
                If SerialPort1.IsOpen Then
                    SerialPort1.Close()
                    Set_ProgressbarValue(10)
                    Set_ProgresbarVisibile(False)
                    Set_ProgressbarValue(0)
                End If

            End If
        End If
    End Sub
#End Region

#Region "SetText crossthread"

    ''' <summary>
    ''' Each call on the UI thread advances the bar by one step, stopping at Maximum.
    ''' </summary>
    Private Sub Set_ProgressbarValue(i As Integer)
        If Me.ProgressBar1.InvokeRequired Then
            Dim d As New SetIntCallback(AddressOf Set_ProgressbarValue)
            Me.Invoke(d, New Object() {(i)})
        Else
            If ProgressBar1.Value < ProgressBar1.Maximum Then
                Me.ProgressBar1.Value += 1
                Me.ProgressBar1.Refresh()
            End If

        End If
    End Sub

    ''' <summary>
    ''' The Tag keeps the bare formatted number without " V" so btnNext_Click can convert it.
    ''' </summary>
    Private Sub SetText_OpenVoltage(ByVal [text] As String)
        If lblBattVoltage.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_OpenVoltage)
            Me.Invoke(d, New Object() {(text)})
        Else
            lblBattVoltage.Text = text & " V"
            lblBattVoltage.Tag = text
        End If
    End Sub

    Private Sub SetText_MaxStrom(ByVal [text] As String)
        If lblAmpere.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_MaxStrom)
            Me.Invoke(d, New Object() {(text)})
        Else
            lblAmpere.Text = text & " Ampere"
            ' Int turns the trimmed field into a whole number for clsDat.
            fN.frmM.clsDat.Dev_MaxCurrent = Int(text)
        End If
    End Sub

    Private Sub SetText_MaxWatt(ByVal [text] As String)
        If lblWatt.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_MaxWatt)
            Me.Invoke(d, New Object() {(text)})
        Else
            lblWatt.Text = text & " Watt"
            fN.frmM.clsDat.Dev_MaxWatt = Int(text)
        End If
    End Sub

    Private Sub SetText_MaxVolt(ByVal [text] As String)
        If lblVoltage.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_MaxVolt)
            Me.Invoke(d, New Object() {(text)})
        Else
            lblVoltage.Text = text & " Volt"
            fN.frmM.clsDat.Dev_MaxVolt = Int(text)
        End If
    End Sub

    ''' <summary>
    ''' Only "a" is coloured with IcoColHoch; any other text, including "r" and "", gets
    ''' IcoColRunter.
    ''' </summary>
    Private Sub SetText_lblOK(ByVal [text] As String)
        If lblOk.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_lblOK)
            Me.Invoke(d, New Object() {(text)})
        Else
            If text = "a" Then
                lblOk.ForeColor = Farbschema.IcoColHoch
            Else
                lblOk.ForeColor = Farbschema.IcoColRunter
            End If

            lblOk.Text = text
        End If
    End Sub

    Private Sub SetText_SN(ByVal [text] As String)
        If lblSN.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_SN)
            Me.Invoke(d, New Object() {(text)})
        Else
            lblSN.Text = "SN: " & text
            fN.frmM.clsDat.Dev_SerialNo = text
        End If
    End Sub

    Private Sub SetText_Name(ByVal [text] As String)
        If lblDeviceName.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_Name)
            Me.Invoke(d, New Object() {(text)})
        Else
            lblDeviceName.Text = "Device: " & text
            fN.frmM.clsDat.Dev_Name = text
        End If
    End Sub

    ''' <summary>
    ''' Produces two numeric forms. AD60_OS gets the version as a Double after B, A, V and C are
    ''' stripped, falling back to 1. lblOS.Tag and Dev_OSversion get the text with dots removed,
    ''' e.g. "7.47" becomes "747", also falling back to 1 when not numeric.
    ''' </summary>
    Private Sub SetText_OS(ByVal [text] As String)
        If lblOS.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_OS)
            Me.Invoke(d, New Object() {(text)})
        Else
            Dim s As String = Replace(text, "B", "")
            s = Replace(s, "A", "")
            s = Replace(s, "V", "")
            s = Replace(s, ".", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            s = Replace(s, "C", "")


            If IsNumeric(s) Then
                AD60_OS = CDbl(s)
            Else
                AD60_OS = 1
            End If

            lblOS.Text = "OS: " & text
            lblOS.Tag = Replace(text, ".", "")
            If IsNumeric(lblOS.Tag) = False Then lblOS.Tag = 1
            fN.frmM.clsDat.Dev_OSversion = lblOS.Tag
        End If
    End Sub


    ''' <summary>
    ''' Only the successful end of the chain passes True, and only then is cboCOM.SelectedIndex
    ''' stored under SETUP/PORT for ucStep1_Load to read back.
    ''' </summary>
    Private Sub Set_ControlsOnOff(ByVal [bol] As Boolean)
        If Me.btnNext.InvokeRequired Then
            Dim d As New SetBooleanCallback(AddressOf Set_ControlsOnOff)
            Me.Invoke(d, New Object() {(bol)})
        Else
            Me.btnNext.Enabled = bol
            btnNext.Refresh()

            'save selected ComPort
            If bol Then SaveSetting(Application.ProductName, "SETUP", "PORT", cboCOM.SelectedIndex)

        End If
    End Sub

    Private Sub Set_ProgresbarVisibile(ByVal [bol] As Boolean)
        If Me.ProgressBar1.InvokeRequired Then
            Dim d As New SetBooleanCallback(AddressOf Set_ProgresbarVisibile)
            Me.Invoke(d, New Object() {(bol)})
        Else
            Me.ProgressBar1.Visible = bol
        End If
    End Sub

#End Region
End Class
