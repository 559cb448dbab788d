' A three-step wizard turns a binary input file into a NAND image: each 512-byte sector of every
' page gets its own ECC, and data and ECC bytes are placed into a page-plus-spare buffer according
' to a user-built layout. GotoPage shows one panel at a time, keyed by SelectedPage. Changes to
' the ECC settings rebuild the shared NAND_ECC_ENG through UpdateEccEngine. LayoutSetup copies the
' page, spare and ECC sizes into my_page_size, my_spare_size and my_ecc_size, which the layout
' checks and the file writer read later. The Create button checks my_ec_items for overlaps, then
' starts a worker thread that writes the output file and closes the form when it is done.
Imports System.IO

Public Class Main
    ''' <summary>
    ''' Lets CloseMe re-invoke itself on the UI thread when the worker thread calls it.
    ''' </summary>
    Private Delegate Sub cbCloseMe()

    ''' <summary>
    ''' Stays False while Main_Load sets the combo indexes, so the SelectedIndexChanged handlers
    ''' those assignments fire return early instead of reading half-initialised controls.
    ''' </summary>
    Private FormLoaded As Boolean = False

    ''' <summary>
    ''' Wizard step: 0 is file selection, 1 is ECC settings and 2 is layout design.
    ''' </summary>
    Private SelectedPage As Integer = 0
    ''' <summary>
    ''' Set by the progress form's Cancel button and checked once per page by the worker loop.
    ''' Nothing here sets it back to False.
    ''' </summary>
    Private OperationAbort As Boolean = False


    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmd_remove_item.Enabled = False
        cb_sym_width.Enabled = False
        panel_io.Visible = False
        panel_ecc.Visible = False
        panel_layout.Visible = False
        ' All three panels share one position, so whichever single panel GotoPage makes visible
        ' appears in the same spot.
        panel_ecc.Location = New Point(12, 12)
        panel_layout.Location = New Point(12, 12)
        cmd_back.Enabled = False
        cmd_create.Enabled = False
        cmd_next.Enabled = False
        ' Index 1 selects a 2048-byte page, 64 spare bytes and 9-bit symbols. These events fire
        ' before FormLoaded is set, so no label or engine work runs yet.
        cb_page_size.SelectedIndex = 1
        cb_spare_size.SelectedIndex = 1
        cb_sym_width.SelectedIndex = 1
        Me.FormLoaded = True
        UpdatePageLabels()
        ' Set after FormLoaded so that, when this fires CheckedChanged, the Hamming handler builds
        ' the initial engine.
        rb_ECC_Hamming.Checked = True
        Me.Height = 300
        Me.GotoPage(0)
    End Sub

    Private Sub CloseMe()
        ' CreateInterlacedFile calls this from its worker thread, and Close must run on the thread
        ' that owns the form, so the call is marshalled with Invoke.
        If (Me.InvokeRequired) Then
            Dim d = New cbCloseMe(AddressOf CloseMe)
            Me.Invoke(d)
        Else
            Me.Close()
        End If
    End Sub

#Region "-----   ECC Setup"
    Private Sub cb_page_size_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_page_size.SelectedIndexChanged
        UpdatePageLabels()
    End Sub

    Private Sub cb_spare_size_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_spare_size.SelectedIndexChanged
        UpdatePageLabels()
    End Sub

    Private Sub rb_ECC_Hamming_CheckedChanged(sender As Object, e As EventArgs) Handles rb_ECC_Hamming.CheckedChanged
        If (Not FormLoaded) Then Return
        ' Hamming pins the bit-error level to index 0 (1 bit) and locks it. Symbol width applies
        ' only to Reed-Solomon.
        If (rb_ECC_Hamming.Checked = True) Then
            cb_ECC_BITERR.SelectedIndex = 0
            cb_ECC_BITERR.Enabled = False
            cb_sym_width.Enabled = False
            UpdateEccEngine()
        End If
    End Sub

    Private Sub rb_ECC_ReedSolomon_CheckedChanged(sender As Object, e As EventArgs) Handles rb_ECC_ReedSolomon.CheckedChanged
        If (Not FormLoaded) Then Return
        If (rb_ECC_ReedSolomon.Checked = True) Then
            cb_ECC_BITERR.Enabled = True
            cb_sym_width.Enabled = True
            UpdateEccEngine()
        End If
    End Sub

    Private Sub rb_ECC_BHC_CheckedChanged(sender As Object, e As EventArgs) Handles rb_ECC_BHC.CheckedChanged
        If (Not FormLoaded) Then Return
        If (rb_ECC_BHC.Checked = True) Then
            ' BHC lets the user choose the bit-error level but keeps symbol width disabled.
            cb_ECC_BITERR.Enabled = True
            cb_sym_width.Enabled = False
            UpdateEccEngine()
        End If
    End Sub

    Private Sub cb_ECC_BITERR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_ECC_BITERR.SelectedIndexChanged
        UpdateEccEngine()
    End Sub

    Private Sub cb_rs_reverse_data_CheckedChanged(sender As Object, e As EventArgs) Handles cb_rs_reverse_data.CheckedChanged
        UpdateEccEngine()
    End Sub

    Private Sub cb_sym_width_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_sym_width.SelectedIndexChanged
        UpdateEccEngine()
    End Sub

    ''' <summary>
    ''' Builds a fresh engine on every setting change, replacing the previous one, then shows the
    ''' per-sector ECC byte count that the new engine reports.
    ''' </summary>
    Private Sub UpdateEccEngine()
        If (Not FormLoaded) Then Return
        Dim bit_err As UShort = GetBitErrorLevel()
        If (rb_ECC_Hamming.Checked = True) Then
            NAND_ECC_ENG = New ECC_LIB.Engine(ECC_LIB.ecc_algorithum.hamming, bit_err)
        ElseIf (rb_ECC_ReedSolomon.Checked = True) Then
            NAND_ECC_ENG = New ECC_LIB.Engine(ECC_LIB.ecc_algorithum.reedsolomon, bit_err)
            ' Indexes 0, 1 and 2 map to 8, 9 and 10 bits. Any other index leaves the width the
            ' engine was constructed with.
            Select Case cb_sym_width.SelectedIndex
                Case 0
                    NAND_ECC_ENG.SetSymbolWidth(8)
                Case 1
                    NAND_ECC_ENG.SetSymbolWidth(9)
                Case 2
                    NAND_ECC_ENG.SetSymbolWidth(10)
            End Select
        ElseIf (rb_ECC_BHC.Checked = True) Then
            NAND_ECC_ENG = New ECC_LIB.Engine(ECC_LIB.ecc_algorithum.bhc, bit_err)
        End If
        ' The reverse flag is applied whatever algorithm was chosen, not only for Reed-Solomon.
        NAND_ECC_ENG.REVERSE_ARRAY = cb_rs_reverse_data.Checked
        lbl_ecc_size.Text = "ECC data size: " & NAND_ECC_ENG.GetEccByteSize.ToString & " bytes"
    End Sub

    Private Sub UpdatePageLabels()
        If (Not FormLoaded) Then Return
        ' For example, indexes 1 and 1 give 2048 + 64 = 2112 bytes.
        Dim page_bytes = GetPageSize()
        Dim spare_bytes = GetSpareSize()
        lbl_total_page_size.Text = "Total page size: " & (page_bytes + spare_bytes).ToString & " bytes"
    End Sub

    'BYTES !!!!!!
    Private Function GetPageSize() As UShort
        ' Any index outside 0 to 3, such as -1 with nothing selected, falls through and returns 0.
        Select Case cb_page_size.SelectedIndex
            Case 0 : Return 512
            Case 1 : Return 2048
            Case 2 : Return 4096
            Case 3 : Return 8192
        End Select
        Return 0
    End Function

    Private Function GetSpareSize() As UShort
        Select Case cb_spare_size.SelectedIndex
            Case 0 : Return 16
            Case 1 : Return 64
            Case 2 : Return 112
            Case 3 : Return 128
        End Select
        Return 0
    End Function

    'BITS !!!!
    Private Function GetBitErrorLevel() As UShort
        ' Maps the six entries to 1, 2, 4, 8, 10 and 14 correctable bits. No selection returns 0.
        Select Case cb_ECC_BITERR.SelectedIndex
            Case 0 : Return 1
            Case 1 : Return 2
            Case 2 : Return 4
            Case 3 : Return 8
            Case 4 : Return 10
            Case 5 : Return 14
        End Select
        Return 0
    End Function

#End Region

#Region "-----   File IO"
    Private Sub cmd_open_file_Click(sender As Object, e As EventArgs) Handles cmd_open_file.Click
        Dim bin_filetype As String = "Binary files (*.bin)|*.bin"
        Dim all_files As String = "All files (*.*)|*.*"

        Dim ofd As New OpenFileDialog
        ofd.AddExtension = True
        ofd.InitialDirectory = Application.StartupPath
        ofd.Title = "Select file to build boot data from"
        ofd.CheckPathExists = True
        ofd.Filter = bin_filetype & "|" & all_files
        If (ofd.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            my_input_file = New FileInfo(ofd.FileName)
            ' A clash with the already chosen output clears the input again, so Next cannot be
            ' enabled with the same file on both sides.
            If (Me.SameInputAndOutput()) Then
                MsgBox("Input and output can not be the same file", MsgBoxStyle.Critical, "Error!")
                my_input_file = Nothing
                Me.EnableNextButton()
                Return
            End If
            txt_input_file.Text = my_input_file.FullName
            ' Moving the caret to the end scrolls a long path so that the file name stays visible.
            txt_input_file.SelectionStart = txt_input_file.Text.Length
            Me.EnableNextButton()
        End If
    End Sub

    Private Sub cmd_save_file_Click(sender As Object, e As EventArgs) Handles cmd_save_file.Click
        Dim bin_filetype As String = "Binary files (*.bin)|*.bin"
        Dim all_files As String = "All files (*.*)|*.*"
        Dim sfd As New SaveFileDialog
        sfd.AddExtension = True
        sfd.InitialDirectory = Application.StartupPath
        sfd.Title = "Select location to save NAND boot data to"
        sfd.CheckPathExists = True
        sfd.FileName = "nand.boot.bin"
        sfd.Filter = bin_filetype & "|" & all_files
        If (sfd.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            my_output_file = New FileInfo(sfd.FileName)
            ' Same guard as for the input: the newly chosen output is dropped if it matches the
            ' input path.
            If (Me.SameInputAndOutput()) Then
                MsgBox("Input and output can not be the same file", MsgBoxStyle.Critical, "Error!")
                my_output_file = Nothing
                Me.EnableNextButton()
                Return
            End If
            txt_output_file.Text = my_output_file.FullName
            txt_output_file.SelectionStart = txt_output_file.Text.Length
            Me.EnableNextButton()
        End If
    End Sub

    ''' <summary>
    ''' Full paths are compared as text, ignoring letter case, so the input file is never chosen as the output.
    ''' </summary>
    Private Function SameInputAndOutput() As Boolean
        Return my_input_file IsNot Nothing AndAlso my_output_file IsNot Nothing AndAlso
            String.Equals(my_input_file.FullName, my_output_file.FullName, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub EnableNextButton()
        ' Next is allowed only when both files are set. GotoPage calls this first, and page 2 then
        ' turns Next off again.
        If (my_output_file IsNot Nothing AndAlso
            my_input_file IsNot Nothing) Then
            cmd_next.Enabled = True
        Else
            cmd_next.Enabled = False
        End If
    End Sub
#End Region

#Region "-----   page selection    "
    Private Sub cmd_next_Click(sender As Object, e As EventArgs) Handles cmd_next.Click
        GotoPage(SelectedPage + 1)
    End Sub

    Private Sub cmd_back_Click(sender As Object, e As EventArgs) Handles cmd_back.Click
        GotoPage(SelectedPage - 1)
    End Sub

    ''' <summary>
    ''' Hides every panel and re-evaluates Next before showing the requested one. An index outside 0
    ''' to 2 leaves all panels hidden.
    ''' </summary>
    Private Sub GotoPage(index As Integer)
        Me.SelectedPage = index
        panel_io.Visible = False
        panel_ecc.Visible = False
        panel_layout.Visible = False
        EnableNextButton()
        Select Case SelectedPage
            Case 0 'file io
                panel_io.Visible = True
                cmd_back.Enabled = False
            Case 1 'ecc
                panel_ecc.Visible = True
                cmd_back.Enabled = True
            Case 2 'layout design
                panel_layout.Visible = True
                cmd_back.Enabled = True
                cmd_next.Enabled = False
                ' Entering the layout page always runs LayoutSetup, which discards any layout
                ' built earlier, so going Back and then Next starts the layout over.
                LayoutSetup()
        End Select
    End Sub
#End Region

#Region "-----   Layout design"
    ''' <summary>
    ''' Captures the sizes that SegmentsRemain, CreateInterlacedFile and CreateInterlacedPage later
    ''' use. Because of this, ECC settings changed after this point are not reflected until the page
    ''' is entered again.
    ''' </summary>
    Private Sub LayoutSetup()
        my_ec_items.Clear()
        cmd_remove_item.Enabled = False
        lv_layout.Items.Clear()
        cmd_create.Enabled = False
        cmd_add_item.Enabled = True
        my_page_size = GetPageSize()
        my_spare_size = GetSpareSize()
        my_ecc_size = NAND_ECC_ENG.GetEccByteSize
    End Sub


    Private Sub cmd_add_item_Click(sender As Object, e As EventArgs) Handles cmd_add_item.Click

        Dim new_item_form As New Frm_new_item
        ' Passes the end of the furthest existing item so the dialog knows where free space
        ' starts.
        new_item_form.highest_offset = GetHighestOffset()
        new_item_form.StartPosition = FormStartPosition.CenterParent
        If (new_item_form.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' The list view is rebuilt from my_ec_items, sorted by page offset, so it shows
            ' whatever the dialog left in that list.
            lv_layout.Items.Clear()
            SortMyLayoutItems()
            For Each itm In my_ec_items
                lv_layout.Items.Add(itm.GetLv)
            Next
            ' Create is enabled only once every sector and every ECC slot is fully covered. Until
            ' then, only Add is enabled.
            If (SegmentsRemain()) Then
                cmd_add_item.Enabled = True
                cmd_create.Enabled = False
            Else
                cmd_add_item.Enabled = False
                cmd_create.Enabled = True
            End If
        End If

    End Sub

    Private Sub lv_layout_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv_layout.SelectedIndexChanged
        If (lv_layout.SelectedItems.Count > 0) Then
            cmd_remove_item.Enabled = True
        Else
            cmd_remove_item.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Models one 512-byte data sector and one ECC slot per sector of the page. Each DataSector
    ''' item adds its size to its sector's allocated count, and each DataECC item marks its slot
    ''' taken. Returns True while any sector still has bytes available or any slot is untaken.
    ''' </summary>
    Private Function SegmentsRemain() As Boolean
        Dim main_segments As New List(Of data_segment)
        Dim spare_segments As New List(Of ecc_segment)
        Dim segment_size As UShort = 512
        ' For example, a 2048-byte page gives 4 sectors and 4 ECC slots, and a 512-byte page gives
        ' 1 of each.
        Dim page_segments = CUShort(my_page_size / segment_size)
        For i = 1 To page_segments
            main_segments.Add(New data_segment() With {.size = segment_size, .index = i})
            spare_segments.Add(New ecc_segment With {.size = my_ecc_size, .index = i})
        Next
        For Each ec_item In my_ec_items
            Select Case ec_item.my_type
                Case ec_item_type.DataSector '(data_segment)
                    ' Item indexes are 1-based while the lists are 0-based, hence the -1.
                    main_segments(ec_item.index - 1).allocated += ec_item.size
                Case ec_item_type.DataECC '(ecc_segment)
                    spare_segments(ec_item.index - 1).taken = True
            End Select
        Next
        Dim open_segments As Integer = 0
        For Each ds In main_segments
            If (ds.available > 0) Then open_segments += 1
        Next
        For Each es In spare_segments
            If (Not es.taken) Then open_segments += 1
        Next
        If (open_segments > 0) Then Return True Else Return False
    End Function

    Private Sub cmd_remove_item_Click(sender As Object, e As EventArgs) Handles cmd_remove_item.Click
        If (lv_layout.SelectedItems.Count > 0) Then
            Dim selected_itm As ListViewItem = lv_layout.SelectedItems(0)
            ' The list view item's Tag holds the same ec_item_cls object, so removing it by
            ' reference keeps my_ec_items and lv_layout in step.
            Dim node = DirectCast(selected_itm.Tag, ec_item_cls)
            my_ec_items.Remove(node)
            lv_layout.Items.Remove(selected_itm)
        End If
        ' Removing an item normally reopens a segment, which turns Add back on and Create off.
        If (SegmentsRemain()) Then
            cmd_add_item.Enabled = True
            cmd_create.Enabled = False
        Else
            cmd_add_item.Enabled = False
            cmd_create.Enabled = True
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Returns the largest page_offset + size among the items, or 0 for an empty list. For example,
    ''' items at 0 size 512 and at 512 size 16 give 528.
    ''' </summary>
    Private Function GetHighestOffset() As UShort
        Dim highest_offset As UShort
        For Each itm In my_ec_items
            If (itm.page_offset + itm.size > highest_offset) Then
                highest_offset = CUShort(itm.page_offset + itm.size)
            End If
        Next
        Return highest_offset
    End Function

    ''' <summary>
    ''' Insertion sort by ascending page_offset. Because of the &lt;=, a later item with the same
    ''' offset is placed before the earlier one. The overlap check in cmd_create_Click depends on
    ''' this order.
    ''' </summary>
    Private Sub SortMyLayoutItems()
        Dim tmp_my_ec_items As New List(Of ec_item_cls)
        For Each ec_item In my_ec_items
            If (tmp_my_ec_items.Count = 0) Then
                tmp_my_ec_items.Add(ec_item)
            Else
                Dim inserted = False
                For i = 0 To tmp_my_ec_items.Count - 1
                    If (ec_item.page_offset <= tmp_my_ec_items.Item(i).page_offset) Then
                        tmp_my_ec_items.Insert(i, ec_item)
                        inserted = True
                        Exit For
                    End If
                Next
                If (Not inserted) Then tmp_my_ec_items.Add(ec_item)
            End If
        Next
        my_ec_items = tmp_my_ec_items
    End Sub

#Region "-----   Create interleaved file"
    Private Sub cmd_create_Click(sender As Object, e As EventArgs) Handles cmd_create.Click
        Try
            'check overlap
            Dim lowest_offset As UShort = my_ec_items(0).page_offset
            Dim low_size As UShort = my_ec_items(0).size
            Dim highest_offset = lowest_offset + low_size
            For i = 1 To my_ec_items.Count - 1
                Dim lowest_cv As UShort = my_ec_items(i).page_offset
                Dim highest_cv As UShort = CUShort(lowest_cv + my_ec_items(i).size)
                If (lowest_cv = lowest_offset) Then
                    MsgBox("One or more segments overlap", MsgBoxStyle.Critical, "Error processing layout")
                    Return
                ElseIf (lowest_cv < highest_offset) Then
                    MsgBox("One or more segments overlap", MsgBoxStyle.Critical, "Error processing layout")
                    Return
                End If
                lowest_offset = lowest_cv
                highest_offset = highest_cv
            Next

            ' The file is written on a separate thread and the wizard is hidden. CloseMe closes it
            ' when the thread finishes.
            Dim master_thread As New Threading.Thread(AddressOf CreateInterlacedFile)
            master_thread.Start()
            Me.Hide()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each input page of my_page_size bytes becomes one output page of my_page_size + my_spare_size
    ''' bytes. For example, 2048 + 64 gives 2112 bytes.
    ''' </summary>
    Private Sub CreateInterlacedFile()
        'create progress control
        Dim pr_form As New Form With {.Width = 200, .Height = 50}
        Try
            ' The bordered PictureBox fills the borderless form as a frame, and BringToFront keeps
            ' the bar and the Cancel button above it.
            Dim pb As New ProgressBar With {.Width = 196, .Location = New Point(2, 2)}
            Dim pic As New PictureBox With {.Width = 200, .Height = 50, .Location = New Point(0, 0)}
            Dim cmd As New Button With {.Width = 75, .Text = "Cancel", .Location = New Point(60, 26)}
            AddHandler cmd.Click, AddressOf CancelInterlace
            pb.Value = 0
            pic.BorderStyle = BorderStyle.FixedSingle
            pr_form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            pr_form.Controls.Add(pic)
            pr_form.Controls.Add(pb)
            pr_form.Controls.Add(cmd)
            pr_form.ShowInTaskbar = False
            pr_form.StartPosition = FormStartPosition.CenterScreen
            pr_form.Show()
            pb.BringToFront()
            cmd.BringToFront()

            ' Deletes any existing output first, so the file is always written from empty.
            If (my_output_file.Exists) Then my_output_file.Delete()

            Using br As New BinaryReader(my_input_file.OpenRead)
                Using bw As New BinaryWriter(my_output_file.Create)
                    ' For example, a 5000-byte input gives Ceiling(5000 / 2048) = 3 pages.
                    ' bytes_remain goes 5000, 2952, 904, then -1144, and the loop ends.
                    Dim bytes_remain As Integer = br.BaseStream.Length
                    Dim itterator As Integer = 0
                    Dim total_itterations As Integer = CInt(Math.Ceiling(bytes_remain / my_page_size))
                    Do While bytes_remain > 0
                        If (OperationAbort) Then Exit Do
                        ' A new buffer each pass is zero-filled, so a short last read leaves zeros
                        ' after the real data. In the 5000-byte example, the last page holds 904
                        ' data bytes and 1144 zeros before ECC is generated.
                        Dim buf(my_page_size - 1) As Byte
                        Dim ecc_segments As Integer = CInt((my_page_size / 512))
                        br.Read(buf, 0, buf.Length)

                        Dim main_segment As New List(Of Byte())
                        Dim spare_segment As New List(Of Byte())

                        ' Each 512-byte sector is copied out and gets its own ECC from the current
                        ' engine. Entry i of both lists belongs to sector i + 1.
                        For i = 0 To ecc_segments - 1
                            Dim tmp_b(512 - 1) As Byte
                            Array.Copy(buf, i * 512, tmp_b, 0, 512)
                            main_segment.Add(tmp_b)
                            Dim ecc() As Byte = NAND_ECC_ENG.GenerateECC(tmp_b)
                            spare_segment.Add(ecc)
                        Next

                        bw.Write(Me.CreateInterlacedPage(main_segment, spare_segment))

                        bytes_remain -= buf.Length
                        ' Updates progress every 10 pages and pumps messages so the progress form
                        ' on this thread repaints and Cancel clicks are seen. For example, page 50
                        ' of 100 shows 50%.
                        If (itterator Mod 10 = 0) Then
                            pb.Value = CInt(Math.Ceiling(itterator / total_itterations * 100))
                            Application.DoEvents()
                        End If
                        itterator += 1
                    Loop
                    pr_form.Close()
                End Using
            End Using
            ' After a cancel, no success message is shown and the partly written output is left in
            ' place.
            If Not OperationAbort Then MsgBox("File successfully interlaced", MsgBoxStyle.Information, "Utility complete")
        Catch ex As Exception
            pr_form.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating file")
        End Try
        ' Runs after success, cancel or error alike, so the hidden wizard always closes.
        CloseMe()

    End Sub

    Private Sub CancelInterlace()
        OperationAbort = True
    End Sub


    ''' <summary>
    ''' Builds one output page of page + spare bytes. Bytes that no layout item covers keep the 0xFF
    ''' fill.
    ''' </summary>
    Private Function CreateInterlacedPage(pages As List(Of Byte()), ecc_segment As List(Of Byte())) As Byte()
        'create base segment filled with 0xFF
        Dim page(my_page_size + my_spare_size - 1) As Byte
        Utilities.Main.FillByteArray(page, &HFF)
        'add main-array to base
        For i = 0 To pages.Count - 1
            ' A sector's data can be split across several DataSector items. Each one copies size
            ' bytes from its data_offset in the sector to its page_offset in the output page.
            Dim main_layout() As ec_item_cls = Me.GetMainLayout(i + 1)
            For Each seg In main_layout
                Array.Copy(pages(i), seg.data_offset, page, seg.page_offset, seg.size)
            Next
            Dim spare_layout As ec_item_cls = Me.GetSpareLayout(i + 1)
            ' The whole ECC block for the sector is written at the page_offset of that sector's
            ' DataECC item.
            Array.Copy(ecc_segment(i), 0, page, spare_layout.page_offset, ecc_segment(i).Length)
        Next


        Return page
    End Function

    ''' <summary>
    ''' Returns every DataSector item for the 1-based sector index, in my_ec_items order, or an
    ''' empty array if there are none.
    ''' </summary>
    Private Function GetMainLayout(index As Integer) As ec_item_cls()
        Dim items As New List(Of ec_item_cls)
        For Each itm In my_ec_items
            If (itm.my_type = ec_item_type.DataSector AndAlso itm.index = index) Then items.Add(itm)
        Next
        Return items.ToArray
    End Function

    ''' <summary>
    ''' Returns the first DataECC item for the 1-based sector index, or Nothing if none exists.
    ''' </summary>
    Private Function GetSpareLayout(index As Integer) As ec_item_cls
        For Each itm In my_ec_items
            If (itm.my_type = ec_item_type.DataECC AndAlso
                itm.index = index) Then
                Return itm
            End If
        Next
        Return Nothing
    End Function

#End Region

End Class
