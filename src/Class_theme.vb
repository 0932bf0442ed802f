''' <summary>
''' Keeps the current theme index, an icon size and a personalization string in class_conf, together
''' with a set of Boolean flags that choose which handle buttons, icon groups and toolStrip items
''' are shown. The constructor that takes a conf reads the index, the string and the size, and turns
''' the handle and icon flags on. set_theme saves a new index and switches the flag groups to match
''' it. get_backcolor and get_theme only read the index. The copy constructor copies every field,
''' tmp_conf included, so both objects write to the same configuration.
''' </summary>
Public Class Class_theme
    Public tmp_conf As class_conf
    Public tmp_index As Integer
    Public tmp_str As String
    ' personalizzazione
    ' icona
    Public icon_icon_size As Integer
    ' il bottone play e pay TT2S (maniglione)
    Public mani_tb_tts As Boolean
    Public mani_tb_play1 As Boolean
    Public mani_tb_play2 As Boolean
    ' icon_tre_gruppi
    Public icon_T_IRM As Boolean
    Public icon_T_fun As Boolean
    Public icon_T_tabel As Boolean
    Public icon_B_Text As Boolean
    Public icon_B_img As Boolean
    Public icon_B_map As Boolean
    ' toolStrip
    Public tool_pag_Add As Boolean
    Public tool_pag_modo As Boolean
    Public tool_pag_meno As Boolean
    Public tool_CB_pag As Boolean
    Public tool_B_pag_piu As Boolean


    ''' <summary>
    ''' The index is written to the config before any flag changes. Index 0 turns on every handle,
    ''' icon-group and toolStrip flag. Index 1 keeps only mani_tb_tts and mani_tb_play1 on. Any
    ''' other value leaves the flags as they were. The icon_B_* flags and icon_icon_size are not
    ''' touched here. A Long outside the Integer range overflows when it is assigned to tmp_index.
    ''' </summary>
    Public Sub set_theme(ByVal index As Long)
        tmp_index = index
        tmp_conf.setConf("theme_index", CStr(tmp_index))
        If tmp_index = 0 Then
            ' il bottone play e pay TT2S (maniglione)
            mani_tb_tts = True
            mani_tb_play1 = True
            mani_tb_play2 = True
            ' icon_tre_gruppi
            icon_T_IRM = True
            icon_T_fun = True
            icon_T_tabel = True
            ' toolStrip
            tool_pag_Add = True
            tool_pag_modo = True
            tool_pag_meno = True
            tool_CB_pag = True
            tool_B_pag_piu = True
        ElseIf tmp_index = 1 Then
            ' il bottone play e pay TT2S (maniglione)
            mani_tb_tts = True
            mani_tb_play1 = True
            mani_tb_play2 = False
            ' icon_tre_gruppi
            icon_T_IRM = False
            icon_T_fun = False
            icon_T_tabel = False
            ' toolStrip
            tool_pag_Add = False
            tool_pag_modo = False
            tool_pag_meno = False
            tool_CB_pag = False
            tool_B_pag_piu = False

        ElseIf tmp_index = 2 Then
        End If

    End Sub
    Public Function get_backcolor() As System.Drawing.Color
        If tmp_index = 0 Then
            get_backcolor = Color.Silver
        Else
            get_backcolor = Color.FromArgb(248, 247, 245)
        End If
    End Function
    Public Function get_theme() As Long
        get_theme = tmp_index
    End Function

    Public Sub New(ByVal tmp_Class_theme As Class_theme)

        mani_tb_tts = tmp_Class_theme.mani_tb_tts
        mani_tb_play1 = tmp_Class_theme.mani_tb_play1
        mani_tb_play2 = tmp_Class_theme.mani_tb_play2
        ' icon_tre_gruppi
        icon_T_IRM = tmp_Class_theme.icon_T_IRM
        icon_T_fun = tmp_Class_theme.icon_T_fun
        icon_T_tabel = tmp_Class_theme.icon_T_tabel
        icon_B_Text = tmp_Class_theme.icon_B_Text
        icon_icon_size = tmp_Class_theme.icon_icon_size
        icon_B_img = tmp_Class_theme.icon_B_img
        icon_B_map = tmp_Class_theme.icon_B_map
        ' toolStrip
        tool_pag_Add = tmp_Class_theme.tool_pag_Add
        tool_pag_modo = tmp_Class_theme.tool_pag_modo
        tool_pag_meno = tmp_Class_theme.tool_pag_meno
        tool_CB_pag = tmp_Class_theme.tool_CB_pag
        tool_B_pag_piu = tmp_Class_theme.tool_B_pag_piu
        '*********************************
        tmp_conf = tmp_Class_theme.tmp_conf
        tmp_index = tmp_Class_theme.tmp_index
        tmp_str = tmp_Class_theme.tmp_str
    End Sub

    Public Sub set_personalize()
        ' Only tmp_str is written here, so it must already hold the new value. The index and the
        ' flags are saved elsewhere.
        tmp_conf.setConf("theme_m", tmp_str)
    End Sub


    ''' <summary>
    ''' Loads the index, tmp_str and icon size from the config. The visibility flags are not read
    ''' from it.
    ''' </summary>
    Public Sub New(ByVal conf As class_conf)
        Dim str As String

        tmp_conf = conf
        str = My.Application.Info.DirectoryPath + "\kid.txt"
        ' When kid.txt is in the application folder, a missing theme_index defaults to 1 instead
        ' of 0. A stored value wins in both cases. CInt throws if the stored text is not a number.
        If (System.IO.File.Exists(str)) Then
            tmp_index = CInt(tmp_conf.getConf_default("theme_index", "1"))
        Else
            tmp_index = CInt(tmp_conf.getConf_default("theme_index", "0"))
        End If
        tmp_str = tmp_conf.getConf_default("theme_m", "00000000000000000000000000000000")

        ' If icon_size is missing the size is 36, and CInt throws on text that is not a number.
        icon_icon_size = CInt(tmp_conf.getConf_default("icon_size", "36"))

        ' il bottone play e pay TT2S (maniglione)
        mani_tb_tts = True
        mani_tb_play1 = True
        mani_tb_play2 = True
        ' icon_tre_gruppi
        icon_T_IRM = True
        icon_T_fun = True
        icon_T_tabel = True
        icon_B_Text = True
        icon_B_img = True

        icon_B_map = True
    End Sub

End Class
