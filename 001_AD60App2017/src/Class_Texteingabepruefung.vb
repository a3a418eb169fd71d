Public Class Class_Texteingabepruefung
    ''' <summary>
    ''' KeyAscii is ByVal, so setting it to 0 only marks the key as rejected within this method. The
    ''' key is blocked solely through e.Handled.
    ''' </summary>
    Sub KeyPress_nur_Zahlen(ByVal KeyAscii As Short, ByVal meTextfeld As Control, e As System.Windows.Forms.KeyPressEventArgs)
        'nur die ganzahlig positiven Zahlen sind gültig
        Select Case KeyAscii
            Case 48 To 57
                'Zeichen zulassen
            Case 8
                'Backspace zulassen
            Case Else
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Sub KeyPress_dbl_Zahlen(ByVal KeyAscii As Short, ByVal meTextfeld As Control, e As System.Windows.Forms.KeyPressEventArgs)
        ' nur positive Gleitkommazahlen sind gültig
        Select Case KeyAscii
            Case 48 To 57
                'Zeichen zulassen
            Case 44
                ' InStr returns 0 when the text has no comma, so only a second comma is rejected.
                If InStr(meTextfeld.Text, ",") Then
                    KeyAscii = 0
                End If
            Case 8
                'Backspace zulassen
            Case Else
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub


End Class
