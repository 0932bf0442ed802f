''' <summary>
''' Holds application-wide public values: name and version fields, with SoftVerT built from name and
''' version when the module initializes; the operating-system platform and minor version from
''' Environment; file-dialog filter strings for documents and images; the highlight colour that
''' Pedice_r fills behind selected content; and shared session and path strings that start unset.
''' </summary>
Module Module_info

    Public SoftName As String = "Cotton Candy"
    Public SoftFile As String = "1"
    Public SoftVer_dec As Decimal = 1.6
    Public SoftVer As String = "1.6"
    Public svn As Long = 3
    Public SoftVerT As String = SoftName & " " & SoftVer
    Public TipoVer As String = "Live"
    Public SubVer As Long = 0
    Public os As String = Environment.OSVersion.Platform.ToString
    Public osV As Long = Environment.OSVersion.Version.Minor

    Public tipo_file_filter As String = "Cotton Candy txt (*.txt)|*.txt|Cotton Candy PDF (*.pdf)|*.pdf|Cotton Candy (*.*)|*.*"
    Public url As String = "https://www.mathpad.example"
    Public pp_x As Long = 0, pp_y As Long = 0, pp_y_off As Long = 0

    Public tipo_file_img As String = "Bitmap Image|*.bmp|Gif Image|*.gif |JPG Image|*.jpeg;*.jpg |Png Image|*.png|File Image (*.bmp, *.jpg, *.png *.gif)|*.bmp;*.jpg;*.png;*.gif|Image (*.*)|*.*"
    Public Color_Select As System.Drawing.Color = System.Drawing.Color.Violet

    Public sessione, tmp_path, rand_str As String

End Module
