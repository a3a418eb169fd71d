Imports System.IO
Imports System.Reflection

' The data files shipped beside the program (issue 9): the step table (J6) and a colour scheme
' (J23); and the archive the file-system mode writes (J25).
Public Class DataFileTests
    ''' <summary>
    ''' The test reaches private handlers, methods and fields through reflection, so lookups need
    ''' NonPublic together with Instance.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ' The settings key the program's own calls use (Mono names it after the calling assembly).
    Private ReadOnly App As String = GetType(frmMain).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product

    ''' <summary>
    ''' Each row's cell values are joined with "|" so a whole row compares as one string. The grid's
    ''' trailing new row is left out.
    ''' </summary>
    Private Function Cells(u As ucStep3) As String()
        Return u.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow) _
            .Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray()
    End Function

    ' Writes favourite "0", whose step file is the shipped table (children 13 and 15: custom, step
    ' file), and returns the favourites file.
    Friend Shared Function ShippedTableFavourite() As String
        ' The file is written next to the assembly that holds ucStep3, and the calling test
        ' deletes it.
        Dim fav As String = Path.Combine(Path.GetDirectoryName(GetType(ucStep3).Assembly.Location), "myAD60Fav.xml")
        ' This builds sixteen children, c0 to c15. c13 is "1", c15 is the path of the shipped step
        ' table, and all others are "0", e.g. "<c13>1</c13>".
        Dim kids = Enumerable.Range(0, 16).Select(Function(i) $"<c{i}>{If(i = 13, "1", If(i = 15, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "step-ri0.xml"), "0"))}</c{i}>")
        ' The doubled quotes are literal quote marks: a0–a2 are empty, a3 is "1" and a4 is "3".
        File.WriteAllText(fav, $"<Favs><Fav a0="""" a1="""" a2="""" a3=""1"" a4=""3"">{String.Concat(kids)}</Fav></Favs>")
        Return fav
    End Function

    <Fact>
    Public Sub StepGrid_LoadsShippedTable_DuplicatesAndDeletesSteps()
        Dim fav As String = ShippedTableFavourite()
        Dim host As New Form, u As New ucStep3
        host.Controls.Add(u)
        ' Showing the host creates the control's handle and raises its Load before the favourite
        ' is loaded.
        host.Show()
        Try
            u.Load_Favorit("0")
            Assert.Equal({"Stufe", "Sekunden", "Strom (mA)", "mAh", "CutOff V"}, u.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
            ' Row 1 runs 3600 s at 1000 mA, which is 1000 mAh, with a 3 V cut-off.
            Assert.Equal({"0|0|0|0|0", "1|3600|1000|1000|3"}, Cells(u))
            ' The labels follow from row 1: 3600 s reads as 01:00:00.
            Assert.Equal("01:00:00", u.lblVal_DischargeTime.Text)
            Assert.Equal("1000 mA", u.lblVal_mAh.Text)

            ' Duplicate appends the current row to the table; delete removes the current row's data.
            u.DataGridView1.CurrentCell = u.DataGridView1.Rows(1).Cells(1)
            ' The handlers are private, so they are invoked directly with a null sender. Only the
            ' stage number of the copy differs from row 1.
            GetType(ucStep3).GetMethod("StufenDuplizierenToolStripMenuItem_Click", Flags).Invoke(u, {Nothing, EventArgs.Empty})
            Assert.Equal({"0|0|0|0|0", "1|3600|1000|1000|3", "3|3600|1000|1000|3"}, Cells(u))
            u.DataGridView1.CurrentCell = u.DataGridView1.Rows(0).Cells(1)
            GetType(ucStep3).GetMethod("StufeLöschenToolStripMenuItem_Click", Flags).Invoke(u, {Nothing, EventArgs.Empty})
            ' The deletion is checked on the private DataSet behind the grid, not on the grid
            ' rows.
            Dim ds2 As DataSet = GetType(ucStep3).GetField("ds2", Flags).GetValue(u)
            Assert.Equal(2, ds2.Tables(0).Rows.Count)
        Finally
            host.Dispose()
            File.Delete(fav)
        End Try

        ' The standard profile's file keeps every stage, its first one too.
        Dim standard As String = Path.Combine(Application.StartupPath, "steps-standard.xml")
        ' The current value is kept so the Finally block can put it back.
        Dim was As String = GetSetting(App, "SETUP", "StandardProfile", "0")
        SaveSetting(App, "SETUP", "StandardProfile", "1")
        ' True overwrites any existing standard file, so the control reads exactly the shipped
        ' table.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "step-ri0.xml"), standard, True)
        Dim host2 As New Form, s As New ucStep3
        host2.Controls.Add(s)
        Try
            ' The control is shown only after being added, and the standard profile is loaded
            ' without any favourite call.
            host2.Show()
            Assert.Equal({"0|0|0|0|0", "1|3600|1000|1000|3"}, Cells(s))
        Finally
            host2.Dispose()
            File.Delete(standard)
            SaveSetting(App, "SETUP", "StandardProfile", was)
        End Try
    End Sub

    <Fact>
    Public Sub ColorScheme_ShippedFormatLoads_AndIsKeptForTheNextStart()
        ' The previous LAST/COLORS value is kept for restoring after the test.
        Dim scheme As String = Path.GetTempFileName(), last As String = GetSetting(App, "LAST", "COLORS", "")
        ' Changing one colour in the shipped scheme makes the loaded value distinguishable from
        ' the default.
        File.WriteAllText(scheme, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Color Schema", "Standard.xml")).Replace("#086543", "#123456"))
        Try
            Using m As New frmMain
                GetType(frmMain).GetMethod("LoadColorSchema", Flags).Invoke(m, {scheme})
                ' ToArgb compares only the colour value, not how each Color was created.
                Assert.Equal(ColorTranslator.FromHtml("#123456").ToArgb(), Farbschema.FormMenueCol.ToArgb())
                Assert.Equal(Farbschema.FormMenueCol, m.Panel8.BackColor)
                Assert.Equal(scheme, GetSetting(App, "LAST", "COLORS"))
            End Using
        Finally
            SaveSetting(App, "LAST", "COLORS", last)
            ' Farbschema is shared, so it is reset to a fresh ClassColors for the tests that
            ' follow.
            Farbschema = New ClassColors
            File.Delete(scheme)
        End Try
    End Sub

    <Fact>
    Public Sub AutoArchive_FileSystem_WritesYearMonthFolderAndIndex()
        ' A new GUID folder keeps the archive apart from earlier runs.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Dim mode As String = GetSetting(App, "SETUP", "cboArchiving", "0"), dir As String = GetSetting(App, "ARCHIVE", "Pfad", "")
        Directory.CreateDirectory(folder)
        ' Mode "1" selects archiving to the file system, into the folder set on the next line.
        SaveSetting(App, "SETUP", "cboArchiving", "1")
        SaveSetting(App, "ARCHIVE", "Pfad", folder)
        Try
            Using m As New frmMain
                ' Two measurements, one with an empty reference and one whose reference contains
                ' "/", must both be archived.
                For Each ref In {"", "A/1"}
                    m.clsDat = New ClassData With {.ID_GUID = Guid.NewGuid().ToString(), .Opt_RefNr = ref, .Mess_Series = "0;12;0"}
                    GetType(frmMain).GetMethod("Check_Autoarchivierung", Flags).Invoke(m, Nothing)
                Next
            End Using
            ' CStr leaves the month unpadded, e.g. May gives "5".
            Dim month As String = Path.Combine(folder, getRMValue("String45"), CStr(Today.Year), CStr(Today.Month))
            Assert.Equal(2, Directory.GetFiles(month, "*.ad60").Length)
            ' index.xml is expected to hold one Mess element per archived measurement.
            Assert.Equal(2, XElement.Load(Path.Combine(folder, "index.xml")).Elements("Mess").Count())
        Finally
            SaveSetting(App, "SETUP", "cboArchiving", mode)
            SaveSetting(App, "ARCHIVE", "Pfad", dir)
            ' True deletes recursively, including the year and month folders and index.xml.
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class
