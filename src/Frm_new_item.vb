''' <summary>
''' Lets the user add one item to the shared my_ec_items list: either a slice of a 512-byte data
''' segment or a whole ECC segment. On load it builds one data entry and one ECC entry per 512 bytes
''' of my_page_size. It then marks the space and ECC slots that existing items already use, and
''' offers only entries that still have room. Choosing an entry sets the length field. Clicking add
''' checks the offset and length against the page plus spare size, appends the item and closes with
''' OK. highest_offset must be set before the dialog loads, because it fills the offset box.
''' </summary>
Public Class Frm_new_item
    Public Sub New()
        InitializeComponent()
    End Sub

    Property highest_offset As UInt16 = 0

    Dim my_segments As New List(Of data_segment)()
    Dim my_eccs As New List(Of ecc_segment)

    Private Sub Frm_new_item_Load(sender As Object, e As EventArgs) Handles Me.Load

        uiLength.Enabled = False
        Dim seg_size As UInt16 = 512
        ' For example, a 2048-byte page gives 4 data and 4 ECC entries.
        Dim segments As UInt16 = CInt(my_page_size / seg_size)

        For cnt = 1 To segments
            ' Indexes start at 1, which is why the lookups below subtract 1.
            my_segments.Add(New data_segment() With {.size = seg_size, .index = cnt})
            my_eccs.Add(New ecc_segment() With {.size = my_ecc_size, .index = cnt})
        Next

        For Each item As ec_item_cls In my_ec_items
            Select Case item.my_type
                Case ec_item_type.DataSector
                    ' Sizes accumulate across items in the same segment. An item whose index
                    ' exceeds the segment count throws here.
                    my_segments(item.index - 1).allocated += item.size
                    my_segments(item.index - 1).offset = item.data_offset
                Case ec_item_type.DataECC
                    my_eccs(item.index - 1).taken = True
            End Select
        Next

        For Each my_seg As data_segment In my_segments
            If my_seg.available > 0 Then cb_data_type.Items.Add(my_seg)
        Next

        For Each my_ecc As ecc_segment In my_eccs
            If my_ecc.taken = False Then
                cb_data_type.Items.Add(my_ecc)
            End If
        Next

        ' Setting index 0 raises SelectedIndexChanged, which fills the length field. It throws if
        ' no entry was added.
        cb_data_type.SelectedIndex = 0

        txtPageOffset.Text = CStr(highest_offset)


        cmd_add.Select()
        cmd_add.Focus()


    End Sub

    Private Sub cb_data_type_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_data_type.SelectedIndexChanged

        If Not cb_data_type.SelectedItem Is Nothing Then
            If cb_data_type.SelectedItem.GetType Is GetType(data_segment) Then

                Dim my_data As data_segment = CType(cb_data_type.SelectedItem, data_segment)
                uiLength.Enabled = True
                uiLength.Text = CStr(my_data.available)
                uiLength.MinValue = 1
                ' A data slice's length is limited to 1 up to the bytes left in its segment.
                uiLength.MaxValue = CUShort(my_data.available)

            ElseIf cb_data_type.SelectedItem.GetType Is GetType(ecc_segment) Then

                Dim my_ecc As ecc_segment = CType(cb_data_type.SelectedItem, ecc_segment)
                uiLength.Enabled = False
                ' An ECC item always takes the whole segment size, so its length cannot be edited.
                uiLength.Text = CStr(my_ecc.size)

            End If
        End If

    End Sub

    Private Sub cmd_add_Click(sender As Object, e As EventArgs) Handles cmd_add.Click

        Try

            Dim u_offset As UInt16
            ' A failed conversion here or below ends in the catch, which shows its message and leaves
            ' the dialog open.
            Dim u_length As UInt16 = CUShort(uiLength.Text)

            ' Hex input such as "0x20" becomes 32. Values above 65535 are rejected before the
            ' value is narrowed to UInt16.
            If txtPageOffset.Text.ToUpper.StartsWith("0X") AndAlso Utilities.IsDataType.IsDataType.HexString(txtPageOffset.Text) Then

                Dim tmp_offset As UInt32 = Utilities.Main.HexToUInt(txtPageOffset.Text)
                If tmp_offset > 65535 Then
                    MsgBox("The page offset value is not valid", MsgBoxStyle.Critical, "Error adding item")
                    Exit Sub
                End If
                u_offset = CUShort(tmp_offset)

            Else
                If txtPageOffset.Text.Trim = "" OrElse Not IsNumeric(txtPageOffset.Text) Then
                    MsgBox("The page offset value is not valid", MsgBoxStyle.Critical, "Error adding item")
                    Exit Sub
                End If
                ' Negative or oversized decimals make CUShort throw, and the catch reports the
                ' error.
                u_offset = CUShort(txtPageOffset.Text)

            End If

            ' For example, with a 2048-byte page and 64 spare bytes, offset 2100 plus length 100
            ' gives 2200, which exceeds 2112 and is rejected.
            If (u_offset + u_length) > (my_page_size + my_spare_size) Then
                MsgBox("The offset and data is larger than the total page size", MsgBoxStyle.Critical, "Error adding item")
                Exit Sub
            Else
                If cb_data_type.SelectedItem.GetType Is GetType(data_segment) Then

                    Dim my_data As data_segment = CType(cb_data_type.SelectedItem, data_segment)
                    Dim my_item As New ec_item_cls With {.my_type = ec_item_type.DataSector}

                    my_item.index = my_data.index
                    my_item.page_offset = u_offset
                    ' A new slice starts where the segment's existing allocation ends. With 200
                    ' bytes already taken, data_offset is 200.
                    my_item.data_offset = CUShort(my_data.allocated)
                    my_item.size = u_length

                    my_ec_items.Add(my_item)

                ElseIf cb_data_type.SelectedItem.GetType Is GetType(ecc_segment) Then

                    Dim my_ecc As ecc_segment = CType(cb_data_type.SelectedItem, ecc_segment)
                    Dim my_item As New ec_item_cls With {.my_type = ec_item_type.DataECC, .page_offset = u_offset, .index = my_ecc.index, .size = u_length}

                    my_ec_items.Add(my_item)

                End If

                ' The caller reads OK as the signal that my_ec_items gained an entry.
                Me.DialogResult = DialogResult.OK
                Me.Close()

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error adding item")
        End Try

    End Sub

End Class
