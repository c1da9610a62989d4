Partial Class Form2
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナー生成のコード "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me._Label5_33.BackColor = System.Drawing.Color.Yellow
        Me._Label5_33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_33.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_33, CType(33, Short))
        Me._Label5_33.Location = New System.Drawing.Point(156, 181)
        Me._Label5_33.Name = "_Label5_33"
        Me._Label5_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_33.Size = New System.Drawing.Size(40, 14)
        Me._Label5_33.TabIndex = 178
        Me._Label5_33.Text = "Label5"
        Me._Label5_33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_33.Visible = False
        Me._Label5_32.AutoSize = True
        Me._Label5_32.BackColor = System.Drawing.Color.Yellow
        Me._Label5_32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_32.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_32, CType(32, Short))
        Me._Label5_32.Location = New System.Drawing.Point(119, 158)
        Me._Label5_32.Name = "_Label5_32"
        Me._Label5_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_32.Size = New System.Drawing.Size(40, 14)
        Me._Label5_32.TabIndex = 162
        Me._Label5_32.Text = "Label5"
        Me._Label5_32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_32.Visible = False
        Me._Label5_31.AutoSize = True
        Me._Label5_31.BackColor = System.Drawing.Color.Yellow
        Me._Label5_31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_31.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_31, CType(31, Short))
        Me._Label5_31.Location = New System.Drawing.Point(119, 158)
        Me._Label5_31.Name = "_Label5_31"
        Me._Label5_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_31.Size = New System.Drawing.Size(40, 14)
        Me._Label5_31.TabIndex = 161
        Me._Label5_31.Text = "Label5"
        Me._Label5_31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_31.Visible = False
        Me._Label5_30.AutoSize = True
        Me._Label5_30.BackColor = System.Drawing.Color.Yellow
        Me._Label5_30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_30.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_30, CType(30, Short))
        Me._Label5_30.Location = New System.Drawing.Point(119, 158)
        Me._Label5_30.Name = "_Label5_30"
        Me._Label5_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_30.Size = New System.Drawing.Size(40, 14)
        Me._Label5_30.TabIndex = 160
        Me._Label5_30.Text = "Label5"
        Me._Label5_30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_30.Visible = False
        Me._Label5_29.AutoSize = True
        Me._Label5_29.BackColor = System.Drawing.Color.Yellow
        Me._Label5_29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_29.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_29, CType(29, Short))
        Me._Label5_29.Location = New System.Drawing.Point(119, 158)
        Me._Label5_29.Name = "_Label5_29"
        Me._Label5_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_29.Size = New System.Drawing.Size(40, 14)
        Me._Label5_29.TabIndex = 159
        Me._Label5_29.Text = "Label5"
        Me._Label5_29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_29.Visible = False
        Me._Label5_28.AutoSize = True
        Me._Label5_28.BackColor = System.Drawing.Color.Yellow
        Me._Label5_28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_28.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_28, CType(28, Short))
        Me._Label5_28.Location = New System.Drawing.Point(119, 158)
        Me._Label5_28.Name = "_Label5_28"
        Me._Label5_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_28.Size = New System.Drawing.Size(40, 14)
        Me._Label5_28.TabIndex = 158
        Me._Label5_28.Text = "Label5"
        Me._Label5_28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_28.Visible = False
        Me._Label5_27.AutoSize = True
        Me._Label5_27.BackColor = System.Drawing.Color.Yellow
        Me._Label5_27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_27.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_27, CType(27, Short))
        Me._Label5_27.Location = New System.Drawing.Point(119, 158)
        Me._Label5_27.Name = "_Label5_27"
        Me._Label5_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_27.Size = New System.Drawing.Size(40, 14)
        Me._Label5_27.TabIndex = 157
        Me._Label5_27.Text = "Label5"
        Me._Label5_27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_27.Visible = False
        Me._Label5_26.AutoSize = True
        Me._Label5_26.BackColor = System.Drawing.Color.Yellow
        Me._Label5_26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_26.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_26, CType(26, Short))
        Me._Label5_26.Location = New System.Drawing.Point(119, 158)
        Me._Label5_26.Name = "_Label5_26"
        Me._Label5_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_26.Size = New System.Drawing.Size(40, 14)
        Me._Label5_26.TabIndex = 156
        Me._Label5_26.Text = "Label5"
        Me._Label5_26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_26.Visible = False
        Me._Label5_25.AutoSize = True
        Me._Label5_25.BackColor = System.Drawing.Color.Yellow
        Me._Label5_25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_25.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_25, CType(25, Short))
        Me._Label5_25.Location = New System.Drawing.Point(119, 158)
        Me._Label5_25.Name = "_Label5_25"
        Me._Label5_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_25.Size = New System.Drawing.Size(40, 14)
        Me._Label5_25.TabIndex = 155
        Me._Label5_25.Text = "Label5"
        Me._Label5_25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_25.Visible = False
        Me._Label5_24.AutoSize = True
        Me._Label5_24.BackColor = System.Drawing.Color.Yellow
        Me._Label5_24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_24, CType(24, Short))
        Me._Label5_24.Location = New System.Drawing.Point(119, 158)
        Me._Label5_24.Name = "_Label5_24"
        Me._Label5_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_24.Size = New System.Drawing.Size(40, 14)
        Me._Label5_24.TabIndex = 154
        Me._Label5_24.Text = "Label5"
        Me._Label5_24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_24.Visible = False
        Me._Label5_23.AutoSize = True
        Me._Label5_23.BackColor = System.Drawing.Color.Yellow
        Me._Label5_23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_23.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_23, CType(23, Short))
        Me._Label5_23.Location = New System.Drawing.Point(119, 158)
        Me._Label5_23.Name = "_Label5_23"
        Me._Label5_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_23.Size = New System.Drawing.Size(40, 14)
        Me._Label5_23.TabIndex = 153
        Me._Label5_23.Text = "Label5"
        Me._Label5_23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_23.Visible = False
        Me._Label5_22.AutoSize = True
        Me._Label5_22.BackColor = System.Drawing.Color.Yellow
        Me._Label5_22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_22.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_22, CType(22, Short))
        Me._Label5_22.Location = New System.Drawing.Point(119, 158)
        Me._Label5_22.Name = "_Label5_22"
        Me._Label5_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_22.Size = New System.Drawing.Size(40, 14)
        Me._Label5_22.TabIndex = 152
        Me._Label5_22.Text = "Label5"
        Me._Label5_22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_22.Visible = False
        Me._Label5_21.AutoSize = True
        Me._Label5_21.BackColor = System.Drawing.Color.Yellow
        Me._Label5_21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_21.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_21, CType(21, Short))
        Me._Label5_21.Location = New System.Drawing.Point(119, 158)
        Me._Label5_21.Name = "_Label5_21"
        Me._Label5_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_21.Size = New System.Drawing.Size(40, 14)
        Me._Label5_21.TabIndex = 151
        Me._Label5_21.Text = "Label5"
        Me._Label5_21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_21.Visible = False
        Me._Label5_20.AutoSize = True
        Me._Label5_20.BackColor = System.Drawing.Color.Yellow
        Me._Label5_20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_20.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_20, CType(20, Short))
        Me._Label5_20.Location = New System.Drawing.Point(119, 158)
        Me._Label5_20.Name = "_Label5_20"
        Me._Label5_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_20.Size = New System.Drawing.Size(40, 14)
        Me._Label5_20.TabIndex = 150
        Me._Label5_20.Text = "Label5"
        Me._Label5_20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_20.Visible = False
        Me._Label5_19.AutoSize = True
        Me._Label5_19.BackColor = System.Drawing.Color.Yellow
        Me._Label5_19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_19, CType(19, Short))
        Me._Label5_19.Location = New System.Drawing.Point(119, 158)
        Me._Label5_19.Name = "_Label5_19"
        Me._Label5_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_19.Size = New System.Drawing.Size(40, 14)
        Me._Label5_19.TabIndex = 149
        Me._Label5_19.Text = "Label5"
        Me._Label5_19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_19.Visible = False
        Me._Label5_18.AutoSize = True
        Me._Label5_18.BackColor = System.Drawing.Color.Yellow
        Me._Label5_18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_18, CType(18, Short))
        Me._Label5_18.Location = New System.Drawing.Point(119, 158)
        Me._Label5_18.Name = "_Label5_18"
        Me._Label5_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_18.Size = New System.Drawing.Size(40, 14)
        Me._Label5_18.TabIndex = 148
        Me._Label5_18.Text = "Label5"
        Me._Label5_18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_18.Visible = False
        Me._Label5_17.AutoSize = True
        Me._Label5_17.BackColor = System.Drawing.Color.Yellow
        Me._Label5_17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_17, CType(17, Short))
        Me._Label5_17.Location = New System.Drawing.Point(119, 158)
        Me._Label5_17.Name = "_Label5_17"
        Me._Label5_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_17.Size = New System.Drawing.Size(40, 14)
        Me._Label5_17.TabIndex = 147
        Me._Label5_17.Text = "Label5"
        Me._Label5_17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_17.Visible = False
        Me._Label5_16.AutoSize = True
        Me._Label5_16.BackColor = System.Drawing.Color.Yellow
        Me._Label5_16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_16, CType(16, Short))
        Me._Label5_16.Location = New System.Drawing.Point(119, 158)
        Me._Label5_16.Name = "_Label5_16"
        Me._Label5_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_16.Size = New System.Drawing.Size(40, 14)
        Me._Label5_16.TabIndex = 146
        Me._Label5_16.Text = "Label5"
        Me._Label5_16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_16.Visible = False
        Me._Label5_15.AutoSize = True
        Me._Label5_15.BackColor = System.Drawing.Color.Yellow
        Me._Label5_15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_15, CType(15, Short))
        Me._Label5_15.Location = New System.Drawing.Point(119, 158)
        Me._Label5_15.Name = "_Label5_15"
        Me._Label5_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_15.Size = New System.Drawing.Size(40, 14)
        Me._Label5_15.TabIndex = 145
        Me._Label5_15.Text = "Label5"
        Me._Label5_15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_15.Visible = False
        Me._Label5_14.AutoSize = True
        Me._Label5_14.BackColor = System.Drawing.Color.Yellow
        Me._Label5_14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_14, CType(14, Short))
        Me._Label5_14.Location = New System.Drawing.Point(119, 158)
        Me._Label5_14.Name = "_Label5_14"
        Me._Label5_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_14.Size = New System.Drawing.Size(40, 14)
        Me._Label5_14.TabIndex = 144
        Me._Label5_14.Text = "Label5"
        Me._Label5_14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_14.Visible = False
        Me._Label5_13.AutoSize = True
        Me._Label5_13.BackColor = System.Drawing.Color.Yellow
        Me._Label5_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_13, CType(13, Short))
        Me._Label5_13.Location = New System.Drawing.Point(119, 158)
        Me._Label5_13.Name = "_Label5_13"
        Me._Label5_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_13.Size = New System.Drawing.Size(40, 14)
        Me._Label5_13.TabIndex = 143
        Me._Label5_13.Text = "Label5"
        Me._Label5_13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_13.Visible = False
        Me._Label5_12.AutoSize = True
        Me._Label5_12.BackColor = System.Drawing.Color.Yellow
        Me._Label5_12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_12, CType(12, Short))
        Me._Label5_12.Location = New System.Drawing.Point(119, 158)
        Me._Label5_12.Name = "_Label5_12"
        Me._Label5_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_12.Size = New System.Drawing.Size(40, 14)
        Me._Label5_12.TabIndex = 142
        Me._Label5_12.Text = "Label5"
        Me._Label5_12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_12.Visible = False
        Me._Label5_11.AutoSize = True
        Me._Label5_11.BackColor = System.Drawing.Color.Yellow
        Me._Label5_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_11, CType(11, Short))
        Me._Label5_11.Location = New System.Drawing.Point(119, 158)
        Me._Label5_11.Name = "_Label5_11"
        Me._Label5_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_11.Size = New System.Drawing.Size(40, 14)
        Me._Label5_11.TabIndex = 141
        Me._Label5_11.Text = "Label5"
        Me._Label5_11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_11.Visible = False
        Me._Label5_10.AutoSize = True
        Me._Label5_10.BackColor = System.Drawing.Color.Yellow
        Me._Label5_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_10, CType(10, Short))
        Me._Label5_10.Location = New System.Drawing.Point(119, 158)
        Me._Label5_10.Name = "_Label5_10"
        Me._Label5_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_10.Size = New System.Drawing.Size(40, 14)
        Me._Label5_10.TabIndex = 140
        Me._Label5_10.Text = "Label5"
        Me._Label5_10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_10.Visible = False
        Me._Label5_9.AutoSize = True
        Me._Label5_9.BackColor = System.Drawing.Color.Yellow
        Me._Label5_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_9, CType(9, Short))
        Me._Label5_9.Location = New System.Drawing.Point(119, 158)
        Me._Label5_9.Name = "_Label5_9"
        Me._Label5_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_9.Size = New System.Drawing.Size(40, 14)
        Me._Label5_9.TabIndex = 139
        Me._Label5_9.Text = "Label5"
        Me._Label5_9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_9.Visible = False
        Me._Label5_8.AutoSize = True
        Me._Label5_8.BackColor = System.Drawing.Color.Yellow
        Me._Label5_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_8, CType(8, Short))
        Me._Label5_8.Location = New System.Drawing.Point(119, 158)
        Me._Label5_8.Name = "_Label5_8"
        Me._Label5_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_8.Size = New System.Drawing.Size(40, 14)
        Me._Label5_8.TabIndex = 138
        Me._Label5_8.Text = "Label5"
        Me._Label5_8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_8.Visible = False
        Me._Label5_7.AutoSize = True
        Me._Label5_7.BackColor = System.Drawing.Color.Yellow
        Me._Label5_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_7, CType(7, Short))
        Me._Label5_7.Location = New System.Drawing.Point(119, 158)
        Me._Label5_7.Name = "_Label5_7"
        Me._Label5_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_7.Size = New System.Drawing.Size(40, 14)
        Me._Label5_7.TabIndex = 137
        Me._Label5_7.Text = "Label5"
        Me._Label5_7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_7.Visible = False
        Me._Label5_6.AutoSize = True
        Me._Label5_6.BackColor = System.Drawing.Color.Yellow
        Me._Label5_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_6, CType(6, Short))
        Me._Label5_6.Location = New System.Drawing.Point(119, 158)
        Me._Label5_6.Name = "_Label5_6"
        Me._Label5_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_6.Size = New System.Drawing.Size(40, 14)
        Me._Label5_6.TabIndex = 136
        Me._Label5_6.Text = "Label5"
        Me._Label5_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_6.Visible = False
        Me._Label5_5.AutoSize = True
        Me._Label5_5.BackColor = System.Drawing.Color.Yellow
        Me._Label5_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_5, CType(5, Short))
        Me._Label5_5.Location = New System.Drawing.Point(119, 158)
        Me._Label5_5.Name = "_Label5_5"
        Me._Label5_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_5.Size = New System.Drawing.Size(40, 14)
        Me._Label5_5.TabIndex = 135
        Me._Label5_5.Text = "Label5"
        Me._Label5_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_5.Visible = False
        Me._Label5_4.AutoSize = True
        Me._Label5_4.BackColor = System.Drawing.Color.Yellow
        Me._Label5_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_4, CType(4, Short))
        Me._Label5_4.Location = New System.Drawing.Point(119, 158)
        Me._Label5_4.Name = "_Label5_4"
        Me._Label5_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_4.Size = New System.Drawing.Size(40, 14)
        Me._Label5_4.TabIndex = 134
        Me._Label5_4.Text = "Label5"
        Me._Label5_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_4.Visible = False
        Me._Label5_3.AutoSize = True
        Me._Label5_3.BackColor = System.Drawing.Color.Yellow
        Me._Label5_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_3, CType(3, Short))
        Me._Label5_3.Location = New System.Drawing.Point(119, 158)
        Me._Label5_3.Name = "_Label5_3"
        Me._Label5_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_3.Size = New System.Drawing.Size(40, 14)
        Me._Label5_3.TabIndex = 133
        Me._Label5_3.Text = "Label5"
        Me._Label5_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_3.Visible = False
        Me._Label5_2.AutoSize = True
        Me._Label5_2.BackColor = System.Drawing.Color.Yellow
        Me._Label5_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_2, CType(2, Short))
        Me._Label5_2.Location = New System.Drawing.Point(119, 158)
        Me._Label5_2.Name = "_Label5_2"
        Me._Label5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_2.Size = New System.Drawing.Size(40, 14)
        Me._Label5_2.TabIndex = 132
        Me._Label5_2.Text = "Label5"
        Me._Label5_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_2.Visible = False
        Me._Label5_1.AutoSize = True
        Me._Label5_1.BackColor = System.Drawing.Color.Yellow
        Me._Label5_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_1, CType(1, Short))
        Me._Label5_1.Location = New System.Drawing.Point(119, 158)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(40, 14)
        Me._Label5_1.TabIndex = 131
        Me._Label5_1.Text = "Label5"
        Me._Label5_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Label5_1.Visible = False
        Me.Picture3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Picture3.BackColor = System.Drawing.Color.White
        Me.Picture3.BackgroundImage = CType(resources.GetObject("Picture3.BackgroundImage"), System.Drawing.Image)
        Me.Picture3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture3.Location = New System.Drawing.Point(2105, 805)
        Me.Picture3.Margin = New System.Windows.Forms.Padding(0)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(110, 133)
        Me.Picture3.TabIndex = 105
        Me.Picture3.TabStop = False
        Me.Picture3.Visible = False
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(205, 294)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(65, 28)
        Me.PictureBox1.TabIndex = 139
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(345, 296)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(67, 26)
        Me.PictureBox2.TabIndex = 140
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(165, 470)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(256, 256)
        Me.PictureBox3.TabIndex = 141
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(88, 16)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(57, 25)
        Me.Command4.TabIndex = 70
        Me.Command4.Text = "ジャンプ"
        Me.Command4.UseVisualStyleBackColor = False
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Text3.Location = New System.Drawing.Point(12, 20)
        Me.Text3.MaxLength = 0
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(53, 20)
        Me.Text3.TabIndex = 71
        Me.Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Frame6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.Text3)
        Me.Frame6.Controls.Add(Me.Command4)
        Me.Frame6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(2243, 34)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(153, 45)
        Me.Frame6.TabIndex = 69
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "開閉器No検索"
        Me.Frame6.Visible = False
        Me.Frame13.BackColor = System.Drawing.SystemColors.Control
        Me.Frame13.Controls.Add(Me.Button13)
        Me.Frame13.Controls.Add(Me.tanrakukeiro)
        Me.Frame13.Controls.Add(Me.Button5)
        Me.Frame13.Controls.Add(Me.Button4)
        Me.Frame13.Controls.Add(Me.Label23)
        Me.Frame13.Controls.Add(Me.Label22)
        Me.Frame13.Controls.Add(Me.TextBox4)
        Me.Frame13.Controls.Add(Me.Label21)
        Me.Frame13.Controls.Add(Me.Button3)
        Me.Frame13.Controls.Add(Me.Button2)
        Me.Frame13.Controls.Add(Me.TextBox1)
        Me.Frame13.Controls.Add(Me.TextBox2)
        Me.Frame13.Controls.Add(Me.TextBox3)
        Me.Frame13.Controls.Add(Me.Label18)
        Me.Frame13.Controls.Add(Me.Label19)
        Me.Frame13.Controls.Add(Me.Label20)
        Me.Frame13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame13.Location = New System.Drawing.Point(556, 416)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(283, 137)
        Me.Frame13.TabIndex = 142
        Me.Frame13.TabStop = False
        Me.Frame13.Text = "高圧線経路検索"
        Me.Frame13.Visible = False
        Me.Button13.Enabled = False
        Me.Button13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button13.Location = New System.Drawing.Point(155, 10)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(42, 21)
        Me.Button13.TabIndex = 123
        Me.Button13.Text = "立上"
        Me.Button13.UseVisualStyleBackColor = True
        Me.tanrakukeiro.Location = New System.Drawing.Point(205, 93)
        Me.tanrakukeiro.Name = "tanrakukeiro"
        Me.tanrakukeiro.Size = New System.Drawing.Size(73, 36)
        Me.tanrakukeiro.TabIndex = 122
        Me.tanrakukeiro.Text = "ドローン Excel"
        Me.tanrakukeiro.UseVisualStyleBackColor = True
        Me.Button5.Location = New System.Drawing.Point(61, 13)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(38, 18)
        Me.Button5.TabIndex = 121
        Me.Button5.Text = "ｸﾘｱ"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(205, 65)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(73, 26)
        Me.Button4.TabIndex = 120
        Me.Button4.Text = "詳細Copy"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(2, 94)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(193, 39)
        Me.Label23.TabIndex = 119
        Me.Label23.Text = "(フォーカスを合わせ電線や開閉器をクリックで自動入力。電線は近い電柱を自動選択)"
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(166, 62)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(40, 26)
        Me.Label22.TabIndex = 118
        Me.Label22.Text = "「,」区切り"
        Me.TextBox4.AcceptsReturn = True
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox4.Location = New System.Drawing.Point(86, 69)
        Me.TextBox4.MaxLength = 0
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox4.Size = New System.Drawing.Size(77, 19)
        Me.TextBox4.TabIndex = 117
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(82, 53)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(71, 12)
        Me.Label21.TabIndex = 116
        Me.Label21.Text = "除外OFFSWNo"
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(205, 37)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(73, 26)
        Me.Button3.TabIndex = 115
        Me.Button3.Text = "線種Copy"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Enabled = False
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(205, 10)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(71, 25)
        Me.Button2.TabIndex = 114
        Me.Button2.Text = "経路検索"
        Me.Button2.UseVisualStyleBackColor = False
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(4, 31)
        Me.TextBox1.MaxLength = 0
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(93, 19)
        Me.TextBox1.TabIndex = 111
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox2.AcceptsReturn = True
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox2.Location = New System.Drawing.Point(102, 31)
        Me.TextBox2.MaxLength = 0
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox2.Size = New System.Drawing.Size(93, 19)
        Me.TextBox2.TabIndex = 112
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox3.AcceptsReturn = True
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox3.Location = New System.Drawing.Point(4, 69)
        Me.TextBox3.MaxLength = 0
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox3.Size = New System.Drawing.Size(77, 19)
        Me.TextBox3.TabIndex = 113
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(4, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(53, 12)
        Me.Label18.TabIndex = 110
        Me.Label18.Text = "開始柱No"
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(105, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(53, 12)
        Me.Label19.TabIndex = 109
        Me.Label19.Text = "終了柱No"
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(4, 54)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(65, 12)
        Me.Label20.TabIndex = 108
        Me.Label20.Text = "フィーダNo"
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(471, 663)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(29, 24)
        Me.PictureBox4.TabIndex = 143
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(581, 568)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 144
        Me.PictureBox5.TabStop = False
        Me.PictureBox5.Visible = False
        Me.GroupBox1.Controls.Add(Me.Button10)
        Me.GroupBox1.Controls.Add(Me.Button9)
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Location = New System.Drawing.Point(625, 566)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(301, 131)
        Me.GroupBox1.TabIndex = 145
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "付箋登録"
        Me.GroupBox1.Visible = False
        Me.Button10.AutoSize = True
        Me.Button10.Location = New System.Drawing.Point(125, 8)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(63, 25)
        Me.Button10.TabIndex = 8
        Me.Button10.Text = "ｷｬﾝｾﾙ"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button9.AutoSize = True
        Me.Button9.Location = New System.Drawing.Point(228, 8)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(81, 25)
        Me.Button9.TabIndex = 7
        Me.Button9.Text = "場所修正"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Visible = False
        Me.Button8.AutoSize = True
        Me.Button8.Location = New System.Drawing.Point(180, 8)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(49, 25)
        Me.Button8.TabIndex = 6
        Me.Button8.Text = "削除"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        Me.Button7.AutoSize = True
        Me.Button7.Location = New System.Drawing.Point(77, 8)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(49, 25)
        Me.Button7.TabIndex = 5
        Me.Button7.Text = "登録"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button6.AutoSize = True
        Me.Button6.Location = New System.Drawing.Point(245, 80)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(49, 25)
        Me.Button6.TabIndex = 4
        Me.Button6.Text = "開く"
        Me.Button6.UseVisualStyleBackColor = True
        Me.TextBox6.AllowDrop = True
        Me.TextBox6.BackColor = System.Drawing.Color.White
        Me.TextBox6.Location = New System.Drawing.Point(4, 104)
        Me.TextBox6.MaxLength = 256
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.TextBox6.Size = New System.Drawing.Size(292, 19)
        Me.TextBox6.TabIndex = 3
        Me.TextBox6.WordWrap = False
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(4, 86)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label25.Size = New System.Drawing.Size(149, 12)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "共有フォルダーリンク場所"
        Me.Label25.UseMnemonic = False
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 12)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "メッセージ"
        Me.TextBox5.Location = New System.Drawing.Point(4, 31)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox5.Size = New System.Drawing.Size(292, 49)
        Me.TextBox5.TabIndex = 0
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(527, 589)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox6.TabIndex = 146
        Me.PictureBox6.TabStop = False
        Me.PictureBox6.Visible = False
        Me.Picture1.BackColor = System.Drawing.Color.Transparent
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(539, 364)
        Me.Picture1.TabIndex = 129
        Me.Picture1.TabStop = False
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(333, 338)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(125, 12)
        Me.Label17.TabIndex = 130
        Me.Label17.Text = "© GeoTechnologies, Inc"
        Me.Label17.Visible = False
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox11)
        Me.Panel1.Controls.Add(Me.PictureBox7)
        Me.Panel1.Controls.Add(Me._Label5_199)
        Me.Panel1.Controls.Add(Me._Label5_133)
        Me.Panel1.Controls.Add(Me.PictureBox8)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Command14)
        Me.Panel1.Controls.Add(Me._Label14_2)
        Me.Panel1.Controls.Add(Me._Label14_1)
        Me.Panel1.Controls.Add(Me._Label14_0)
        Me.Panel1.Controls.Add(Me._Label5_198)
        Me.Panel1.Controls.Add(Me._Label5_197)
        Me.Panel1.Controls.Add(Me._Label5_196)
        Me.Panel1.Controls.Add(Me._Label5_195)
        Me.Panel1.Controls.Add(Me._Label5_194)
        Me.Panel1.Controls.Add(Me._Label5_193)
        Me.Panel1.Controls.Add(Me._Label5_192)
        Me.Panel1.Controls.Add(Me._Label5_191)
        Me.Panel1.Controls.Add(Me._Label5_190)
        Me.Panel1.Controls.Add(Me._Label5_189)
        Me.Panel1.Controls.Add(Me._Label5_188)
        Me.Panel1.Controls.Add(Me._Label5_187)
        Me.Panel1.Controls.Add(Me._Label5_186)
        Me.Panel1.Controls.Add(Me._Label5_185)
        Me.Panel1.Controls.Add(Me._Label5_184)
        Me.Panel1.Controls.Add(Me._Label5_183)
        Me.Panel1.Controls.Add(Me._Label5_182)
        Me.Panel1.Controls.Add(Me._Label5_181)
        Me.Panel1.Controls.Add(Me._Label5_180)
        Me.Panel1.Controls.Add(Me._Label5_179)
        Me.Panel1.Controls.Add(Me._Label5_178)
        Me.Panel1.Controls.Add(Me._Label5_177)
        Me.Panel1.Controls.Add(Me._Label5_176)
        Me.Panel1.Controls.Add(Me._Label5_175)
        Me.Panel1.Controls.Add(Me._Label5_174)
        Me.Panel1.Controls.Add(Me._Label5_173)
        Me.Panel1.Controls.Add(Me._Label5_172)
        Me.Panel1.Controls.Add(Me._Label5_171)
        Me.Panel1.Controls.Add(Me._Label5_170)
        Me.Panel1.Controls.Add(Me._Label5_169)
        Me.Panel1.Controls.Add(Me._Label5_168)
        Me.Panel1.Controls.Add(Me._Label5_167)
        Me.Panel1.Controls.Add(Me._Label5_166)
        Me.Panel1.Controls.Add(Me._Label5_165)
        Me.Panel1.Controls.Add(Me._Label5_164)
        Me.Panel1.Controls.Add(Me._Label5_163)
        Me.Panel1.Controls.Add(Me._Label5_162)
        Me.Panel1.Controls.Add(Me._Label5_161)
        Me.Panel1.Controls.Add(Me._Label5_160)
        Me.Panel1.Controls.Add(Me._Label5_159)
        Me.Panel1.Controls.Add(Me._Label5_158)
        Me.Panel1.Controls.Add(Me._Label5_157)
        Me.Panel1.Controls.Add(Me._Label5_156)
        Me.Panel1.Controls.Add(Me._Label5_155)
        Me.Panel1.Controls.Add(Me._Label5_154)
        Me.Panel1.Controls.Add(Me._Label5_153)
        Me.Panel1.Controls.Add(Me._Label5_152)
        Me.Panel1.Controls.Add(Me._Label5_151)
        Me.Panel1.Controls.Add(Me._Label5_150)
        Me.Panel1.Controls.Add(Me._Label5_149)
        Me.Panel1.Controls.Add(Me._Label5_148)
        Me.Panel1.Controls.Add(Me._Label5_147)
        Me.Panel1.Controls.Add(Me._Label5_146)
        Me.Panel1.Controls.Add(Me._Label5_145)
        Me.Panel1.Controls.Add(Me._Label5_144)
        Me.Panel1.Controls.Add(Me._Label5_143)
        Me.Panel1.Controls.Add(Me._Label5_142)
        Me.Panel1.Controls.Add(Me._Label5_141)
        Me.Panel1.Controls.Add(Me._Label5_140)
        Me.Panel1.Controls.Add(Me._Label5_139)
        Me.Panel1.Controls.Add(Me._Label5_138)
        Me.Panel1.Controls.Add(Me._Label5_137)
        Me.Panel1.Controls.Add(Me._Label5_136)
        Me.Panel1.Controls.Add(Me._Label5_135)
        Me.Panel1.Controls.Add(Me._Label5_134)
        Me.Panel1.Controls.Add(Me._Label5_132)
        Me.Panel1.Controls.Add(Me._Label5_131)
        Me.Panel1.Controls.Add(Me._Label5_130)
        Me.Panel1.Controls.Add(Me._Label5_129)
        Me.Panel1.Controls.Add(Me._Label5_128)
        Me.Panel1.Controls.Add(Me._Label5_127)
        Me.Panel1.Controls.Add(Me._Label5_126)
        Me.Panel1.Controls.Add(Me._Label5_125)
        Me.Panel1.Controls.Add(Me._Label5_124)
        Me.Panel1.Controls.Add(Me._Label5_123)
        Me.Panel1.Controls.Add(Me._Label5_122)
        Me.Panel1.Controls.Add(Me._Label5_121)
        Me.Panel1.Controls.Add(Me._Label5_120)
        Me.Panel1.Controls.Add(Me._Label5_119)
        Me.Panel1.Controls.Add(Me._Label5_118)
        Me.Panel1.Controls.Add(Me._Label5_117)
    End Sub
#End Region 'Windows フォーム デザイナー生成のコード 
End Class
