' Hosts an editor for a math expression kept as a list of element objects in ArrMain, drawn onto a
' bitmap shown in PictureBox and read aloud through tts_local. Key handlers turn each key into a
' flag string for Rendering(v, flag), which either appends a new element or forwards the key to
' the current element tmp_obj, then redraws every element in list order. Load reads conf,
' tts_local and d_txt, so these must be set before the form is shown. When flag_o is True the list
' starts as a copy of math_s.ArrMain, and OK copies the edited list back to math_s and sets
' flag_s.
Option Explicit On

Imports System


Public Class Form_math

    Public conf As class_conf
    Public WithEvents tts_local As SintesiVocale
    Private Bool_Load As Boolean

    ''' <summary>
    ''' Set to True only by the OK button, so a caller can check it after the form closes to tell OK
    ''' from any other way of closing.
    ''' </summary>
    Public flag_s As Boolean
    ''' <summary>
    ''' Read once in Load: True starts the editor from a copy of math_s.ArrMain; False starts it
    ''' with a single Latino_r(" ").
    ''' </summary>
    Public flag_o As Boolean

    Public math_s As widget_math

    Public d_txt As d_gui

    ''' <summary>
    ''' Fills a zoom combo with nine percentages and selects index 3, "100%", so ComboBox2zoom
    ''' yields 1 at start.
    ''' </summary>
    Sub ComboBoxZoom(CB)
        CB.Items.Add("25%")
        CB.Items.Add("50%")
        CB.Items.Add("75%")
        CB.Items.Add("100%")
        CB.Items.Add("125%")
        CB.Items.Add("150%")
        CB.Items.Add("200%")
        CB.Items.Add("300%")
        CB.Items.Add("400%")

        CB.SelectedIndex = 3

    End Sub

    ''' <summary>
    ''' Maps the combo's text to a factor, e.g. "150%" gives 1.5; any text not in the list falls
    ''' back to 1.
    ''' </summary>
    Function ComboBox2zoom(CB) As Decimal

        If CB.Text = "25%" Then Return 0.25
        If CB.Text = "50%" Then Return 0.5
        If CB.Text = "75%" Then Return 0.75
        If CB.Text = "100%" Then Return 1
        If CB.Text = "125%" Then Return 1.25
        If CB.Text = "150%" Then Return 1.5
        If CB.Text = "200%" Then Return 2
        If CB.Text = "300%" Then Return 3
        If CB.Text = "400%" Then Return 4
        Return 1
    End Function


    Private zoom As Decimal

    ''' <summary>
    ''' Late-bound list of elements; Rendering calls tts_wort, Selected, tts, RightA, Back and
    ''' addData on its items at run time.
    ''' </summary>
    Private ArrMain As System.Collections.ArrayList
    ''' <summary>
    ''' The element keys go to. Each assignment in this form either appends it to ArrMain or takes
    ''' ArrMain's last item, so it is always the last element; Back relies on this when it removes
    ''' the last item.
    ''' </summary>
    Private tmp_obj
    Private tmp_x, tmp_y As Int16
    Private i As Int16


    ''' <summary>
    ''' Rebuilt on every redraw at the current PictureBox size.
    ''' </summary>
    Private bmpFoglio As Bitmap

    Private Sub Form_math_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ControlPressed = e.Control
        AltPressed = e.Alt
        ShiftPressed = e.Shift
        ' Takes the first character of the key's enumeration name, e.g. "A" for Keys.A.
        CharPressed = e.KeyData.ToString.ToCharArray()(0).ToString

        ' Backspace is handled here and skipped in KeyPress, so it reaches Rendering only once.
        If e.KeyValue = Keys.Back Then
            Rendering("", "Back")
        End If

        If ShiftPressed And e.KeyValue = Keys.Enter Then
            Console.WriteLine("Enter Alt")
            MsgBox("")
            Exit Sub
        End If


        If e.Alt = True Then

            If e.KeyValue = Keys.Left Then
                Console.WriteLine("Left Alt")
            ElseIf e.KeyValue = Keys.Right Then
                Console.WriteLine("Right Alt")
            ElseIf e.KeyValue = Keys.Up Then
                Console.WriteLine("Up Alt")
            ElseIf e.KeyValue = Keys.Down Then
                Console.WriteLine("Down Alt")
            End If


        ElseIf e.Control = True Then

            If e.KeyValue = Keys.Left Then
                Console.WriteLine("Left Ctrl")
            ElseIf e.KeyValue = Keys.Right Then
                Console.WriteLine("Right Ctrl")
            ElseIf e.KeyValue = Keys.Up Then
                Console.WriteLine("Up Ctrl")
            ElseIf e.KeyValue = Keys.Down Then
                Console.WriteLine("Down Ctrl")
            End If


            ' Ctrl+F adds a fraction, Ctrl+P a power, Ctrl+R a root and Ctrl+G a Greek letter.
            ' Ctrl+A acts like Esc. KeyCode is read, as Mono's KeyValue keeps the Ctrl bit.
            If e.KeyCode = Keys.F Then
                Rendering("", "Frazione_r")
            ElseIf e.KeyCode = Keys.P Then
                Rendering("", "Potenza_r")
            ElseIf e.KeyCode = Keys.R Then
                Rendering("", "Radice_r")
            ElseIf e.KeyCode = Keys.A Then
                Rendering("", "esc")
            ElseIf e.KeyCode = Keys.G Then
                Dim grec As Form_AlfabetoGreco
                grec = New Form_AlfabetoGreco

                grec.ShowDialog()
                Console.WriteLine("grco " & grec.char_tmp)
                Rendering(grec.char_tmp, "gre")

            ElseIf e.KeyValue = Keys.B Then
            End If

        ElseIf e.Control = True And e.Alt = True Then
        Else

            If e.KeyValue = Keys.Left Then
                Console.WriteLine("Left")
            ElseIf e.KeyValue = Keys.Right Then
                Console.WriteLine("Right")
                Rendering("", "Right")
            ElseIf e.KeyValue = Keys.Up Then
                Console.WriteLine("Up")
                Rendering("", "Up")
            ElseIf e.KeyValue = Keys.Down Then
                Console.WriteLine("Down")
                Rendering("", "Down")
            ElseIf e.KeyValue = Keys.Escape Then
                Rendering("", "esc")
            End If


        End If

        ' Gives focus back to the drawing area after each key, so later keys keep arriving at the
        ' form.
        PictureBox.Select()


    End Sub

    Dim ControlPressed As Boolean
    Dim AltPressed As Boolean
    Dim ShiftPressed As Boolean
    Dim CharPressed As Char
    Dim tmp_flag As String
    Private Sub Form_math_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim a As Char = e.KeyChar

        ' Character 8 is Backspace, already sent as "Back" by KeyDown.
        If Convert.ToInt32(a) = 8 Then
            Exit Sub
        End If

        ' And binds tighter than Or, so this is (no Alt and no Ctrl) or a bracket or brace; those
        ' four characters are rendered even while Ctrl or Alt is held.
        If AltPressed = False And ControlPressed = False Or a = "[" Or a = "]" Or a = "{" Or a = "}" Then
            Console.WriteLine("latino " & a)
            Rendering(a, "lat")
        End If

        PictureBox.Select()
    End Sub

    Private Sub Form_math_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.icon

        ' While Bool_Load is True the combo handlers return at once, so filling and preselecting
        ' the combos neither changes the zoom nor writes to conf.
        Bool_Load = True

        tts_local.ComboBoxVoce(CB_tts1, conf.getConf("Voci_math"))

        ComboBoxZoom(ts_zoom)

        tb_size.Items.Add(8)
        tb_size.Items.Add(9)
        tb_size.Items.Add(10)
        tb_size.Items.Add(12)
        tb_size.Items.Add(15)
        tb_size.Items.Add(18)
        tb_size.Items.Add(20)
        tb_size.Items.Add(22)
        tb_size.Items.Add(24)

        ' Selects the tb_size entry equal to d_txt.s; if no entry matches, nothing is selected.
        If d_txt.s = 8 Then
            tb_size.SelectedIndex = 0
        ElseIf d_txt.s = 9 Then
            tb_size.SelectedIndex = 1
        ElseIf d_txt.s = 10 Then
            tb_size.SelectedIndex = 2
        ElseIf d_txt.s = 12 Then
            tb_size.SelectedIndex = 3
        ElseIf d_txt.s = 15 Then
            tb_size.SelectedIndex = 4
        ElseIf d_txt.s = 18 Then
            tb_size.SelectedIndex = 5
        ElseIf d_txt.s = 20 Then
            tb_size.SelectedIndex = 6
        ElseIf d_txt.s = 22 Then
            tb_size.SelectedIndex = 7
        ElseIf d_txt.s = 24 Then
            tb_size.SelectedIndex = 8
        End If

        ArrMain = New System.Collections.ArrayList
        If flag_o Then

            ' A new ArrayList holding the same element references, so adding or removing elements
            ' here leaves math_s's list unchanged until OK.
            ArrMain = New System.Collections.ArrayList(math_s.ArrMain)

        Else

            ' A fresh expression starts with one blank Latino_r that is also tmp_obj; on the
            ' flag_o path tmp_obj stays Nothing, so the first key in Rendering appends a new
            ' element.
            tmp_obj = New Latino_r(" ")
            ArrMain.Add(tmp_obj)

        End If
        Bool_Load = False

        zoom = ComboBox2zoom(ts_zoom)


        Bool_Load = False

        PictureBox.Select()
        Rendering()
    End Sub

    ''' <summary>
    ''' Applies one key to the expression and redraws. With no current element, a key only creates
    ''' an element. Otherwise "Right" and "Back" move or delete, and for a Latino_r or Greco_r the
    ''' structure flags start a new element while any other flag goes to the current element's
    ''' addData.
    ''' </summary>
    Sub Rendering(v As String, flag As String)


        If IsNothing(tmp_obj) Then
            If flag = "lat" Then
                tmp_obj = New Latino_r(v)
                ArrMain.Add(tmp_obj)
            ElseIf flag = "gre" Then
                tmp_obj = New Greco_r(v)
                ArrMain.Add(tmp_obj)
                ' The Greek element is followed by an empty Latino_r, which becomes tmp_obj, so
                ' typing continues in a new Latin element after the Greek letter.
                tmp_obj = New Latino_r("")
                ArrMain.Add(tmp_obj)
            ElseIf flag = "Potenza_r" Then
                tmp_obj = New Potenza_r(New Latino_r(" "))
                ArrMain.Add(tmp_obj)
            ElseIf flag = "Frazione_r" Then
                tmp_obj = New Frazione_r(New Latino_r(" "), New Latino_r(" "))
                ArrMain.Add(tmp_obj)
            ElseIf flag = "Radice_r" Then
                tmp_obj = New Radice_r(New Latino_r(" "))
                ArrMain.Add(tmp_obj)
            End If
        Else
            If flag = "Right" Then
                Dim x As Long = 0
                Dim y = Nothing

                ' If RightA leaves x at 0, a blank Latino_r is appended and becomes the current
                ' element.
                tmp_obj.RightA(x, y)

                If x = 0 Then
                    tmp_obj = New Latino_r(" ")
                    ArrMain.Add(tmp_obj)
                End If
            ElseIf flag = "Back" Then
                ' When the element reports True from Back, it is dropped from the list. If the
                ' list becomes empty a blank Latino_r replaces it, so ArrMain is never left empty
                ' here.
                If tmp_obj.Back Then
                    ArrMain.RemoveAt(ArrMain.Count - 1)
                    If ArrMain.Count = 0 Then
                        tmp_obj = New Latino_r(" ")
                        ArrMain.Add(tmp_obj)
                    Else
                        tmp_obj = ArrMain(ArrMain.Count - 1)
                    End If
                End If
            Else
                ' Only Latin and Greek elements can be followed by a new power, fraction, root or
                ' Greek element; other element types receive every flag through addData.
                Select Case (tmp_obj.GetType().Name)
                    Case "Latino_r", "Greco_r"
                        If flag = "Potenza_r" Then
                            tmp_obj = New Potenza_r(New Latino_r(" "))
                            ArrMain.Add(tmp_obj)
                        ElseIf flag = "gre" Then
                            tmp_obj = New Greco_r(v)
                            ArrMain.Add(tmp_obj)
                            tmp_obj = New Latino_r("")
                            ArrMain.Add(tmp_obj)
                        ElseIf flag = "Frazione_r" Then
                            tmp_obj = New Frazione_r(New Latino_r(" "), New Latino_r(" "))
                            ArrMain.Add(tmp_obj)
                        ElseIf flag = "Radice_r" Then
                            tmp_obj = New Radice_r(New Latino_r(" "))
                            ArrMain.Add(tmp_obj)
                        Else
                            tmp_obj.addData(v, flag)
                        End If
                    Case Else
                        tmp_obj.addData(v, flag)
                End Select
            End If
        End If


        tmp_x = PictureBox.Width
        tmp_y = PictureBox.Height

        ' New Bitmap throws on a zero width or height, for example when the form is minimised; the
        ' redraw is then skipped and the old image stays.
        Try
            bmpFoglio = New Bitmap(tmp_x, tmp_y)
        Catch ex As Exception
            Exit Sub
        End Try

        Using gr As Graphics = Graphics.FromImage(bmpFoglio)
            gr.Clear(Color.White)

            ' Drawing starts 40 pixels from the left, on the line at hm. Every element gets the
            ' same loc_x and loc_y variables, in list order.
            Dim loc_x As Long = 40
            Dim loc_y As Long = hm
            For i As Long = 0 To ArrMain.Count - 1
                ArrMain(i).tts_wort(0, 0, 0, gr, loc_x, loc_y, zoom, d_txt)
            Next

        End Using

        PictureBox.Image = bmpFoglio

    End Sub

    Dim hm As Long
    Private Sub Form_math_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        PictureBox.Size = New Size(Me.Width - 16, Me.Height - 90)
        PictureBox.Select()

        ' Vertical centre used as the baseline for drawing, e.g. a form 600 pixels high gives a
        ' box 510 high and hm = 255.
        hm = PictureBox.Height / 2

    End Sub

    ''' <summary>
    ''' Changing the zoom redraws at once; during Load the guard leaves zoom to be set by Load
    ''' itself.
    ''' </summary>
    Private Sub ts_zoom_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ts_zoom.SelectedIndexChanged
        If Bool_Load Then
            Exit Sub
        End If
        zoom = ComboBox2zoom(ts_zoom)

        Rendering()
        PictureBox.Select()

    End Sub

    Dim BoolSelected As Boolean
    ''' <summary>
    ''' Flipping BoolSelected on each tick makes the highlight on the last element show on every
    ''' other redraw, so it blinks.
    ''' </summary>
    Private Sub TimerSelected_Tick(sender As Object, e As System.EventArgs) Handles TimerSelected.Tick

        If BoolSelected Then
            BoolSelected = False
        Else
            BoolSelected = True
        End If
        Rendering()

    End Sub

    ''' <summary>
    ''' Redraws without changing the list, and unlike Rendering(v, flag) it also draws the blinking
    ''' highlight.
    ''' </summary>
    Sub Rendering()

        tmp_x = PictureBox.Width
        tmp_y = PictureBox.Height

        Try
            bmpFoglio = New Bitmap(tmp_x, tmp_y)
        Catch ex As Exception
            Exit Sub
        End Try

        Using gr As Graphics = Graphics.FromImage(bmpFoglio)
            gr.Clear(Color.White)

            Dim loc_x As Long = 40
            Dim loc_y As Long = hm
            For i As Long = 0 To ArrMain.Count - 1
                ArrMain(i).tts_wort(0, 0, 0, gr, loc_x, loc_y, zoom, d_txt)
            Next

            If BoolSelected = True And ArrMain.Count <> 0 Then
                ArrMain(ArrMain.Count - 1).Selected(gr)
            End If
        End Using

        PictureBox.Image = bmpFoglio
    End Sub

    Private Sub B_stop1_Click(sender As System.Object, e As System.EventArgs) Handles B_stop1.Click
        tts_local.Stop_tts()
    End Sub

    Private Sub B_play1_Click(sender As System.Object, e As System.EventArgs) Handles B_play1.Click
        tts_local.setVoce(CB_tts1.Text)
        Logger.Log("tts lang ", tts_local.getLang(), 200)

        Dim tp As String = ""

        ' Joins each element's spoken text with spaces, then replaces the operator and bracket
        ' symbols with Italian words, e.g. "a+b" becomes "a  più b".
        For i = 0 To ArrMain.Count - 1
            tp += ArrMain(i).tts & " "
        Next
        tp = Replace(tp, "+", " più ")
        tp = Replace(tp, "*", " per ")
        tp = Replace(tp, "/", " diviso ")
        tp = Replace(tp, "-", " meno ")
        tp = Replace(tp, "(", " aperta parentesi ")
        tp = Replace(tp, ")", " chiusa parentesi ")

        tts_local.Leggi_tts(tp)

    End Sub

    Private Sub B_A_Click(sender As System.Object, e As System.EventArgs) Handles B_A.Click

        Me.Close()

    End Sub

    Private Sub B_ok_Click(sender As System.Object, e As System.EventArgs) Handles B_ok.Click

        flag_s = True

        ' Hands back a new list holding the same element references, so math_s sees the edited
        ' order and membership.
        math_s.ArrMain = New System.Collections.ArrayList(ArrMain)

        Me.Close()

    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        tts_local.Opzione()
    End Sub

    Private Sub B_colr_Click(sender As System.Object, e As System.EventArgs) Handles B_colr.Click
        Dim cl As ColorDialog
        cl = New ColorDialog()
        cl.Color = d_txt.c
        If cl.ShowDialog() = Windows.Forms.DialogResult.OK Then
            d_txt.c = cl.Color
        End If
    End Sub

    Private Sub tb_size_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles tb_size.SelectedIndexChanged
        If Bool_Load Then
            Exit Sub
        End If
        ' Converted implicitly from the combo's text.
        d_txt.s = tb_size.Text
    End Sub

    ''' <summary>
    ''' Each change of voice after Load is saved at once under "Voci_math", the key Load reads to
    ''' preselect the voice.
    ''' </summary>
    Private Sub CB_tts1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_tts1.SelectedIndexChanged
        If Bool_Load Then
            Exit Sub
        End If

        conf.setConf("Voci_math", CB_tts1.Text)
    End Sub

End Class
