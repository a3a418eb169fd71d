''' <summary>
''' Shows the program steps held in frmM.clsDat.ArrListStufen in a grid, inside a tool window that
''' can be dragged, collapsed, kept on top or hidden. frmM must be set before Load_Datagrid runs,
''' because the rows are read through it. The three mouse handlers share drag, mousex and mousey to
''' move the window. The load handler only applies Farbschema colours.
''' </summary>
Public Class frmStepProgress
    Public frmM As frmMain
    ''' <summary>
    ''' Set on mouse down and cleared on mouse up; while it is set, mouse moves reposition the form.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Private Sub Form2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove, Me.MouseMove
        If drag Then
            ' Subtracting the offset captured on mouse down keeps the same point of the form under
            ' the cursor. For example, cursor X 500 with Left 420 gives mousex 80, so a cursor at
            ' 600 sets Left to 520.
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub Form2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown, Me.MouseDown
        drag = True
        ' The offsets use screen coordinates from Cursor.Position, so they hold whether the press
        ' hit Panel1 or the form itself.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub Form2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp, Me.MouseUp
        drag = False
    End Sub

    Private Sub lblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.Click
        Me.Hide()
    End Sub

    Private Sub lblMinMaxiMize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMinMaxiMize.Click
        ' Any Tag other than "open", including an unset one, takes the Else branch and expands the
        ' window to 450 pixels.
        If lblMinMaxiMize.Tag = "open" Then
            lblMinMaxiMize.Tag = "small"
            lblMinMaxiMize.Text = "q"
            ' Collapsing to Panel1's height leaves only the title strip and its buttons visible.
            Me.Height = Panel1.Height
        Else
            lblMinMaxiMize.Tag = "open"
            lblMinMaxiMize.Text = "p"
            Me.Height = 450
        End If
    End Sub

    Private Sub chkOnTop_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnTop.CheckedChanged
        ' CheckState converts to Boolean, so Unchecked gives False and any other state gives True.
        Me.TopMost = chkOnTop.CheckState
    End Sub

    Sub Load_Datagrid()
        Dim dt As New DataTable
        ' Column 0 holds the zero-based index and is hidden later; "step" shows that index plus
        ' one.
        dt.Columns.Add("arraystufe", Type.GetType("System.Int32"))
        dt.Columns.Add("step", Type.GetType("System.Int32"))
        dt.Columns.Add("sec", Type.GetType("System.Int64"))
        dt.Columns.Add("remain", Type.GetType("System.Int64"))
        dt.Columns.Add("current (mA)", Type.GetType("System.Int64"))
        dt.Columns.Add("Cut-Off V", Type.GetType("System.Double"))
        dt.Columns.Add("Ø V", Type.GetType("System.Double"))
        dt.Columns.Add("Art", Type.GetType("System.Int16"))

        With DataGridView1
            .BackgroundColor = Me.BackColor
            .RowsDefaultCellStyle.BackColor = Me.BackColor
            .RowsDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersVisible = True
            .RowHeadersWidth = 15
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .RowHeadersVisible = False

            Dim i As Int16 = 0
            For i = 0 To frmM.clsDat.ArrListStufen.Count - 1
                Dim Zeile As arrProgrammAblauf = frmM.clsDat.ArrListStufen.Item(i)
                ' "remain" starts equal to the step's seconds, and "Ø V" starts at 0.
                dt.Rows.Add(i, i + 1, Zeile.clsSekunden, Zeile.clsSekunden, Zeile.clsMilliAmpere, Zeile.clsAbschaltU, 0, Zeile.clsArt)
            Next

            DataGridView1.DataSource = dt

            ' Columns are addressed by position, so these indexes must follow the order of the
            ' Columns.Add calls above.
            DataGridView1.Columns(0).Visible = False
            DataGridView1.Columns(1).Width = 45
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(3).Width = 60
            DataGridView1.Columns(4).Width = 65
            DataGridView1.Columns(5).Width = 55
            DataGridView1.Columns(6).Width = 55

            ' Only columns 1 to 4 are read-only, so Cut-Off V, Ø V and Art stay editable.
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End With

    End Sub

    Private Sub frmStepProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Farbschema.FormBgCol
        Panel1.BackColor = Farbschema.FormMenueCol
        lblClose.ForeColor = Farbschema.FontButtonCol
        lblMinMaxiMize.ForeColor = Farbschema.FontButtonCol

        chkOnTop.ForeColor = Farbschema.FontButtonCol
        ' Load_Datagrid later sets BackgroundColor to Me.BackColor, which replaces this colour if
        ' it runs after load.
        DataGridView1.BackgroundColor = Farbschema.FormPanelLeftCol

    End Sub
End Class
