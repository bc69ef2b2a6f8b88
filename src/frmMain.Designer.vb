Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
    Friend WithEvents btnAddItem As System.Windows.Forms.Button
    Friend WithEvents btnDelItem As System.Windows.Forms.Button
    Friend WithEvents chkListSched As System.Windows.Forms.CheckedListBox
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEditItem As System.Windows.Forms.Button
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewMonth As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents grpSched As System.Windows.Forms.GroupBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents CalendarCtrl As System.Windows.Forms.MonthCalendar
    Friend WithEvents txtItem As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuViewMonth = New System.Windows.Forms.MenuItem
        Me.grpSched = New System.Windows.Forms.GroupBox
        Me.txtItem = New System.Windows.Forms.TextBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnEditItem = New System.Windows.Forms.Button
        Me.btnDelItem = New System.Windows.Forms.Button
        Me.btnAddItem = New System.Windows.Forms.Button
        Me.chkListSched = New System.Windows.Forms.CheckedListBox
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.txtMemo = New System.Windows.Forms.TextBox
        Me.CalendarCtrl = New System.Windows.Forms.MonthCalendar
        Me.grpSched.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuView})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileExit})
        Me.mnuFile.Text = "ﾌｧｲﾙ(&F)"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 0
        Me.mnuFileExit.Text = "終了(&X)"
        '
        'mnuView
        '
        Me.mnuView.Index = 1
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewMonth})
        Me.mnuView.Text = "表示(&V)"
        '
        'mnuViewMonth
        '
        Me.mnuViewMonth.Index = 0
        Me.mnuViewMonth.Text = "月間予定(&M)"
        '
        'grpSched
        '
        Me.grpSched.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right)
        Me.grpSched.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtItem, Me.btnExit, Me.btnEditItem, Me.btnDelItem, Me.btnAddItem, Me.chkListSched})
        Me.grpSched.Location = New System.Drawing.Point(7, 160)
        Me.grpSched.Name = "grpSched"
        Me.grpSched.Size = New System.Drawing.Size(440, 136)
        Me.grpSched.TabIndex = 5
        Me.grpSched.TabStop = False
        Me.grpSched.Text = "grpSched"
        '
        'txtItem
        '
        Me.txtItem.Location = New System.Drawing.Point(176, 16)
        Me.txtItem.Multiline = True
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(180, 116)
        Me.txtItem.TabIndex = 5
        Me.txtItem.Text = "txtItem"
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(364, 108)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(68, 24)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "終了(&C)"
        '
        'btnEditItem
        '
        Me.btnEditItem.Location = New System.Drawing.Point(364, 44)
        Me.btnEditItem.Name = "btnEditItem"
        Me.btnEditItem.Size = New System.Drawing.Size(68, 24)
        Me.btnEditItem.TabIndex = 3
        Me.btnEditItem.Text = "編集(&E)"
        '
        'btnDelItem
        '
        Me.btnDelItem.Location = New System.Drawing.Point(364, 76)
        Me.btnDelItem.Name = "btnDelItem"
        Me.btnDelItem.Size = New System.Drawing.Size(68, 24)
        Me.btnDelItem.TabIndex = 2
        Me.btnDelItem.Text = "削除(&D)"
        '
        'btnAddItem
        '
        Me.btnAddItem.Location = New System.Drawing.Point(364, 12)
        Me.btnAddItem.Name = "btnAddItem"
        Me.btnAddItem.Size = New System.Drawing.Size(68, 24)
        Me.btnAddItem.TabIndex = 1
        Me.btnAddItem.Text = "追加(&A)"
        '
        'chkListSched
        '
        Me.chkListSched.Location = New System.Drawing.Point(8, 16)
        Me.chkListSched.Name = "chkListSched"
        Me.chkListSched.Size = New System.Drawing.Size(156, 116)
        Me.chkListSched.TabIndex = 0
        '
        'groupBox1
        '
        Me.groupBox1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.groupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtMemo})
        Me.groupBox1.Location = New System.Drawing.Point(179, 4)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(268, 150)
        Me.groupBox1.TabIndex = 4
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "メモ(&M)"
        '
        'txtMemo
        '
        Me.txtMemo.Location = New System.Drawing.Point(8, 16)
        Me.txtMemo.Multiline = True
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(252, 128)
        Me.txtMemo.TabIndex = 0
        Me.txtMemo.Text = "txtMemo"
        '
        'CalendarCtrl
        '
        Me.CalendarCtrl.Location = New System.Drawing.Point(7, 8)
        Me.CalendarCtrl.MaxSelectionCount = 1
        Me.CalendarCtrl.Name = "CalendarCtrl"
        Me.CalendarCtrl.TabIndex = 3
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(454, 301)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpSched, Me.groupBox1, Me.CalendarCtrl})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmMain"
        Me.Text = "schedule"
        Me.grpSched.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
