Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading

' The main window (J1) and the number format box (J24).
Public Class MainFormTests

    <Fact>
    Public Sub Start_LoadsWindowWithMenuTextsAndCulture()
        Dim app As String = GetType(frmMain).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product
        ' The previous value, with "0" when the key is absent; Finally writes it back, so an
        ' absent key ends the test stored as "0".
        Dim noLogo As String = GetSetting(app, "LOGO", "chkOhneLogo", "0")
        ' set up without a logo: the rest of the start still runs
        SaveSetting(app, "LOGO", "chkOhneLogo", "1")
        Try
            Using f As New frmMain
                f.Show()
                Application.DoEvents()
                ' Every one of these menu labels must have a text once the window has loaded, even
                ' without a logo.
                For Each l As Label In {f.lblNew, f.lblOpen, f.lblStartStop, f.lblChangeChart, f.lblChangeCurrent, f.lblChartSeries,
                                        f.lblViewStepProgress, f.lblCompare, f.lblSave, f.lblPrint, f.lblPrintControl, f.lblSetup,
                                        f.lblLanguange, f.lblLoadColor, f.lblEditData, f.lblLegend, f.lblDebug}
                    Assert.NotEqual("", l.Text)
                Next
                ' The language label shows the name of the current culture.
                Assert.Equal(CultureInfo.CurrentCulture.Name, f.lblBottom_Lang.Text)
                Assert.Equal(2, f.ComboBox1.Items.Count)
                Assert.StartsWith("AD60 App V", f.Text)
                ' each value under its caption
                Assert.Equal({f.lblCapt_StartVoltage.Left, f.lblCapt_Current.Left}, {f.lblVal_StartVoltage.Left, f.lblVal_Current.Left})
            End Using
        Finally
            SaveSetting(app, "LOGO", "chkOhneLogo", noLogo)
        End Try
    End Sub

    <Fact>
    Public Sub NumberFormatBox_SwitchesCulture()
        ' Choosing an entry in ComboBox1 changes the thread's culture, which would otherwise carry
        ' over into later tests on the same thread.
        Dim before As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Using f As New frmMain
                ' Entry 0 selects de-DE and entry 1 selects en-US.
                f.ComboBox1.SelectedIndex = 0
                Assert.Equal("de-DE", Thread.CurrentThread.CurrentCulture.Name)
                f.ComboBox1.SelectedIndex = 1
                Assert.Equal("en-US", Thread.CurrentThread.CurrentCulture.Name)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = before
        End Try
    End Sub
End Class
