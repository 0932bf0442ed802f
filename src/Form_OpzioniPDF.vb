Public Class Form_OpzioniPDF
    Public conf As class_conf
    Private Sub Form_OpzioniPDF_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.icon

        ' An empty stored value shows page numbers as enabled.
        If (conf.getConf("numeropag") = "") Then
            numeropag.Checked = True
        Else
            numeropag.Checked = False
        End If

    End Sub
End Class
