<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_new_item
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
        Me.cb_data_type = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmd_add = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPageOffset = New System.Windows.Forms.TextBox()
        Me.uiLength = New DoxBoxes.Uint16Box()
        Me.SuspendLayout()
        '
        'cb_data_type
        '
        Me.cb_data_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_data_type.FormattingEnabled = True
        Me.cb_data_type.Location = New System.Drawing.Point(10, 29)
        Me.cb_data_type.Name = "cb_data_type"
        Me.cb_data_type.Size = New System.Drawing.Size(163, 21)
        Me.cb_data_type.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(59, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Data type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(110, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Length"
        '
        'cmd_add
        '
        Me.cmd_add.Location = New System.Drawing.Point(51, 110)
        Me.cmd_add.Name = "cmd_add"
        Me.cmd_add.Size = New System.Drawing.Size(75, 27)
        Me.cmd_add.TabIndex = 14
        Me.cmd_add.Text = "Add"
        Me.cmd_add.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Page offset"
        '
        'txtPageOffset
        '
        Me.txtPageOffset.Location = New System.Drawing.Point(10, 79)
        Me.txtPageOffset.Name = "txtPageOffset"
        Me.txtPageOffset.Size = New System.Drawing.Size(82, 20)
        Me.txtPageOffset.TabIndex = 17
        '
        'uiLength
        '
        Me.uiLength.AllowNull = True
        Me.uiLength.Location = New System.Drawing.Point(98, 79)
        Me.uiLength.MaxValue = 65535
        Me.uiLength.MinValue = 0
        Me.uiLength.Name = "uiLength"
        Me.uiLength.Size = New System.Drawing.Size(75, 20)
        Me.uiLength.TabIndex = 12
        '
        'Frm_new_item
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(185, 148)
        Me.Controls.Add(Me.txtPageOffset)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmd_add)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiLength)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cb_data_type)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_new_item"
        Me.Text = "Add new item"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cb_data_type As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents uiLength As DoxBoxes.Uint16Box
    Friend WithEvents Label1 As Label
    Friend WithEvents cmd_add As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPageOffset As TextBox
End Class
