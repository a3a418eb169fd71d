' Shows the measurements being compared as rows in a ListView, with one row per chart curve. Each
' row carries its colour, the values passed in, and the chart series index in its Tag. The
' first-column ID is also used as the series name in the owning form's chart. The f field must be
' set before rows are deleted or the form closes, because both act on f.Chart1. Column widths are
' read back on load and saved on close through the VB settings store under section COMPARE.
Imports System.Windows.Forms.DataVisualization
Public Class frmCompare
    Public f As frmMain

    ''' <summary>
    ''' Values are added in column order. Capacities are divided by 1000 and formatted with one
    ''' decimal, so nennAh 2500 shows as "2.5Ah".
    ''' </summary>
    Public Sub Add_Compare_Item(ByVal isRoot As Boolean, ByVal col As Color, ByVal sName As String, ByVal nennU As Double, ByVal nennAh As Double, ByVal nennWh As Double, ByVal istAh As Double, ByVal istWh As Double, ByVal messPrzAh As Short, ByVal messPrzWh As Short, ByVal Sekunden As Long, ByVal myID As String, ByVal myChartSerie As Short, ByVal avgC As Double, ByVal avgU As Double)
        With Me.ListView1
            .BeginUpdate()
            Dim item As ListViewItem = .Items.Add(myID)
            ' Without this, the item's own style would override each subitem's BackColor, and the
            ' colour swatch in column 0 would not show.
            item.UseItemStyleForSubItems = False
            item.SubItems(0).BackColor = col
            item.SubItems.Add(sName)
            item.SubItems.Add(FormatNumber(nennU, 1) & "V")
            item.SubItems.Add(FormatNumber(nennAh / 1000, 1) & "Ah")
            item.SubItems.Add(FormatNumber(istAh / 1000, 1) & "Ah")
            item.SubItems.Add(FormatNumber(messPrzAh, 0) & "%")
            item.SubItems.Add(Sekunden)
            item.SubItems.Add(FormatNumber(avgC, 1) & "A")
            item.SubItems.Add(FormatNumber(avgU, 1) & "V")
            ' Holds the chart series index at the time the curve was added.
            item.Tag = myChartSerie
            .EndUpdate()
        End With
    End Sub

    Private Sub frmCompare_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadListViewColumn()
        GetFormSize(Me)
    End Sub


    Private Sub frmCompare_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Short = 0

        ' Series 0 and 1 are left untouched, and only points from index 2 upward are cleared. With
        ' two or fewer series the loop does not run.
        For i = 2 To f.Chart1.Series.Count - 1
            f.Chart1.Series(i).Points.Clear()
        Next
        SaveListviewColumn()
        SaveFormSize(Me)
    End Sub

    Private Sub SaveListviewColumn()
        Dim i As Short = 0

        ' Each width is stored under a key built from its column position, such as "0_Column", so
        ' the ListView's column order must stay stable.
        For i = 0 To ListView1.Columns.Count - 1
            SaveSetting(Application.ProductName, "COMPARE", i & "_Column", ListView1.Columns(i).Width())
        Next

    End Sub
    Private Sub LoadListViewColumn()
        Dim i As Short = 0

        For i = 0 To ListView1.Columns.Count - 1
            ' A column with no stored width falls back to 100, and the returned string is
            ' converted implicitly to the width.
            ListView1.Columns(i).Width = GetSetting(Application.ProductName, "COMPARE", i & "_Column", 100)
        Next

    End Sub

    Private Sub ListView1_KeyUp(sender As Object, e As KeyEventArgs) Handles ListView1.KeyUp
        Try
            If e.KeyCode = Keys.Delete Then
                For Each SelecteItem As ListViewItem In ListView1.SelectedItems

                    ' The row whose ID matches the form's Tag cannot be removed. Exit Sub here
                    ' also skips the auto-close check below.
                    If Me.Tag = SelecteItem.SubItems(0).Text Then
                        MsgBox("You cannot remove the first measurement!", MsgBoxStyle.Information)
                        Exit Sub
                    ElseIf MsgBox("Are you sure you want to delete " & SelecteItem.SubItems(1).Text, vbYesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                        ' The series is looked up by the row's ID text. If no series has that
                        ' name, the exception is reported by the Catch below.
                        f.Chart1.Series.Remove(f.Chart1.Series(SelecteItem.SubItems(0).Text))
                        ListView1.Items.Remove(SelecteItem)
                    End If
                Next

                ' Once only one row remains, the form closes, and FormClosing clears the extra
                ' series' points.
                If ListView1.Items.Count = 1 Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class
