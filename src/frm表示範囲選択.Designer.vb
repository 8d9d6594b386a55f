Partial Class frm表示範囲選択
    Inherits EturanKanri.frmベース

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm表示範囲選択))
        Me.cmd戻る = New System.Windows.Forms.Button()
        Me.elt表示範囲 = New GrapeCity.Win.ElTabelle.Sheet()
        Me.cmd選択終了 = New System.Windows.Forms.Button()
        Me.cmd全て選択 = New System.Windows.Forms.Button()
        Me.lbl選択種別 = New System.Windows.Forms.Label()
        Me.cmd全て解除 = New System.Windows.Forms.Button()
        CType(Me.elt表示範囲, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.White
        Me.cmd戻る.BackgroundImage = My.Resources.Resources.管理ボタン背景_青033_
        Me.cmd戻る.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd戻る.CausesValidation = False
        Me.cmd戻る.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd戻る.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd戻る.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Image = My.Resources.Resources.戻る小
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd戻る.Location = New System.Drawing.Point(882, 644)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd戻る.Size = New System.Drawing.Size(124, 33)
        Me.cmd戻る.TabIndex = 22
        Me.cmd戻る.Text = "  戻る"
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'elt表示範囲
        '
        Me.elt表示範囲.Data = CType(resources.GetObject("elt表示範囲.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.elt表示範囲.Location = New System.Drawing.Point(12, 53)
        Me.elt表示範囲.Name = "elt表示範囲"
        Me.elt表示範囲.Size = New System.Drawing.Size(994, 577)
        Me.elt表示範囲.TabIndex = 23
        '
        'cmd選択終了
        '
        Me.cmd選択終了.BackColor = System.Drawing.Color.White
        Me.cmd選択終了.BackgroundImage = My.Resources.Resources.管理ボタン背景_青033_
        Me.cmd選択終了.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd選択終了.CausesValidation = False
        Me.cmd選択終了.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd選択終了.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmd選択終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd選択終了.Image = My.Resources.Resources.選択
        Me.cmd選択終了.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd選択終了.Location = New System.Drawing.Point(12, 644)
        Me.cmd選択終了.Name = "cmd選択終了"
        Me.cmd選択終了.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd選択終了.Size = New System.Drawing.Size(124, 33)
        Me.cmd選択終了.TabIndex = 24
        Me.cmd選択終了.Text = "   選択終了"
        Me.cmd選択終了.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd選択終了.UseVisualStyleBackColor = False
        '
        'cmd全て選択
        '
        Me.cmd全て選択.BackColor = System.Drawing.Color.White
        Me.cmd全て選択.BackgroundImage = My.Resources.Resources.管理ボタン背景_青033_
        Me.cmd全て選択.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd全て選択.CausesValidation = False
        Me.cmd全て選択.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd全て選択.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd全て選択.Image = My.Resources.Resources.鉛筆
        Me.cmd全て選択.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd全て選択.Location = New System.Drawing.Point(224, 644)
        Me.cmd全て選択.Name = "cmd全て選択"
        Me.cmd全て選択.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd全て選択.Size = New System.Drawing.Size(107, 33)
        Me.cmd全て選択.TabIndex = 25
        Me.cmd全て選択.Text = "全て選択"
        Me.cmd全て選択.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd全て選択.UseVisualStyleBackColor = False
        '
        'lbl選択種別
        '
        Me.lbl選択種別.AutoSize = True
        Me.lbl選択種別.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl選択種別.Location = New System.Drawing.Point(12, 19)
        Me.lbl選択種別.Name = "lbl選択種別"
        Me.lbl選択種別.Size = New System.Drawing.Size(104, 16)
        Me.lbl選択種別.TabIndex = 126
        Me.lbl選択種別.Text = "表示範囲選択"
        '
        'cmd全て解除
        '
        Me.cmd全て解除.BackColor = System.Drawing.Color.White
        Me.cmd全て解除.BackgroundImage = My.Resources.Resources.管理ボタン背景_青033_
        Me.cmd全て解除.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd全て解除.CausesValidation = False
        Me.cmd全て解除.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd全て解除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd全て解除.Image = My.Resources.Resources.消しゴム
        Me.cmd全て解除.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd全て解除.Location = New System.Drawing.Point(374, 644)
        Me.cmd全て解除.Name = "cmd全て解除"
        Me.cmd全て解除.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd全て解除.Size = New System.Drawing.Size(107, 33)
        Me.cmd全て解除.TabIndex = 127
        Me.cmd全て解除.Text = "全て解除"
        Me.cmd全て解除.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd全て解除.UseVisualStyleBackColor = False
        '
        'frm表示範囲選択
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1018, 690)
        Me.Controls.Add(Me.cmd全て解除)
        Me.Controls.Add(Me.lbl選択種別)
        Me.Controls.Add(Me.cmd全て選択)
        Me.Controls.Add(Me.cmd選択終了)
        Me.Controls.Add(Me.elt表示範囲)
        Me.Controls.Add(Me.cmd戻る)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frm表示範囲選択"
        Me.Text = "表示範囲選択"
        CType(Me.elt表示範囲, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents elt表示範囲 As GrapeCity.Win.ElTabelle.Sheet
    Friend WithEvents cmd選択終了 As System.Windows.Forms.Button
    Friend WithEvents cmd全て選択 As System.Windows.Forms.Button
    Friend WithEvents cmd全て解除 As System.Windows.Forms.Button
    Friend WithEvents lbl選択種別 As System.Windows.Forms.Label
    Friend WithEvents cmd戻る As System.Windows.Forms.Button
End Class
