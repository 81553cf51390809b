<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Codes_i
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Codes_i))
        Me.dgvList = New System.Windows.Forms.DataGridView()
        Me.clmPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmFileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmWord = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmLineText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbxFiles = New System.Windows.Forms.ListBox()
        Me.txtWords = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdBaseFolderPath = New System.Windows.Forms.Button()
        Me.cmdExec = New System.Windows.Forms.Button()
        Me.lblCurrentFileCount = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTotalFileCount = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblRowCount = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdConfig = New System.Windows.Forms.Button()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvList
        '
        Me.dgvList.AllowUserToAddRows = False
        Me.dgvList.AllowUserToDeleteRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmPath, Me.clmFileName, Me.clmLineNo, Me.clmWord, Me.clmLineText})
        Me.dgvList.Location = New System.Drawing.Point(175, 35)
        Me.dgvList.Name = "dgvList"
        Me.dgvList.RowTemplate.Height = 21
        Me.dgvList.Size = New System.Drawing.Size(650, 420)
        Me.dgvList.TabIndex = 0
        '
        'clmPath
        '
        Me.clmPath.HeaderText = "パス"
        Me.clmPath.Name = "clmPath"
        Me.clmPath.ReadOnly = True
        Me.clmPath.Width = 200
        '
        'clmFileName
        '
        Me.clmFileName.HeaderText = "ファイル名"
        Me.clmFileName.Name = "clmFileName"
        Me.clmFileName.ReadOnly = True
        Me.clmFileName.Width = 150
        '
        'clmLineNo
        '
        Me.clmLineNo.HeaderText = "行"
        Me.clmLineNo.Name = "clmLineNo"
        Me.clmLineNo.ReadOnly = True
        Me.clmLineNo.Width = 80
        '
        'clmWord
        '
        Me.clmWord.HeaderText = "合致ワード"
        Me.clmWord.Name = "clmWord"
        Me.clmWord.ReadOnly = True
        Me.clmWord.Width = 150
        '
        'clmLineText
        '
        Me.clmLineText.HeaderText = "テキスト"
        Me.clmLineText.Name = "clmLineText"
        Me.clmLineText.ReadOnly = True
        Me.clmLineText.Width = 500
        '
        'lbxFiles
        '
        Me.lbxFiles.AllowDrop = True
        Me.lbxFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbxFiles.FormattingEnabled = True
        Me.lbxFiles.HorizontalScrollbar = True
        Me.lbxFiles.ItemHeight = 12
        Me.lbxFiles.Location = New System.Drawing.Point(12, 191)
        Me.lbxFiles.Name = "lbxFiles"
        Me.lbxFiles.Size = New System.Drawing.Size(157, 304)
        Me.lbxFiles.TabIndex = 1
        '
        'txtWords
        '
        Me.txtWords.Location = New System.Drawing.Point(12, 35)
        Me.txtWords.Multiline = True
        Me.txtWords.Name = "txtWords"
        Me.txtWords.Size = New System.Drawing.Size(157, 104)
        Me.txtWords.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "検索ワード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(175, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(650, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "検　索　結　果"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(12, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(157, 23)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ファイル"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdBaseFolderPath
        '
        Me.cmdBaseFolderPath.Location = New System.Drawing.Point(12, 166)
        Me.cmdBaseFolderPath.Name = "cmdBaseFolderPath"
        Me.cmdBaseFolderPath.Size = New System.Drawing.Size(157, 23)
        Me.cmdBaseFolderPath.TabIndex = 7
        Me.cmdBaseFolderPath.Text = "参照フォルダ指定"
        Me.cmdBaseFolderPath.UseVisualStyleBackColor = True
        '
        'cmdExec
        '
        Me.cmdExec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExec.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdExec.Location = New System.Drawing.Point(715, 458)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(110, 37)
        Me.cmdExec.TabIndex = 8
        Me.cmdExec.Text = "実 行"
        Me.cmdExec.UseVisualStyleBackColor = True
        '
        'lblCurrentFileCount
        '
        Me.lblCurrentFileCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurrentFileCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblCurrentFileCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentFileCount.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentFileCount.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentFileCount.Location = New System.Drawing.Point(410, 467)
        Me.lblCurrentFileCount.Name = "lblCurrentFileCount"
        Me.lblCurrentFileCount.Size = New System.Drawing.Size(91, 23)
        Me.lblCurrentFileCount.TabIndex = 9
        Me.lblCurrentFileCount.Text = "0"
        Me.lblCurrentFileCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(501, 478)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 12)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "ファイル目"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(344, 478)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "ファイル　　／"
        '
        'lblTotalFileCount
        '
        Me.lblTotalFileCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalFileCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotalFileCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalFileCount.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalFileCount.ForeColor = System.Drawing.Color.Black
        Me.lblTotalFileCount.Location = New System.Drawing.Point(251, 467)
        Me.lblTotalFileCount.Name = "lblTotalFileCount"
        Me.lblTotalFileCount.Size = New System.Drawing.Size(91, 23)
        Me.lblTotalFileCount.TabIndex = 11
        Me.lblTotalFileCount.Text = "0"
        Me.lblTotalFileCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(641, 478)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 12)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "行目まで終了"
        '
        'lblRowCount
        '
        Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblRowCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRowCount.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRowCount.ForeColor = System.Drawing.Color.Black
        Me.lblRowCount.Location = New System.Drawing.Point(550, 468)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Size = New System.Drawing.Size(91, 23)
        Me.lblRowCount.TabIndex = 13
        Me.lblRowCount.Text = "0"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(236, 478)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "全"
        '
        'cmdConfig
        '
        Me.cmdConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfig.Location = New System.Drawing.Point(174, 470)
        Me.cmdConfig.Name = "cmdConfig"
        Me.cmdConfig.Size = New System.Drawing.Size(50, 23)
        Me.cmdConfig.TabIndex = 16
        Me.cmdConfig.Text = "設定"
        Me.cmdConfig.UseVisualStyleBackColor = True
        '
        'Codes_i
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 497)
        Me.Controls.Add(Me.lblTotalFileCount)
        Me.Controls.Add(Me.lblRowCount)
        Me.Controls.Add(Me.lblCurrentFileCount)
        Me.Controls.Add(Me.cmdConfig)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdExec)
        Me.Controls.Add(Me.cmdBaseFolderPath)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtWords)
        Me.Controls.Add(Me.lbxFiles)
        Me.Controls.Add(Me.dgvList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Codes_i"
        Me.Text = "文字列検索"
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvList As System.Windows.Forms.DataGridView
    Friend WithEvents lbxFiles As System.Windows.Forms.ListBox
    Friend WithEvents txtWords As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdBaseFolderPath As System.Windows.Forms.Button
    Friend WithEvents cmdExec As System.Windows.Forms.Button
    Friend WithEvents lblCurrentFileCount As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTotalFileCount As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblRowCount As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdConfig As System.Windows.Forms.Button
    Friend WithEvents clmPath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmFileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLineNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmWord As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLineText As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
