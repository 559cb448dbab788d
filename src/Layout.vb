Public Enum ec_item_type
    DataSector
    DataECC
End Enum

''' <summary>
''' One piece of the page layout: part of data segment index, or the ECC of sector index, placed at
''' page_offset.
''' </summary>
Public Class ec_item_cls
    Public my_type As ec_item_type
    Public index As Integer
    Public page_offset As UShort
    Public data_offset As UShort
    Public size As UShort

    ''' <summary>
    ''' The row of lv_layout: data type, page offset, data offset, length. The Tag is the item itself.
    ''' </summary>
    Function GetLv() As ListViewItem
        Dim is_data As Boolean = (my_type = ec_item_type.DataSector)
        Dim lv As New ListViewItem(If(is_data, "Data ", "ECC ") & index)
        lv.SubItems.Add(page_offset.ToString)
        lv.SubItems.Add(If(is_data, data_offset.ToString, ""))
        lv.SubItems.Add(size.ToString)
        lv.Tag = Me
        Return lv
    End Function
End Class

Public Class data_segment
    Public size As Integer
    Public index As Integer
    Public allocated As Integer
    Public offset As Integer

    ReadOnly Property available As Integer
        Get
            Return size - allocated
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return "Data " & index & " (" & available & " bytes left)"
    End Function
End Class

Public Class ecc_segment
    Public size As Integer
    Public index As Integer
    Public taken As Boolean

    Public Overrides Function ToString() As String
        Return "ECC " & index
    End Function
End Class
