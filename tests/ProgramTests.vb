''' <summary>
''' The program's jobs, run through its own forms as a person would.
''' </summary>
Public Class ProgramTests
    ' The program starts with no files picked.
    Sub New()
        ' These module fields outlive any Main instance, so one test's picks would otherwise carry
        ' into the next.
        my_input_file = Nothing
        my_output_file = Nothing
    End Sub

    Private Shared Function TempPath() As String
        ' The name is unique and nothing is created; TempFile writes the bytes.
        Return IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ".bin")
    End Function

    Private Shared Function TempFile(data As Byte()) As String
        Dim path As String = TempPath()
        IO.File.WriteAllBytes(path, data)
        Return path
    End Function

    ''' <summary>
    ''' Opens Main, picks the files, sets 512 + 16 byte pages with Hamming ECC and goes to the layout page.
    ''' </summary>
    Private Shared Function OpenLayout(input As String, output As String) As Main
        Dim main As New Main
        main.Show()
        ' cmd_next stays disabled until both files are picked, so both dialogs come before the
        ' first Next.
        Answer(AddressOf main.cmd_open_file.PerformClick, ChooseFile(input))
        Answer(AddressOf main.cmd_save_file.PerformClick, ChooseFile(output))
        main.cmd_next.PerformClick()
        main.cb_page_size.SelectedIndex = 0
        main.cb_spare_size.SelectedIndex = 0
        main.cmd_next.PerformClick()
        Return main
    End Function

    ''' <summary>
    ''' Data 1 bytes 212-511 at 0, bytes 0-211 at 300, ECC 1 at 512, added out of page order.
    ''' </summary>
    Private Shared Sub AddLayout(main As Main)
        Answer(AddressOf main.cmd_add_item.PerformClick, NewItem("Data 1", "300", "212"))
        ' The offset is read as hex: 0x200 is 512. The last item has no length, so the dialog
        ' offers the 300 bytes that remain of Data 1.
        Answer(AddressOf main.cmd_add_item.PerformClick, NewItem("ECC 1", "0x200"))
        Answer(AddressOf main.cmd_add_item.PerformClick, NewItem("Data 1", "0"))
    End Sub

    <Fact>
    Sub Program_starts_on_the_file_page()
        Dim state As String = Nothing
        ' The first new form is Main. It is read and then closed, which ends Run.
        Answer(Sub() Call New EC_NAND_UTILITY.My.MyApplication().Run({}),
               Sub(f)
                   Dim main = DirectCast(f, Main)
                   state = String.Join(",", main.panel_io.Visible, main.panel_ecc.Visible, main.PictureBox1.Image IsNot Nothing,
                                       main.cmd_back.Enabled, main.cmd_next.Enabled, main.cmd_create.Enabled)
                   main.Close()
               End Sub)
        Assert.Equal("True,False,True,False,False,False", state)
    End Sub

    <Fact>
    Sub Files_are_picked_and_the_same_file_for_both_is_refused()
        Dim input As String = TempFile(New Byte(99) {})
        Dim default_name As String = Nothing
        Using main As New Main
            main.Show()
            Answer(AddressOf main.cmd_open_file.PerformClick, ChooseFile(input))
            Assert.Equal(input, main.txt_input_file.Text)
            Assert.False(main.cmd_next.Enabled)

            ' Choosing the input as output shows a message box, which Answer accepts, and leaves
            ' the output unset.
            Dim captions = Answer(AddressOf main.cmd_save_file.PerformClick, ChooseFile(input))
            Assert.Equal("Error!", captions.Last)
            Assert.Null(my_output_file)
            Assert.False(main.cmd_next.Enabled)

            Dim output As String = TempPath()
            ' Paths that differ only in letter case name the same file on Windows.
            Dim output_upper As String = IO.Path.Combine(IO.Path.GetDirectoryName(output), IO.Path.GetFileName(output).ToUpper)
            Answer(AddressOf main.cmd_save_file.PerformClick,
                   Sub(f)
                       ' The save dialog opens with a default name already filled in.
                       default_name = FileNameBox(f).Text
                       ChooseFile(output_upper)(f)
                   End Sub)
            Assert.Equal("nand.boot.bin", default_name)
            Assert.Equal(output_upper, main.txt_output_file.Text)
            Assert.True(main.cmd_next.Enabled)

            ' The file must exist for the open dialog to accept it. A refused input also clears
            ' the input picked earlier.
            IO.File.WriteAllBytes(output, {})
            captions = Answer(AddressOf main.cmd_open_file.PerformClick, ChooseFile(output))
            Assert.Equal("Error!", captions.Last)
            Assert.Null(my_input_file)
            Assert.False(main.cmd_next.Enabled)
        End Using
    End Sub

    <Fact>
    Sub Page_and_spare_size_give_the_total_page_size()
        Using main As New Main
            main.Show()
            Assert.Equal("Total page size: 2112 bytes", main.lbl_total_page_size.Text)
            ' The label follows each change of either box, summing the two selected sizes.
            main.cb_page_size.SelectedIndex = 3
            main.cb_spare_size.SelectedIndex = 2
            Assert.Equal("Total page size: 8304 bytes", main.lbl_total_page_size.Text)
        End Using
    End Sub

    <Fact>
    Sub Every_ecc_setting_builds_an_engine_and_shows_its_size()
        Using main As New Main
            main.Show()
            Assert.Equal("ECC data size: 3 bytes", main.lbl_ecc_size.Text)
            main.rb_ECC_ReedSolomon.Checked = True
            main.cb_ECC_BITERR.SelectedIndex = 2
            ' 9 bytes agrees with the engine's size for four errors at width 9. The width change
            ' to 10 bytes agrees with 2*4*10/8.
            Assert.Equal("ECC data size: 9 bytes", main.lbl_ecc_size.Text)
            main.cb_sym_width.SelectedIndex = 2
            Assert.Equal("ECC data size: 10 bytes", main.lbl_ecc_size.Text)
            main.rb_ECC_BHC.Checked = True
            main.cb_ECC_BITERR.SelectedIndex = 3
            Assert.Equal("ECC data size: 13 bytes", main.lbl_ecc_size.Text)
            main.cb_rs_reverse_data.Checked = True
            Assert.True(NAND_ECC_ENG.REVERSE_ARRAY)
            ' Going back to Hamming resets the bit-error choice to its first entry.
            main.rb_ECC_Hamming.Checked = True
            Assert.Equal("ECC data size: 3 bytes", main.lbl_ecc_size.Text)
            Assert.Equal(0, main.cb_ECC_BITERR.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Sub Layout_is_kept_sorted_and_create_waits_for_every_segment_and_slot()
        Using main = OpenLayout(TempFile(New Byte(99) {}), TempPath())
            Answer(AddressOf main.cmd_add_item.PerformClick, NewItem("Data 1", "300", "212"))
            Answer(AddressOf main.cmd_add_item.PerformClick, NewItem("ECC 1", "0x200"))
            ' Create stays disabled while 300 bytes of Data 1 are unplaced.
            Assert.False(main.cmd_create.Enabled)
            Dim left As String = Nothing
            Answer(AddressOf main.cmd_add_item.PerformClick,
                   Sub(f)
                       left = DirectCast(f, Frm_new_item).uiLength.Text
                       AddItem(DirectCast(f, Frm_new_item), "Data 1", "0")
                   End Sub)
            ' The default length is what remains of the segment: 512 - 212.
            Assert.Equal("300", left)
            Assert.True(main.cmd_create.Enabled)
            Assert.False(main.cmd_add_item.Enabled)
            ' Rows are sorted by page offset, not by the order of adding. The ECC row has an empty
            ' data offset.
            Assert.Equal({"0", "300", "512"}, main.lv_layout.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            Assert.Equal({"212", "0", ""}, main.lv_layout.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))

            main.lv_layout.Items(2).Selected = True
            ' Removing the ECC slot makes Add available again and blocks Create.
            main.cmd_remove_item.PerformClick()
            Assert.Equal(2, my_ec_items.Count)
            Assert.False(main.cmd_create.Enabled)
            Assert.True(main.cmd_add_item.Enabled)
        End Using
    End Sub

    <Fact>
    Sub A_bad_offset_or_an_item_past_the_page_is_refused()
        Using main = OpenLayout(TempFile(New Byte(99) {}), TempPath())
            Dim captions = Answer(AddressOf main.cmd_add_item.PerformClick,
                                  Sub(f)
                                      Dim dialog = DirectCast(f, Frm_new_item)
                                      ' One dialog takes all four tries, since each refused add
                                      ' shows an error and leaves it open. "12z" is not hex.
                                      ' 0x10000 = 65536 lies far past the 528-byte page. 0x1FD +
                                      ' 20 = 529 ends one byte past it. 0x1FC + 20 = 528 just
                                      ' fits.
                                      AddItem(dialog, "Data 1", "12z")
                                      AddItem(dialog, "Data 1", "0x10000", "1")
                                      AddItem(dialog, "Data 1", "0x1FD", "20")
                                      AddItem(dialog, "Data 1", "0x1FC", "20")
                                  End Sub)
            Assert.Equal({"Add new item", "Error adding item", "Error adding item", "Error adding item"}, captions)
            Assert.Equal(508, my_ec_items.Single.page_offset)
        End Using
    End Sub

    ''' <summary>
    ''' Presses Create and waits until the main window closes; returns the captions of the forms shown.
    ''' </summary>
    Private Shared Function Create(main As Main) As List(Of String)
        Return Answer(Sub()
                          ' The loop pumps messages so the Dialogs timer keeps answering forms. It
                          ' returns once Main is disposed, or after 30 seconds.
                          main.cmd_create.PerformClick()
                          Dim deadline = Date.Now.AddSeconds(30)
                          Do Until main.IsDisposed OrElse Date.Now > deadline
                              Application.DoEvents()
                              Threading.Thread.Sleep(10)
                          Loop
                      End Sub, Sub(progress)
                               End Sub)
    End Function

    <Fact>
    Sub Create_writes_each_page_with_its_pieces_ecc_and_0xFF_elsewhere()
        ' 700 bytes make two sectors; the second has 188 bytes.
        Dim data(699) As Byte
        Call New Random(7).NextBytes(data)
        Dim output As String = TempPath()
        Dim main = OpenLayout(TempFile(data), output)
        AddLayout(main)
        Assert.Equal("Utility complete", Create(main).Last)
        Assert.True(main.IsDisposed)

        Dim written = IO.File.ReadAllBytes(output)
        Assert.Equal(2 * 528, written.Length)
        Dim hamming As New ECC_LIB.Engine(ECC_LIB.ecc_algorithum.hamming, 1)
        For p = 0 To 1
            Dim sector(511) As Byte
            ' The expected sector pads a short last sector with zero bytes, and its Hamming code
            ' is computed over all 512.
            Array.Copy(data, p * 512, sector, 0, Math.Min(512, data.Length - p * 512))
            Dim page = written.Skip(p * 528).Take(528).ToArray
            Assert.Equal(sector.Skip(212).Take(300), page.Take(300))
            Assert.Equal(sector.Take(212), page.Skip(300).Take(212))
            Assert.Equal(hamming.GenerateECC(sector), page.Skip(512).Take(3))
            ' Bytes 515 to 527 of the 16-byte spare are not in the layout.
            Assert.All(page.Skip(515), Sub(b) Assert.Equal(&HFF, b))
        Next
    End Sub

    <Fact>
    Sub A_failed_create_is_reported()
        Dim input As String = TempFile(New Byte(99) {})
        Dim main = OpenLayout(input, TempPath())
        AddLayout(main)
        ' The input is deleted after it was picked, so Create fails while reading it; Main still
        ' closes.
        IO.File.Delete(input)
        Assert.Equal("Error creating file", Create(main).Last)
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Sub Overlapping_items_are_refused_on_create()
        Dim output As String = TempPath()
        Using main = OpenLayout(TempFile(New Byte(99) {}), output)
            Answer(AddressOf main.cmd_add_item.PerformClick, NewItem("Data 1", "0"))
            ' The 3-byte ECC at 510 covers 510 to 512, overlapping the 512 data bytes at 0. The
            ' add is accepted, and only Create checks for overlap.
            Answer(AddressOf main.cmd_add_item.PerformClick, NewItem("ECC 1", "510"))
            Dim captions = Answer(AddressOf main.cmd_create.PerformClick)
            Assert.Equal({"Error processing layout"}, captions)
            Assert.True(main.Visible)
            ' The refused layout leaves Main open and writes no output.
            Assert.False(IO.File.Exists(output))
        End Using
    End Sub
End Class
