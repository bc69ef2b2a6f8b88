Partial Class frmItem
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバ－ライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents numHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents numMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtMin As System.Windows.Forms.TextBox
    Friend WithEvents txtHour As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.txtMin = New System.Windows.Forms.TextBox
        Me.txtHour = New System.Windows.Forms.TextBox
        Me.numMin = New System.Windows.Forms.NumericUpDown
        Me.numHour = New System.Windows.Forms.NumericUpDown
        Me.txtItem = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblDate = New System.Windows.Forms.Label
        CType(Me.numMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(187, 9)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(20, 16)
        Me.label2.TabIndex = 22
        Me.label2.Text = "時"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(255, 9)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(16, 16)
        Me.label1.TabIndex = 21
        Me.label1.Text = "分"
        '
        'txtMin
        '
        Me.txtMin.Location = New System.Drawing.Point(207, 5)
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(24, 19)
        Me.txtMin.TabIndex = 20
        Me.txtMin.Text = "0"
        Me.txtMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHour
        '
        Me.txtHour.Location = New System.Drawing.Point(139, 5)
        Me.txtHour.Name = "txtHour"
        Me.txtHour.Size = New System.Drawing.Size(24, 19)
        Me.txtHour.TabIndex = 19
        Me.txtHour.Text = "0"
        Me.txtHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numMin
        '
        Me.numMin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numMin.Location = New System.Drawing.Point(231, 5)
        Me.numMin.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.numMin.Name = "numMin"
        Me.numMin.Size = New System.Drawing.Size(20, 19)
        Me.numMin.TabIndex = 18
        '
        'numHour
        '
        Me.numHour.Location = New System.Drawing.Point(163, 5)
        Me.numHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.numHour.Name = "numHour"
        Me.numHour.Size = New System.Drawing.Size(20, 19)
        Me.numHour.TabIndex = 17
        '
        'txtItem
        '
        Me.txtItem.Location = New System.Drawing.Point(3, 32)
        Me.txtItem.Multiline = True
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(268, 76)
        Me.txtItem.TabIndex = 16
        Me.txtItem.Text = "txtItem"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(143, 117)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 24)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "キャンセル(C)"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(47, 117)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(84, 24)
        Me.btnOk.TabIndex = 14
        Me.btnOk.Text = "OK"
        '
        'lblDate
        '
        Me.lblDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate.Location = New System.Drawing.Point(8, 4)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(120, 20)
        Me.lblDate.TabIndex = 23
        Me.lblDate.Text = "lblDate"
        '
        'frmItem
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(274, 147)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDate, Me.label2, Me.label1, Me.txtMin, Me.txtHour, Me.numMin, Me.numHour, Me.txtItem, Me.btnCancel, Me.btnOk})
        Me.Name = "frmItem"
        Me.Text = "スケジュール"
        CType(Me.numMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
