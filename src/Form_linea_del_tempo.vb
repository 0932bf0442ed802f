''' <summary>
''' A dialog that edits a caller-supplied list of thumbtack entries in Arr_temp, together with a
''' font name, size and color held in public fields. Add and Modify open Form_date and keep its
''' thumbtack; Delete removes the selected entry. After every change, rand sorts the list by exUnix
''' and refills the ListBox, then cam spreads the flag values evenly between 0 and 1. Arr_temp must
''' be assigned before the form loads, because Load already calls rand, and new_bool tells the
''' caller whether OK closed the form.
''' </summary>
Public Class Form_linea_del_tempo

    Public new_bool As Boolean
    Public Arr_temp As ArrayList

    Public font_Pub As New class_fonts
    Public tmp_font As String
    Public tmp_size As Short
    Public tmp_color As Color


#Region "          Bottoni							                                                                   1.0"

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click

        ' With an empty list, answering Yes leaves the dialog open so an entry can be added, and
        ' answering No closes it with new_bool False.
        If Arr_temp.Count = 0 Then
            Select Case MsgBox("e necessario almeno un elemento,", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes


                Case MsgBoxResult.No
                    new_bool = False
                    Me.Close()
            End Select
        Else
            new_bool = True
            Me.Close()
        End If

    End Sub

    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click

        new_bool = False
        Me.Close()

    End Sub


#End Region

#Region "		Setup																							       1.0                             "

    Private Sub Form_linea_del_tempo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The combo boxes are filled with the incoming tmp_size and tmp_font, so the form opens on
        ' the caller's current choices.
        Call font_Pub.get_SizeComboBox(CB_Taille, tmp_size)
        Call font_Pub.get_FontComboBox(CB_Police, tmp_font)
        Call rand()

    End Sub


#End Region

    Private Sub BAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAdd.Click

        Dim addtumb As New Form_date
        addtumb.tmp_new = True
        addtumb.ShowDialog()

        ' The new thumbtack is kept only when Form_date reports tmp_annule as True.
        If addtumb.tmp_annule Then
            Arr_temp.Add(addtumb.tmp_thumbtack)
        End If
        addtumb.Dispose()
        Call rand()
        Call cam()

    End Sub

    Private Sub BMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMod.Click

        Dim tmp_tumb As New Form_date
        If ListBox.SelectedIndex <> -1 Then

            tmp_tumb.tmp_new = False
            ' ListBox indexes match Arr_temp because rand fills the ListBox in the list's own
            ' order.
            tmp_tumb.tmp_thumbtack = Arr_temp.Item(ListBox.SelectedIndex)
            tmp_tumb.ShowDialog()

            If tmp_tumb.tmp_annule Then
                Arr_temp.Item(ListBox.SelectedIndex) = tmp_tumb.tmp_thumbtack
            End If

        End If
        tmp_tumb.Dispose()
        Call rand()
        Call cam()

    End Sub

    Private Sub Bdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bdel.Click

        If ListBox.SelectedIndex <> -1 Then
            Arr_temp.RemoveAt(ListBox.SelectedIndex)
        End If
        Call rand()
        Call cam()

    End Sub

    ''' <summary>
    ''' Sorts first and then shows each label1, so every ListBox row keeps the index of its entry in
    ''' Arr_temp.
    ''' </summary>
    Public Sub rand()
        Call bubbleSort(Arr_temp)
        ListBox.Items.Clear()
        For i As Long = 0 To Arr_temp.Count - 1
            ListBox.Items.Add(Arr_temp.Item(i).label1)
        Next
    End Sub

    ''' <summary>
    ''' Sorts ascending by exUnix and repeats full passes until one pass makes no swap; entries with
    ''' equal exUnix are never swapped.
    ''' </summary>
    Public Sub bubbleSort(ByRef arrtmp As ArrayList)
        Dim doMoreSorts As Boolean = True
        Dim tmp As thumbtack
        While doMoreSorts
            doMoreSorts = False
            For s As Long = 0 To arrtmp.Count - 2
                If arrtmp(s).exUnix > arrtmp(s + 1).exUnix Then
                    tmp = arrtmp(s)
                    arrtmp(s) = arrtmp(s + 1)
                    arrtmp(s + 1) = tmp
                    doMoreSorts = True
                End If
            Next
        End While
    End Sub

    ''' <summary>
    ''' Gives the entries evenly spaced flags in sorted order; with three entries the step is 0.5,
    ''' giving 0, 0.5 and 1, and a single entry gets 0.5. With no entries the loop does not run.
    ''' </summary>
    Public Sub cam()

        Dim tmp_count As Short
        Dim tmp_passo As Decimal

        tmp_count = Me.Arr_temp.Count()

        If tmp_count = 1 Then
            Arr_temp.Item(0).flag = 0.5
        Else

            tmp_passo = 1 / (tmp_count - 1)

            For I As Long = 0 To Arr_temp.Count - 1
                Arr_temp.Item(I).flag = I * tmp_passo
            Next

        End If

    End Sub


    Private Sub CB_Police_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Police.SelectedIndexChanged
        tmp_font = CB_Police.Text
    End Sub


    Private Sub CB_Taille_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Taille.SelectedIndexChanged
        tmp_size = CB_Taille.Text
    End Sub

    Private Sub B_colr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_colr.Click

        Dim tmp_dial As New ColorDialog()

        ' The dialog opens on the current color, so cancelling leaves tmp_color unchanged.
        tmp_dial.Color = tmp_color
        tmp_dial.ShowDialog()
        tmp_color = tmp_dial.Color


    End Sub

End Class
