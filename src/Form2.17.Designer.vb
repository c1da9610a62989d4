Partial Class Form2
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.DxIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DxIn.Location = New System.Drawing.Point(62, 34)
        Me.DxIn.MaxLength = 0
        Me.DxIn.Multiline = True
        Me.DxIn.Name = "DxIn"
        Me.DxIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DxIn.Size = New System.Drawing.Size(51, 23)
        Me.DxIn.TabIndex = 116
        Me.DxIn.Text = "0"
        Me.DxIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Button30.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button30.Location = New System.Drawing.Point(124, 10)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(46, 25)
        Me.Button30.TabIndex = 117
        Me.Button30.Text = "表示"
        Me.Button30.UseVisualStyleBackColor = True
        Me.DyIn.AcceptsReturn = True
        Me.DyIn.BackColor = System.Drawing.SystemColors.Window
        Me.DyIn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DyIn.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DyIn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DyIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DyIn.Location = New System.Drawing.Point(6, 33)
        Me.DyIn.MaxLength = 0
        Me.DyIn.Name = "DyIn"
        Me.DyIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DyIn.Size = New System.Drawing.Size(50, 23)
        Me.DyIn.TabIndex = 115
        Me.DyIn.Text = "0"
        Me.DyIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(3, 17)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(29, 12)
        Me.Label31.TabIndex = 68
        Me.Label31.Text = "北へ"
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(5, 35)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(74, 15)
        Me.Label32.TabIndex = 80
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.電柱たわみ量計測ソフトToolStripMenuItem.Name = "電柱たわみ量計測ソフトToolStripMenuItem"
        Me.電柱たわみ量計測ソフトToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.電柱たわみ量計測ソフトToolStripMenuItem.Text = "電柱たわみ量計測ソフト説明ページ"
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.OutlineButton
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1436, 829)
        Me.Controls.Add(Me.Frame18)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Picture9)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Frame17)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Picture4)
        Me.Controls.Add(Me.Frame16)
        Me.Controls.Add(Me.Frame15)
        Me.Controls.Add(Me.Frame14)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Frame13)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Picture3)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Picture2_1)
        Me.Controls.Add(Me.Picture2_0)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame10)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 42)
        Me.Name = "Form2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image1_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame12.ResumeLayout(False)
        Me.Frame12.PerformLayout()
        Me.Frame11.ResumeLayout(False)
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        CType(Me.DGV3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        CType(Me.Picture9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture2_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BzPR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Epaste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FraiLoood, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.G3D, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.All, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Haza, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HPoji, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Help, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HiKai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HiPrnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HiWid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HihColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdoKeido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JyusyoB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KaiCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Kei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Kisuu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MapBic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MapCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MapSV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MesyuJyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RaiMesyuGet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RaiMs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sitn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tcex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TetuNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Text1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Text4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Text6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Text8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.raiLoood, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.市町村, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.時系列, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.自動更新, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.全停指定, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame13.ResumeLayout(False)
        Me.Frame13.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
        Me.Frame15.ResumeLayout(False)
        Me.Frame15.PerformLayout()
        Me.Frame16.ResumeLayout(False)
        Me.Frame16.PerformLayout()
        CType(Me.Picture4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame17.ResumeLayout(False)
        Me.Frame17.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame18.ResumeLayout(False)
        Me.Frame18.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
