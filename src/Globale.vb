''' <summary>
''' Numbers fourteen fonts; the first twelve run four styles per family, so value Mod 4 gives the
''' style, e.g. 6 Mod 4 = 2, bold.
''' </summary>
Public Enum TYPE1
    CourierNew = 0
    CourierNew_Italic = 1
    CourierNew_Bold = 2
    CourierNew_BoldItalic = 3
    Arial = 4
    Arial_Italic = 5
    Arial_Bold = 6
    Arial_BoldItalic = 7
    TimesNewRoman = 8
    TimesNewRoman_Italic = 9
    TimesNewRoman_Bold = 10
    TimesNewRoman_BoldItalic = 11
    ZapfDingbats = 12
    Symbol = 13
End Enum
''' <summary>
''' With no explicit values, members number from 0 in order, so file_img is 4.
''' </summary>
Public Enum Tipo_File
    file_open
    file_copy
    file_copy_open
    file_font
    file_img
End Enum
