''' <summary>
''' A dialog for entering one schedule item: a date label, an item text, and hour and minute values,
''' each kept both in a numeric control and in a mirroring text box. The hour and min properties and
''' the parameterised constructor write through to the numeric controls, whose ValueChanged handlers
''' copy the value into the text box and the private field. Minutes typed into the text box are
''' rounded down to a multiple of five. OK returns DialogResult.OK, first asking for confirmation
''' when the item text is empty.
''' </summary>
Public Class frmItem

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public Sub New(ByVal curDate As DateTime, ByVal h As Integer, ByVal m As Integer, ByVal txt As String)
        MyBase.New()
        InitializeComponent()
        ' The fields are set before the controls so they hold the given values even when a
        ' control's value is unchanged and its ValueChanged handler does not run.
        ItemHour = h : ItemMin = m
        numHour.Value = ItemHour
        numMin.Value = ItemMin
        lblDate.Text = curDate.ToLongDateString
        txtItem.Text = txt
    End Sub

#End Region
    Private ItemHour As Integer
    Private ItemMin As Integer

    Private Sub frmItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Property itemdata() As String
        Get
            Return txtItem.Text
        End Get
        Set(ByVal Value As String)
            txtItem.Text = Value
        End Set
    End Property

    Property hour() As Integer
        Get
            Return ItemHour
        End Get
        Set(ByVal Value As Integer)
            ItemHour = Value
            numHour.Value = ItemHour
        End Set
    End Property
    Property min() As Integer
        Get
            Return ItemMin
        End Get
        Set(ByVal Value As Integer)
            ItemMin = Value
            numMin.Value = ItemMin
        End Set
    End Property

    Private Sub txtHour_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHour.TextChanged
        ' Empty or non-numeric text, or a value outside 0–23, leaves the hour as it was.
        Dim hval As Integer
        If Integer.TryParse(txtHour.Text, hval) AndAlso hval >= numHour.Minimum AndAlso hval <= numHour.Maximum Then numHour.Value = hval
    End Sub

    Private Sub numHour_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numHour.ValueChanged
        txtHour.Text = numHour.Value.ToString
        ' The field is read back from the control, so it matches whichever side, text box or
        ' control, changed last.
        ItemHour = Integer.Parse(txtHour.Text)
    End Sub

    Private Sub txtMin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMin.TextChanged
        Dim dval As Integer
        ' Empty or non-numeric text, or a value outside 0–59, leaves the minute as it was.
        If Not Integer.TryParse(txtMin.Text, dval) OrElse dval < numMin.Minimum OrElse dval > numMin.Maximum Then Exit Sub
        ' Rounds down to a multiple of five, e.g. 37 gives 37/5 = 7.4, Int gives 7, then 35;
        ' writing "35" back re-enters this handler, which then leaves it unchanged.
        dval = CInt(Int(dval / 5) * 5)
        numMin.Value = dval
        txtMin.Text = dval.ToString
    End Sub

    Private Sub numMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numMin.ValueChanged
        txtMin.Text = numMin.Value.ToString
        ItemMin = Integer.Parse(txtMin.Text)
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If txtItem.Text.Length < 1 Then
            If MessageBox.Show(Me, "空の予定を登録します", "空のメッセージ", MessageBoxButtons.OKCancel) <> DialogResult.OK Then
                ' Declining the confirmation ends the dialog as cancelled rather than returning to
                ' editing.
                Me.DialogResult = DialogResult.Cancel : Exit Sub
            End If
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
