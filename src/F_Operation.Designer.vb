<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Operation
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Operation))
        Me.Button_Barcode = New System.Windows.Forms.Button()
        Me.Button_FelicaStart = New System.Windows.Forms.Button()
        Me.TextBox_ID = New System.Windows.Forms.TextBox()
        Me.Label_Progress = New System.Windows.Forms.Label()
        Me.Button_FelicaStop = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FelicaIDmReadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox_Event = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Barcode
        '
        Me.Button_Barcode.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button_Barcode.BackColor = System.Drawing.Color.Orange
        Me.Button_Barcode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Barcode.Location = New System.Drawing.Point(199, 307)
        Me.Button_Barcode.Name = "Button_Barcode"
        Me.Button_Barcode.Size = New System.Drawing.Size(90, 50)
        Me.Button_Barcode.TabIndex = 3
        Me.Button_Barcode.Text = "手動登録"
        Me.Button_Barcode.UseVisualStyleBackColor = False
        '
        'Button_FelicaStart
        '
        Me.Button_FelicaStart.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button_FelicaStart.BackColor = System.Drawing.Color.Orange
        Me.Button_FelicaStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_FelicaStart.Location = New System.Drawing.Point(25, 307)
        Me.Button_FelicaStart.Name = "Button_FelicaStart"
        Me.Button_FelicaStart.Size = New System.Drawing.Size(90, 50)
        Me.Button_FelicaStart.TabIndex = 1
        Me.Button_FelicaStart.Text = "読込開始"
        Me.Button_FelicaStart.UseVisualStyleBackColor = False
        '
        'TextBox_ID
        '
        Me.TextBox_ID.BackColor = System.Drawing.Color.SkyBlue
        Me.TextBox_ID.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_ID.Location = New System.Drawing.Point(65, 68)
        Me.TextBox_ID.Name = "TextBox_ID"
        Me.TextBox_ID.Size = New System.Drawing.Size(204, 26)
        Me.TextBox_ID.TabIndex = 0
        '
        'Label_Progress
        '
        Me.Label_Progress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Progress.AutoSize = True
        Me.Label_Progress.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_Progress.ForeColor = System.Drawing.Color.Red
        Me.Label_Progress.Location = New System.Drawing.Point(666, 17)
        Me.Label_Progress.Name = "Label_Progress"
        Me.Label_Progress.Size = New System.Drawing.Size(31, 21)
        Me.Label_Progress.TabIndex = 13
        Me.Label_Progress.Text = "●"
        '
        'Button_FelicaStop
        '
        Me.Button_FelicaStop.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button_FelicaStop.BackColor = System.Drawing.Color.Orange
        Me.Button_FelicaStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_FelicaStop.Location = New System.Drawing.Point(112, 307)
        Me.Button_FelicaStop.Name = "Button_FelicaStop"
        Me.Button_FelicaStop.Size = New System.Drawing.Size(90, 50)
        Me.Button_FelicaStop.TabIndex = 2
        Me.Button_FelicaStop.Text = "読込終了"
        Me.Button_FelicaStop.UseVisualStyleBackColor = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 300
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button2.BackColor = System.Drawing.Color.Orange
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Location = New System.Drawing.Point(639, 307)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 50)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "終了"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.Color.SkyBlue
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 72.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 111)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(724, 103)
        Me.TextBox1.TabIndex = 17
        Me.TextBox1.TabStop = False
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.BackColor = System.Drawing.Color.Orange
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Location = New System.Drawing.Point(287, 307)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 50)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "ヘルプ"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(703, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 21)
        Me.Label1.TabIndex = 19
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button3.BackColor = System.Drawing.Color.Orange
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.Location = New System.Drawing.Point(375, 307)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 50)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "前回値クリア"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FelicaIDmReadToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(158, 26)
        '
        'FelicaIDmReadToolStripMenuItem
        '
        Me.FelicaIDmReadToolStripMenuItem.Name = "FelicaIDmReadToolStripMenuItem"
        Me.FelicaIDmReadToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.FelicaIDmReadToolStripMenuItem.Text = "Felica IDm Read"
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button4.BackColor = System.Drawing.Color.Orange
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.Location = New System.Drawing.Point(462, 307)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 50)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "IDm番号読取"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(237, 360)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(287, 12)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "© 2014 Example Software. All Rights Reserved."
        '
        'TextBox_Event
        '
        Me.TextBox_Event.BackColor = System.Drawing.Color.Ivory
        Me.TextBox_Event.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_Event.Location = New System.Drawing.Point(65, 17)
        Me.TextBox_Event.Name = "TextBox_Event"
        Me.TextBox_Event.Size = New System.Drawing.Size(204, 26)
        Me.TextBox_Event.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 12)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "カードNo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "イベント"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(536, 217)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 21)
        Me.Label5.TabIndex = 24
        '
        'F_Operation
        '
        Me.AcceptButton = Me.Button_Barcode
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SkyBlue
        Me.ClientSize = New System.Drawing.Size(757, 376)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox_Event)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label_Progress)
        Me.Controls.Add(Me.Button_FelicaStop)
        Me.Controls.Add(Me.TextBox_ID)
        Me.Controls.Add(Me.Button_FelicaStart)
        Me.Controls.Add(Me.Button_Barcode)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "F_Operation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SafetyManagerLite"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Barcode As System.Windows.Forms.Button
    Friend WithEvents Button_FelicaStart As System.Windows.Forms.Button
    Friend WithEvents TextBox_ID As System.Windows.Forms.TextBox
    Friend WithEvents Label_Progress As System.Windows.Forms.Label
    Friend WithEvents Button_FelicaStop As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FelicaIDmReadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Event As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
