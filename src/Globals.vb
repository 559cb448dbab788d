''' <summary>
''' The settings and layout that Main and Frm_new_item share.
''' </summary>
Module Globals
    Public NAND_ECC_ENG As ECC_LIB.Engine
    Public my_input_file As IO.FileInfo
    Public my_output_file As IO.FileInfo
    Public my_ec_items As New List(Of ec_item_cls)
    Public my_page_size As UShort
    Public my_spare_size As UShort
    Public my_ecc_size As UShort
End Module
