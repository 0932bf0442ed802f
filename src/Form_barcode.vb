' Turns a typed code into an EAN-13 or Code 39 bar pattern and draws it. The caller sets
' tmp_codebar and tmp_enco before showing the form. Load and Generate ask CodeBar for a pattern
' string in tmp_gui, and plot paints that string. OK writes the final code, the encoding name
' without spaces, and end_bool back to the same public fields.
Imports System
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D

Public Class Form_barcode

    Dim tmpCodeBar As New CodeBar

    ''' <summary>
    ''' Only OK sets this, so it stays False when the form is closed any other way; for EAN-13 it is
    ''' True only if the final text holds digits alone.
    ''' </summary>
    Public end_bool As Boolean
    Public tmp_codebar As String
    ''' <summary>
    ''' Bar pattern read by plot, one character per module: "1" paints a black column and anything
    ''' else a white one.
    ''' </summary>
    Public tmp_gui As String
    Public tmp_enco As String

    Private bmpFoglio As Bitmap

    Dim tmp_x As Int16
    Dim tmp_y As Int16

    Private Sub Form_barcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TB_code.Text = tmp_codebar

        cb_code.Items.Add("EAN-13")
        cb_code.Items.Add("Code 39")

        ' The name is compared without a space ("Code39"), as OK writes it back; any other value
        ' leaves the list unselected and draws whatever tmp_gui already holds.
        If (tmp_enco = "EAN-13") Then
            cb_code.SelectedIndex = 0
            If tmp_codebar <> "" Then tmp_gui = tmpCodeBar.EAN13_getBar(tmp_codebar)
        End If
        If (tmp_enco = "Code39") Then
            cb_code.SelectedIndex = 1
            Call tmpCodeBar.Code39_getBar(tmp_codebar, tmp_gui)
        End If

        Call Me.plot()
    End Sub

    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        ' EAN-13 is completed and drawn as Generate does it, and a code Generate refuses places nothing.
        If (cb_code.Text = "EAN-13") Then
            Call B_gen_Click(sender, e)
            end_bool = IsNumeric(TB_code.Text) And Not TB_code.Text Like "*[!0-9]*"
        Else
            end_bool = True
        End If
        tmp_codebar = TB_code.Text
        ' "Code 39" becomes "Code39", the form Load expects.
        tmp_enco = Replace(cb_code.Text, " ", "")
        Me.Close()
    End Sub

    Private Sub B_gen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_gen.Click

        If (cb_code.Text = "EAN-13") Then
            ' Only digits make a code: IsNumeric also takes "12.5" or "1e3", which CLng turns into another number.
            If (IsNumeric(TB_code.Text) = False) Or TB_code.Text Like "*[!0-9]*" Then
                Exit Sub
            End If
            ' Shorter codes are padded to 12 digits and given a check digit, e.g. "123" becomes
            ' "000000000123" before the digit is added.
            If Len(TB_code.Text) < 13 Then
                Dim tmp_barcode As String = TB_code.Text
                ' CLng drops leading zeros; Format puts them back.
                Dim tmp_integer As Int64 = CLng(tmp_barcode)
                tmp_barcode = Format(tmp_integer, "000000000000")
                tmp_barcode = tmpCodeBar.EAN13_CalculateCheckSum(tmp_barcode)
                TB_code.Text = tmp_barcode

            ElseIf Len(TB_code.Text) = 13 Then
                ' The check digit worked out from the first 12 typed digits is appended to them and
                ' compared with the typed code; Yes takes the right one.
                Dim tmp_barcode As String = Mid(TB_code.Text, 1, 12)
                If tmpCodeBar.EAN13_CheckSum(tmp_barcode) And tmp_barcode <> TB_code.Text Then
                    If MessageBox.Show("La cifra di controllo non è corretta: il codice giusto è " & tmp_barcode & ". Correggere il codice?", "EAN-13", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        TB_code.Text = tmp_barcode
                    End If
                End If
            End If

            ' Codes longer than 13 digits reach this line unchanged.
            tmp_gui = tmpCodeBar.EAN13_getBar(TB_code.Text)

        ElseIf (cb_code.Text = "Code 39") Then
            If tmpCodeBar.Code39_getBar(TB_code.Text, tmp_gui) Then
                MessageBox.Show("Dot Net Perls is awesome.")
                Exit Sub
            End If
        End If
        Call plot()
    End Sub

    Public Sub plot()

        tmp_x = PictureBox.Width
        tmp_y = PictureBox.Height

        bmpFoglio = New Bitmap(tmp_x, tmp_y)

        Using g As Graphics = Graphics.FromImage(bmpFoglio)

            g.Clear(Color.White)

            ' Bars start 10 pixels from the left, each k = 2 pixels wide and 100 high; pattern
            ' "101" paints black at x 10–11, white at 12–13 and black at 14–15. Columns past the
            ' bitmap's width are clipped.
            Dim i As Int16 = 10
            Dim k As Int16 = 2
            Dim tmp_long, a As Int64

            a = Len(tmp_gui)

            For tmp_long = 1 To a

                If (Mid(tmp_gui, tmp_long, 1) = "1") Then

                    g.FillRectangle(Brushes.Black, i, 0, k, 100)

                Else

                    g.FillRectangle(Brushes.White, i, 0, k, 100)

                End If

                i = i + k

            Next tmp_long

        End Using

        PictureBox.Image = bmpFoglio
    End Sub

End Class
