' Windows Forms under Mono is not thread-safe: test classes that create forms crash the test host
' when xunit runs them side by side, so the suite runs one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The dialogs' layout resources (issue 7): setup (J22), change current (J13) and compare (J21).
Public Class DialogTests

    <Fact>
    Public Sub Dialogs_LoadWithTheirResources_SetupListsArchiveModes()
        Using m As New frmMain, s As New frmSetup, c As New frmChangeCurrent, k As New frmCompare
            s.f = m : k.f = m
            For Each f As Form In {s, c, k}
                f.Show()
                Application.DoEvents()
                Assert.NotEqual("", f.Text)
            Next
            Assert.Equal({"Off", "File system", "Database"}, s.cboArchiving.Items.Cast(Of String)())
            Assert.Equal("Report / logo", s.TabControl1.TabPages(2).Text)
            Assert.Equal(9, k.ListView1.Columns.Count)
            Assert.Equal("Send", c.btnSend.Text)
        End Using
    End Sub
End Class
