''' <summary>
''' The object chooser of the T_IRM tool: hands back in obj_tipo the kind that the page's mouse-down
''' creates, with flag_s True only on OK.
''' </summary>
Public Class Form_AddOgg
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' This stays "null" on cancel, so callers should trust it only when flag_s is True.
    ''' </summary>
    Public obj_tipo As String = "null"
    Public flag_s As Boolean = False
    Private WithEvents LB_ogg As New System.Windows.Forms.ListBox
    Private WithEvents B_ok As New System.Windows.Forms.Button
    Private WithEvents B_A As New System.Windows.Forms.Button
    ''' <summary>
    ''' Entry i of LB_ogg gives tipi(i), so both lists must keep the same order and length. For
    ''' example, "Sotto tabella" gives "objsm".
    ''' </summary>
    Private tipi() As String = {"obj", "objcb", "objsm", "objtl"}

    Public Sub New()
        Me.Text = "Aggiungi oggetto"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Size = New Size(260, 230)
        LB_ogg.Location = New Point(12, 12)
        LB_ogg.Size = New Size(220, 110)
        LB_ogg.Items.AddRange(New Object() {"Oggetto", "Codice a barre", "Sotto tabella", "Linea del tempo"})
        ' Selecting the first entry up front makes an immediate OK give "obj".
        LB_ogg.SelectedIndex = 0
        B_ok.Text = "OK"
        B_ok.Location = New Point(76, 150)
        B_A.Text = "Anulla"
        B_A.Location = New Point(157, 150)
        Me.AcceptButton = B_ok
        Me.CancelButton = B_A
        Me.Controls.AddRange(New Control() {LB_ogg, B_ok, B_A})
    End Sub

    ''' <summary>
    ''' A double-click on the list does the same as OK, taking the entry under the selection.
    ''' </summary>
    Private Sub B_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_ok.Click, LB_ogg.DoubleClick
        obj_tipo = tipi(LB_ogg.SelectedIndex)
        flag_s = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel, or Esc through CancelButton, closes with flag_s still False.
    ''' </summary>
    Private Sub B_A_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub
End Class
