''' <summary>
''' Dialog for the "numeropag" setting in conf, which must be assigned before the form loads; OK
''' saves the checkbox state and closes, and the other button closes without saving.
''' </summary>
Public Class Form_OpzioniPDF
    Public conf As class_conf
    Private Sub Form_OpzioniPDF_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.icon

        ' A stored "0" shows page numbers as enabled, the value file_pagina.salva draws them for.
        If (conf.getConf("numeropag") = "0") Then
            numeropag.Checked = True
        Else
            numeropag.Checked = False
        End If

    End Sub

    Private Sub B_ok_Click(sender As System.Object, e As System.EventArgs) Handles B_ok.Click
        ' Only "0" or "1" is ever written, so any other stored value loads unchecked and is saved
        ' as "1" unless the user ticks the box.
        conf.setConf("numeropag", If(numeropag.Checked, "0", "1"))
        Me.Close()
    End Sub

    Private Sub B_A_Click(sender As System.Object, e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub
End Class
