<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.panel_io = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_output_file = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmd_open_file = New System.Windows.Forms.Button()
        Me.cmd_save_file = New System.Windows.Forms.Button()
        Me.txt_input_file = New System.Windows.Forms.TextBox()
        Me.lv_layout = New System.Windows.Forms.ListView()
        Me.c_datatype = New System.Windows.Forms.ColumnHeader()
        Me.c_offset = New System.Windows.Forms.ColumnHeader()
        Me.c_src_offset = New System.Windows.Forms.ColumnHeader()
        Me.c_length = New System.Windows.Forms.ColumnHeader()
        Me.cmd_add_item = New System.Windows.Forms.Button()
        Me.cmd_remove_item = New System.Windows.Forms.Button()
        Me.cb_ECC_BITERR = New System.Windows.Forms.ComboBox()
        Me.lbl_nandecc_biterror = New System.Windows.Forms.Label()
        Me.rb_ECC_BHC = New System.Windows.Forms.RadioButton()
        Me.rb_ECC_ReedSolomon = New System.Windows.Forms.RadioButton()
        Me.rb_ECC_Hamming = New System.Windows.Forms.RadioButton()
        Me.lbl_nandecc_algorithm = New System.Windows.Forms.Label()
        Me.panel_ecc = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cb_rs_reverse_data = New System.Windows.Forms.CheckBox()
        Me.lbl_ecc_size = New System.Windows.Forms.Label()
        Me.lbl_total_page_size = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cb_spare_size = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cb_page_size = New System.Windows.Forms.ComboBox()
        Me.panel_layout = New System.Windows.Forms.Panel()
        Me.cmd_create = New System.Windows.Forms.Button()
        Me.cmd_next = New System.Windows.Forms.Button()
        Me.cmd_back = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cb_sym_width = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.panel_io.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_ecc.SuspendLayout()
        Me.panel_layout.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_io
        '
        Me.panel_io.Controls.Add(Me.PictureBox1)
        Me.panel_io.Controls.Add(Me.Label2)
        Me.panel_io.Controls.Add(Me.Label4)
        Me.panel_io.Controls.Add(Me.txt_output_file)
        Me.panel_io.Controls.Add(Me.Label1)
        Me.panel_io.Controls.Add(Me.cmd_open_file)
        Me.panel_io.Controls.Add(Me.cmd_save_file)
        Me.panel_io.Controls.Add(Me.txt_input_file)
        Me.panel_io.Location = New System.Drawing.Point(12, 12)
        Me.panel_io.Name = "panel_io"
        Me.panel_io.Size = New System.Drawing.Size(433, 220)
        Me.panel_io.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.ec_small_logo
        Me.PictureBox1.Location = New System.Drawing.Point(11, 153)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(419, 50)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Output file"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(251, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Select the file that will be used to build the ouput file"
        '
        'txt_output_file
        '
        Me.txt_output_file.Location = New System.Drawing.Point(11, 106)
        Me.txt_output_file.Name = "txt_output_file"
        Me.txt_output_file.ReadOnly = True
        Me.txt_output_file.Size = New System.Drawing.Size(342, 20)
        Me.txt_output_file.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Input file"
        '
        'cmd_open_file
        '
        Me.cmd_open_file.Location = New System.Drawing.Point(359, 52)
        Me.cmd_open_file.Name = "cmd_open_file"
        Me.cmd_open_file.Size = New System.Drawing.Size(62, 25)
        Me.cmd_open_file.TabIndex = 1
        Me.cmd_open_file.Text = "Open"
        Me.cmd_open_file.UseVisualStyleBackColor = True
        '
        'cmd_save_file
        '
        Me.cmd_save_file.Location = New System.Drawing.Point(359, 103)
        Me.cmd_save_file.Name = "cmd_save_file"
        Me.cmd_save_file.Size = New System.Drawing.Size(62, 25)
        Me.cmd_save_file.TabIndex = 4
        Me.cmd_save_file.Text = "Save"
        Me.cmd_save_file.UseVisualStyleBackColor = True
        '
        'txt_input_file
        '
        Me.txt_input_file.Location = New System.Drawing.Point(11, 55)
        Me.txt_input_file.Name = "txt_input_file"
        Me.txt_input_file.ReadOnly = True
        Me.txt_input_file.Size = New System.Drawing.Size(342, 20)
        Me.txt_input_file.TabIndex = 2
        '
        'lv_layout
        '
        Me.lv_layout.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.c_datatype, Me.c_offset, Me.c_src_offset, Me.c_length})
        Me.lv_layout.FullRowSelect = True
        Me.lv_layout.GridLines = True
        Me.lv_layout.Location = New System.Drawing.Point(11, 3)
        Me.lv_layout.MultiSelect = False
        Me.lv_layout.Name = "lv_layout"
        Me.lv_layout.ShowGroups = False
        Me.lv_layout.Size = New System.Drawing.Size(410, 169)
        Me.lv_layout.TabIndex = 1
        Me.lv_layout.UseCompatibleStateImageBehavior = False
        Me.lv_layout.View = System.Windows.Forms.View.Details
        '
        'c_datatype
        '
        Me.c_datatype.Text = "Data type"
        Me.c_datatype.Width = 110
        '
        'c_offset
        '
        Me.c_offset.Text = "Page offset"
        Me.c_offset.Width = 90
        '
        'c_src_offset
        '
        Me.c_src_offset.Text = "Data offset"
        Me.c_src_offset.Width = 90
        '
        'c_length
        '
        Me.c_length.Text = "Data length"
        Me.c_length.Width = 90
        '
        'cmd_add_item
        '
        Me.cmd_add_item.Location = New System.Drawing.Point(11, 178)
        Me.cmd_add_item.Name = "cmd_add_item"
        Me.cmd_add_item.Size = New System.Drawing.Size(62, 25)
        Me.cmd_add_item.TabIndex = 5
        Me.cmd_add_item.Text = "Add"
        Me.cmd_add_item.UseVisualStyleBackColor = True
        '
        'cmd_remove_item
        '
        Me.cmd_remove_item.Location = New System.Drawing.Point(79, 178)
        Me.cmd_remove_item.Name = "cmd_remove_item"
        Me.cmd_remove_item.Size = New System.Drawing.Size(62, 25)
        Me.cmd_remove_item.TabIndex = 6
        Me.cmd_remove_item.Text = "Remove"
        Me.cmd_remove_item.UseVisualStyleBackColor = True
        '
        'cb_ECC_BITERR
        '
        Me.cb_ECC_BITERR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_ECC_BITERR.FormattingEnabled = True
        Me.cb_ECC_BITERR.Items.AddRange(New Object() {"1-bit", "2-bit", "4-bit", "8-bit", "10-bit", "14-bit"})
        Me.cb_ECC_BITERR.Location = New System.Drawing.Point(194, 69)
        Me.cb_ECC_BITERR.Name = "cb_ECC_BITERR"
        Me.cb_ECC_BITERR.Size = New System.Drawing.Size(80, 21)
        Me.cb_ECC_BITERR.TabIndex = 16
        '
        'lbl_nandecc_biterror
        '
        Me.lbl_nandecc_biterror.AutoSize = True
        Me.lbl_nandecc_biterror.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_nandecc_biterror.Location = New System.Drawing.Point(191, 52)
        Me.lbl_nandecc_biterror.Name = "lbl_nandecc_biterror"
        Me.lbl_nandecc_biterror.Size = New System.Drawing.Size(52, 13)
        Me.lbl_nandecc_biterror.TabIndex = 18
        Me.lbl_nandecc_biterror.Text = "Bit-error"
        '
        'rb_ECC_BHC
        '
        Me.rb_ECC_BHC.AutoSize = True
        Me.rb_ECC_BHC.Location = New System.Drawing.Point(214, 128)
        Me.rb_ECC_BHC.Name = "rb_ECC_BHC"
        Me.rb_ECC_BHC.Size = New System.Drawing.Size(79, 17)
        Me.rb_ECC_BHC.TabIndex = 15
        Me.rb_ECC_BHC.TabStop = True
        Me.rb_ECC_BHC.Text = "Binary BHC"
        Me.rb_ECC_BHC.UseVisualStyleBackColor = True
        '
        'rb_ECC_ReedSolomon
        '
        Me.rb_ECC_ReedSolomon.AutoSize = True
        Me.rb_ECC_ReedSolomon.Location = New System.Drawing.Point(105, 128)
        Me.rb_ECC_ReedSolomon.Name = "rb_ECC_ReedSolomon"
        Me.rb_ECC_ReedSolomon.Size = New System.Drawing.Size(95, 17)
        Me.rb_ECC_ReedSolomon.TabIndex = 14
        Me.rb_ECC_ReedSolomon.TabStop = True
        Me.rb_ECC_ReedSolomon.Text = "Reed-Solomon"
        Me.rb_ECC_ReedSolomon.UseVisualStyleBackColor = True
        '
        'rb_ECC_Hamming
        '
        Me.rb_ECC_Hamming.AutoSize = True
        Me.rb_ECC_Hamming.Location = New System.Drawing.Point(22, 128)
        Me.rb_ECC_Hamming.Name = "rb_ECC_Hamming"
        Me.rb_ECC_Hamming.Size = New System.Drawing.Size(69, 17)
        Me.rb_ECC_Hamming.TabIndex = 13
        Me.rb_ECC_Hamming.TabStop = True
        Me.rb_ECC_Hamming.Text = "Hamming"
        Me.rb_ECC_Hamming.UseVisualStyleBackColor = True
        '
        'lbl_nandecc_algorithm
        '
        Me.lbl_nandecc_algorithm.AutoSize = True
        Me.lbl_nandecc_algorithm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_nandecc_algorithm.Location = New System.Drawing.Point(18, 105)
        Me.lbl_nandecc_algorithm.Name = "lbl_nandecc_algorithm"
        Me.lbl_nandecc_algorithm.Size = New System.Drawing.Size(86, 13)
        Me.lbl_nandecc_algorithm.TabIndex = 12
        Me.lbl_nandecc_algorithm.Text = "ECC algorithm"
        '
        'panel_ecc
        '
        Me.panel_ecc.Controls.Add(Me.cb_sym_width)
        Me.panel_ecc.Controls.Add(Me.Label8)
        Me.panel_ecc.Controls.Add(Me.Label6)
        Me.panel_ecc.Controls.Add(Me.cb_rs_reverse_data)
        Me.panel_ecc.Controls.Add(Me.lbl_ecc_size)
        Me.panel_ecc.Controls.Add(Me.lbl_total_page_size)
        Me.panel_ecc.Controls.Add(Me.Label5)
        Me.panel_ecc.Controls.Add(Me.cb_spare_size)
        Me.panel_ecc.Controls.Add(Me.Label3)
        Me.panel_ecc.Controls.Add(Me.cb_page_size)
        Me.panel_ecc.Controls.Add(Me.cb_ECC_BITERR)
        Me.panel_ecc.Controls.Add(Me.lbl_nandecc_algorithm)
        Me.panel_ecc.Controls.Add(Me.lbl_nandecc_biterror)
        Me.panel_ecc.Controls.Add(Me.rb_ECC_Hamming)
        Me.panel_ecc.Controls.Add(Me.rb_ECC_BHC)
        Me.panel_ecc.Controls.Add(Me.rb_ECC_ReedSolomon)
        Me.panel_ecc.Location = New System.Drawing.Point(12, 238)
        Me.panel_ecc.Name = "panel_ecc"
        Me.panel_ecc.Size = New System.Drawing.Size(433, 220)
        Me.panel_ecc.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(285, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Specify page and ECC settings for the target NAND device"
        '
        'cb_rs_reverse_data
        '
        Me.cb_rs_reverse_data.AutoSize = True
        Me.cb_rs_reverse_data.Location = New System.Drawing.Point(21, 169)
        Me.cb_rs_reverse_data.Name = "cb_rs_reverse_data"
        Me.cb_rs_reverse_data.Size = New System.Drawing.Size(116, 17)
        Me.cb_rs_reverse_data.TabIndex = 24
        Me.cb_rs_reverse_data.Text = "Reverse byte order"
        Me.cb_rs_reverse_data.UseVisualStyleBackColor = True
        '
        'lbl_ecc_size
        '
        Me.lbl_ecc_size.AutoSize = True
        Me.lbl_ecc_size.Location = New System.Drawing.Point(313, 170)
        Me.lbl_ecc_size.Name = "lbl_ecc_size"
        Me.lbl_ecc_size.Size = New System.Drawing.Size(86, 13)
        Me.lbl_ecc_size.TabIndex = 23
        Me.lbl_ecc_size.Text = "ECC data size: X"
        '
        'lbl_total_page_size
        '
        Me.lbl_total_page_size.AutoSize = True
        Me.lbl_total_page_size.Location = New System.Drawing.Point(151, 170)
        Me.lbl_total_page_size.Name = "lbl_total_page_size"
        Me.lbl_total_page_size.Size = New System.Drawing.Size(92, 13)
        Me.lbl_total_page_size.TabIndex = 22
        Me.lbl_total_page_size.Text = "Total page size: X"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(102, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Spare size"
        '
        'cb_spare_size
        '
        Me.cb_spare_size.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_spare_size.FormattingEnabled = True
        Me.cb_spare_size.Items.AddRange(New Object() {"16 bytes", "64 bytes", "112 bytes", "128 bytes"})
        Me.cb_spare_size.Location = New System.Drawing.Point(105, 69)
        Me.cb_spare_size.Name = "cb_spare_size"
        Me.cb_spare_size.Size = New System.Drawing.Size(83, 21)
        Me.cb_spare_size.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Page size"
        '
        'cb_page_size
        '
        Me.cb_page_size.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_page_size.FormattingEnabled = True
        Me.cb_page_size.Items.AddRange(New Object() {"512 bytes", "2048 bytes", "4096 bytes", "8192 bytes"})
        Me.cb_page_size.Location = New System.Drawing.Point(16, 69)
        Me.cb_page_size.Name = "cb_page_size"
        Me.cb_page_size.Size = New System.Drawing.Size(83, 21)
        Me.cb_page_size.TabIndex = 19
        '
        'panel_layout
        '
        Me.panel_layout.Controls.Add(Me.lv_layout)
        Me.panel_layout.Controls.Add(Me.cmd_add_item)
        Me.panel_layout.Controls.Add(Me.cmd_remove_item)
        Me.panel_layout.Location = New System.Drawing.Point(12, 464)
        Me.panel_layout.Name = "panel_layout"
        Me.panel_layout.Size = New System.Drawing.Size(433, 220)
        Me.panel_layout.TabIndex = 20
        '
        'cmd_create
        '
        Me.cmd_create.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_create.Location = New System.Drawing.Point(371, 688)
        Me.cmd_create.Name = "cmd_create"
        Me.cmd_create.Size = New System.Drawing.Size(74, 25)
        Me.cmd_create.TabIndex = 21
        Me.cmd_create.Text = "Create"
        Me.cmd_create.UseVisualStyleBackColor = True
        '
        'cmd_next
        '
        Me.cmd_next.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_next.Location = New System.Drawing.Point(292, 688)
        Me.cmd_next.Name = "cmd_next"
        Me.cmd_next.Size = New System.Drawing.Size(74, 25)
        Me.cmd_next.TabIndex = 22
        Me.cmd_next.Text = "Next"
        Me.cmd_next.UseVisualStyleBackColor = True
        '
        'cmd_back
        '
        Me.cmd_back.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_back.Location = New System.Drawing.Point(214, 688)
        Me.cmd_back.Name = "cmd_back"
        Me.cmd_back.Size = New System.Drawing.Size(74, 25)
        Me.cmd_back.TabIndex = 23
        Me.cmd_back.Text = "Back"
        Me.cmd_back.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 694)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Version 1.00"
        '
        'cb_sym_width
        '
        Me.cb_sym_width.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_sym_width.FormattingEnabled = True
        Me.cb_sym_width.Items.AddRange(New Object() {"8-bit", "9-bit", "10-bit"})
        Me.cb_sym_width.Location = New System.Drawing.Point(280, 69)
        Me.cb_sym_width.Name = "cb_sym_width"
        Me.cb_sym_width.Size = New System.Drawing.Size(80, 21)
        Me.cb_sym_width.TabIndex = 26
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(277, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Symbol width"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 718)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmd_back)
        Me.Controls.Add(Me.cmd_next)
        Me.Controls.Add(Me.cmd_create)
        Me.Controls.Add(Me.panel_layout)
        Me.Controls.Add(Me.panel_ecc)
        Me.Controls.Add(Me.panel_io)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.Text = "NAND Boot Utility by devsite.example"
        Me.panel_io.ResumeLayout(False)
        Me.panel_io.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_ecc.ResumeLayout(False)
        Me.panel_ecc.PerformLayout()
        Me.panel_layout.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panel_io As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_output_file As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmd_open_file As System.Windows.Forms.Button
    Friend WithEvents cmd_save_file As System.Windows.Forms.Button
    Friend WithEvents txt_input_file As System.Windows.Forms.TextBox
    Friend WithEvents lv_layout As System.Windows.Forms.ListView
    Friend WithEvents c_datatype As System.Windows.Forms.ColumnHeader
    Friend WithEvents c_offset As System.Windows.Forms.ColumnHeader
    Friend WithEvents c_length As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmd_add_item As System.Windows.Forms.Button
    Friend WithEvents cmd_remove_item As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cb_ECC_BITERR As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_nandecc_biterror As System.Windows.Forms.Label
    Friend WithEvents rb_ECC_BHC As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ECC_ReedSolomon As System.Windows.Forms.RadioButton
    Friend WithEvents rb_ECC_Hamming As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_nandecc_algorithm As System.Windows.Forms.Label
    Friend WithEvents panel_ecc As System.Windows.Forms.Panel
    Friend WithEvents panel_layout As System.Windows.Forms.Panel
    Friend WithEvents lbl_total_page_size As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cb_spare_size As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cb_page_size As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ecc_size As System.Windows.Forms.Label
    Friend WithEvents cb_rs_reverse_data As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_create As System.Windows.Forms.Button
    Friend WithEvents cmd_next As System.Windows.Forms.Button
    Friend WithEvents cmd_back As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents c_src_offset As System.Windows.Forms.ColumnHeader
    Friend WithEvents cb_sym_width As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
