' Declares a Windows Forms window whose menus, toolbars, scroll bars, buttons and picture boxes
' are held in WithEvents fields, so methods anywhere in this partial class can attach handlers to
' them with Handles clauses. Many private fields then keep shared state for those handlers, such
' as bitmaps, offsets, zoom values, selection and mouse flags. The Dispose override releases the
' component container before passing control to the base Form. The DesignerGenerated attribute
' marks the class as a Windows Forms Designer class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container that Dispose releases; it stays Nothing unless something is added to it, which is
    ''' why Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because each control field is declared WithEvents, assigning a new control to it detaches
    ''' Handles-bound handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents HScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents B_Text As System.Windows.Forms.Button
    Friend WithEvents T_Modi As System.Windows.Forms.Button
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_Importa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tool1 As System.Windows.Forms.ToolStrip
    Friend WithEvents B_play1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_stop1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents b_Pausa As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_tts1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_play2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_stop2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_tts2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents TB_N As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_O As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_S As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TBpdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents tool_alignment_center As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolb2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tool_resize_horizon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tool_resize_vertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tool_alignment_top As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tool_alignment_bottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tool_alignment_left As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tool_alignment_right As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolb3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tool_image_export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tool_pag As System.Windows.Forms.PictureBox
    Friend WithEvents tb_toolbar As System.Windows.Forms.ToolStripButton
    Friend WithEvents tool_preview As System.Windows.Forms.PictureBox
    Friend WithEvents V_preview As System.Windows.Forms.VScrollBar
    Friend WithEvents previewStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents add_tool_preview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents del_tool_preview As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Class-level Dim fields are Private to this class; reference types such as these bitmaps
    ''' start as Nothing until assigned.
    ''' </summary>
    Dim bmpFoglio As Bitmap
    Dim bmpSfondo As Bitmap
    Dim bmpCorrente As Bitmap
    Dim logoB As Boolean
    Dim tool_pag_b As Boolean
    ''' <summary>
    ''' A Decimal field starts at 0, so any division by div before it is assigned throws
    ''' DivideByZeroException.
    ''' </summary>
    Dim div As Decimal
    ''' <summary>
    ''' Int16 holds only -32768 to 32767; assigning a larger width overflows.
    ''' </summary>
    Dim pag_w As Int16
    ''' <summary>
    ''' Both start at their defaults, a zero TimeSpan and DateTime.MinValue, until set.
    ''' </summary>
    Dim t As TimeSpan
    Dim start As DateTime
    Dim flag_off As Long
    Dim flag_set As Long
    ''' <summary>
    ''' ArrayList stores elements as Object, so readers must cast them back; the list itself is
    ''' Nothing until created.
    ''' </summary>
    Dim ArrSelect As ArrayList
    Dim root_pag As file_pagina
    Dim boot_rendering As Boolean
    Dim boot_load As Boolean
    Dim flag_salva As Boolean
    Dim tmp_sta As Class_versioning
    ''' <summary>
    ''' Long, like Int64 below, is the same 64-bit integer type, starting at 0.
    ''' </summary>
    Dim Select_tag As Long
    Dim tmp_file As Class_File
    Dim file_Images As Class_Images
    Dim font_Images As class_fonts
    Dim path_file As class_path
    Dim conf As class_conf

    Dim Lock As Boolean
    Dim Load_toolbar As Boolean
    Dim tool_pag_h As Int32
    Dim tool_pag_w As Int32
    ''' <summary>
    ''' Int64 and Long are the same type in Visual Basic, so these offsets mix freely with the Long
    ''' fields without conversion.
    ''' </summary>
    Dim tmp_off_x As Int64
    Dim tmp_off_y As Int64
    Dim tmp_zoom As Decimal
    Dim zoom1i As Decimal
    Dim off_x_box As Int64
    Dim off_y_box As Int64
    Dim sx As Int64
    Dim sy As Int64
    ''' <summary>
    ''' Boolean fields start False, so every flag here begins cleared.
    ''' </summary>
    Dim flagMouse As Boolean
    Dim flagNuovo As Boolean
    ''' <summary>
    ''' Declared As Object, this field can hold any instance; callers must cast it before use when
    ''' Option Strict is On.
    ''' </summary>
    Dim tmp_obj As Object
    Dim tmp_m As Long
    Dim t2x As Long
    Dim t2y As Long
    Dim tmp_bool As Boolean
    Dim x1 As Long
    Dim y1 As Long
    Dim x2 As Long
    Dim y2 As Long
    Dim off As Long
    Dim sez As Long
    Dim tmp_obj_right As Object
    Dim tts_se As Boolean
    ''' <summary>
    ''' Rectangle is a structure, so this field is never Nothing; it starts at location 0,0 with
    ''' zero width and height.
    ''' </summary>
    Dim tmp_Rectangle As Rectangle

    Dim flag_mouse As String
    Dim bool_key As Boolean
    Dim bool_Ctrl As Boolean
    Dim bool_copy As Boolean
    Dim s_tmp As String
    Dim flag As Boolean
    Dim flag_play As Boolean
    Dim tmp_obj_tts As Object
    Dim flag_tts As Long

    'preview panel funzioni
    Dim preview_off_y As Int64
    ''' <summary>
    ''' Int64 buffers that start at 0.
    ''' </summary>
    Dim buff_e_Y As Int64
    Dim buff_e_X As Int64
    Dim buff_pag As Long

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method when just-my-code is enabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base Dispose still runs even if disposing the container
        ' throws.
        Try
            ' AndAlso skips the container when disposing is False, as on the finalizer path, where
            ' other managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Lets the Form base release its own resources; it runs on both the explicit and
            ' finalizer paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
