''' <summary>
''' A one-day scheduler that keeps a checked list of timed entries for the day picked on the
''' calendar, plus one free-text memo. Each entry is stored as text of the form "HH:MM text", and
''' several handlers cut the time and text back out of that fixed layout. curItemDate names the day
''' whose entries are in the list, and MakeItemFilename turns it into that day's XML file. Entries
''' are saved through SaveItemData before curItemDate changes, when the month view opens, and on
''' exit. The memo goes to its own plain-text file.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Base path relative to the working directory; the memo file is this plus ".dat".
    ''' </summary>
    Const FILE_NAME As String = ".\schedule"
    ''' <summary>
    ''' Day whose entries the list currently holds; it must be set before LoadItemData or
    ''' SaveItemData, since both build the file name from it.
    ''' </summary>
    Private curItemDate As Date
    Private curItemHour As Integer
    Private curItemMin As Integer

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後に初期化処理を追加します。

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dateNow As Date

        txtItem.Text = ""
        ' curItemDate must be set before LoadItemData below, which reads the file for this day.
        curItemDate = CalendarCtrl.SelectionStart.Date
        dateNow = Date.Now
        curItemHour = dateNow.Hour
        curItemMin = dateNow.Minute
        LoadMemoData()
        Call DisplayDate()
        Call LoadItemData()
        EnableBtn()

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        ExitApp()

    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click

        ExitApp()

    End Sub

    Private Sub ExitApp()

        SaveMemoData()
        SaveItemData()
        Dim frm As Form

        For Each frm In MdiChildren
            frm.Close()
        Next
        Application.Exit()

    End Sub

    Private Sub CalendarCtrl_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles CalendarCtrl.DateChanged

        ' Save before curItemDate changes below, because MakeItemFilename builds the file name
        ' from curItemDate; the old day's entries go to the old day's file.
        SaveItemData()                ' 選択項目データを保存する
        txtItem.Text = ""
        Call DisplayDate()             ' 表示を変える
        ' Only the year, month and day of this value reach the file name, so any time part in
        ' SelectionStart does not matter.
        curItemDate = CalendarCtrl.SelectionStart
        Call LoadItemData()         ' 選択項目をロードする

    End Sub

    Private Sub btnAddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItem.Click
        Dim dlg As frmItem
        Dim dateNow As Date

        dateNow = Date.Now
        ' The dialog starts at the current clock time rather than at the last entered time.
        dlg = New frmItem(curItemDate, dateNow.Hour, dateNow.Minute, "")

        If dlg.ShowDialog(Me) = DialogResult.OK Then
            curItemHour = dlg.hour
            curItemMin = dlg.min
            AddItem(dlg.hour, dlg.min, dlg.itemdata)
        End If
        dlg.Dispose()

    End Sub

    Private Sub btnDelItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelItem.Click
        Dim cnt As Integer
        Dim cntMax As Integer

        ' Deleting needs confirmation; anything other than OK leaves the list untouched.
        If (MessageBox.Show("チェックされている項目を削除します。", "削除", MessageBoxButtons.OKCancel) <> DialogResult.OK) Then Exit Sub

        cntMax = chkListSched.Items.Count
        ' Walks backwards so that removing an item does not shift the indexes still to be visited.
        For cnt = cntMax - 1 To 0 Step -1
            If (chkListSched.GetItemChecked(cnt) = True) Then
                chkListSched.Items.RemoveAt(cnt)
            End If
        Next
        ' SaveItemData writes nothing for an empty list, so the day's file is deleted instead;
        ' otherwise the removed entries would come back on the next load.
        If (chkListSched.Items.Count < 1) Then
            System.IO.File.Delete(MakeItemFilename)
        Else
            SaveItemData()
        End If

        txtItem.Text = ""
    End Sub

    Private Sub btnEditItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditItem.Click
        Dim sItem As String
        Dim sHour As Integer
        Dim sMin As Integer
        Dim sItemLen As Integer

        Dim sItemText As String
        Dim dlg As frmItem
        Dim itemIndex As Integer
        Dim itemDate As Date

        itemIndex = chkListSched.SelectedIndex
        If (itemIndex < 0) Then
            MessageBox.Show("編集する項目を選択してください。")
            Exit Sub
        End If

        sItemText = chkListSched.Items(itemIndex).ToString
        itemDate = CalendarCtrl.SelectionStart
        ' Relies on the layout AddItem produces: for "09:05 Meeting", characters 0-1 give hour 9,
        ' characters 3-4 give minute 5, and text from index 6 gives "Meeting".
        sHour = Integer.Parse(sItemText.Substring(0, 2))
        sMin = Integer.Parse(sItemText.Substring(3, 2))
        sItemLen = sItemText.Length
        sItem = sItemText.Substring(6, (sItemLen - 6))
        dlg = New frmItem(itemDate, sHour, sMin, sItem)
        If (dlg.ShowDialog = DialogResult.OK) Then
            ' The edited entry is removed and re-added, so it moves to the end of the list.
            chkListSched.Items.RemoveAt(itemIndex)
            AddItem(dlg.hour, dlg.min, dlg.itemdata)
        End If
        dlg.Dispose()
        ' Saves whether or not the dialog was confirmed.
        SaveItemData()
        txtItem.Text = ""

    End Sub

    ''' <summary>
    ''' Also runs on double-click, and refreshes the button states before the empty-selection check
    ''' so they update even when nothing is selected.
    ''' </summary>
    Private Sub chkListSched_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkListSched.SelectedIndexChanged, chkListSched.DoubleClick
        Dim itemText As String
        Dim itemIndex As Integer
        Dim itemLen As Integer

        EnableBtn()

        itemIndex = chkListSched.SelectedIndex
        If (itemIndex < 0) Then Exit Sub

        itemText = chkListSched.Items.Item(itemIndex).ToString
        itemLen = itemText.Length()
        ' Shows only the entry text, dropping the six-character "HH:MM " prefix.
        txtItem.Text = itemText.Substring(6, (itemLen - 6))

    End Sub

    Private Sub SaveItemData()
        ' スケジュールをファイルに保存する
        Dim cnt As Integer
        Dim itemNum As Integer
        Dim itemText As String
        Dim filename As String

        itemNum = chkListSched.Items.Count
        ' An empty list writes no file, so an existing file for the day stays as it was;
        ' btnDelItem_Click handles that case by deleting the file.
        If (itemNum < 1) Then Exit Sub

        filename = MakeItemFilename()

        Dim xmlWriter As System.Xml.XmlTextWriter = Nothing

        ' データファイル名と文字コードを指定する
        Try
            ' Passing Nothing as the encoding makes XmlTextWriter write UTF-8 without an encoding
            ' declaration; an existing file is overwritten.
            xmlWriter = New System.Xml.XmlTextWriter(filename, Nothing)
            ' XMLファイル作成開始
            xmlWriter.WriteStartDocument(True)
            ' 子要素の開始
            xmlWriter.WriteStartElement("DateData")
            ' Writes one "item" element per list entry in list order, with the full "HH:MM text"
            ' string, so the check marks are not saved.
            For cnt = 0 To (itemNum - 1)
                itemText = chkListSched.Items(cnt).ToString
                ' 要素を作成
                xmlWriter.WriteElementString("item", itemText)
            Next
            ' 子要素の終了
            xmlWriter.WriteEndElement()
            ' XMLドキュメント終了
            xmlWriter.WriteEndDocument()
        Finally
            xmlWriter.Close()
        End Try

    End Sub

    Private Sub LoadItemData()
        Dim itemText As String
        Dim filename As String
        Dim xmlReader As System.Xml.XmlTextReader = Nothing

        chkListSched.Items.Clear()

        filename = MakeItemFilename()

        If (System.IO.File.Exists(filename) = False) Then Exit Sub

        ' ファイルを開く
        Try
            ' Expects the layout SaveItemData writes: a DateData root holding item elements.
            xmlReader = New System.Xml.XmlTextReader(filename)
            xmlReader.XmlResolver = Nothing
            ' XMLデータの読込み開始 
            xmlReader.ReadStartElement("DateData")
            ' 空白を読み込まない
            xmlReader.WhitespaceHandling = System.Xml.WhitespaceHandling.None
            xmlReader.MoveToContent()
            Dim readFlag As Boolean = True
            While readFlag
                ' データの読込み
                Try
                    ' ReadElementString throws once the reader reaches something other than an
                    ' item element, such as the closing DateData tag, and that ends the loop.
                    itemText = xmlReader.ReadElementString("item")
                Catch
                    Exit While
                End Try
                ' Loaded entries always start unchecked.
                chkListSched.Items.Add(itemText, False)
            End While
        Finally
            xmlReader.Close()
        End Try

    End Sub

    Private Function MakeItemFilename() As String
        Dim filename As String

        ' The name is eight digits (four-digit year, two-digit month, two-digit day) plus ".xml",
        ' relative to the working directory, so each day has its own file.
        filename = String.Format("{0:yyyy}{0:MM}{0:dd}.xml", curItemDate)

        Return filename

    End Function

    Private Sub DisplayDate()
        Dim selDateStr As String
        Dim selDate As Date

        selDate = CalendarCtrl.SelectionStart
        ' Long date format of the current culture, followed by a Japanese suffix meaning the day's
        ' schedule.
        selDateStr = selDate.Date.ToLongDateString & "の予定"
        grpSched.Text = selDateStr

    End Sub

    Private Sub EnableBtn()

        If (chkListSched.SelectedIndex < 0) Then
            btnEditItem.Enabled = False
        Else
            btnEditItem.Enabled = True
        End If

        ' Delete acts on checked items, while Edit acts on the selected one; the two conditions
        ' are independent.
        If (chkListSched.CheckedItems.Count < 1) Then
            btnDelItem.Enabled = False
        Else
            btnDelItem.Enabled = True
        End If

    End Sub

    Private Sub AddItem(ByVal h As Integer, ByVal m As Integer, ByVal txt As String)
        Dim itemText As String

        ' D2 pads single digits, so 9 and 5 become "09:05 ". For hours and minutes from 0 to 99,
        ' the prefix is always six characters, which the parsing in the edit and selection
        ' handlers depends on.
        itemText = String.Format("{0:D2}:{1:D2} ", h, m) & txt
        chkListSched.Items.Add(itemText, False)

    End Sub

    Private Sub SaveMemoData()
        ' メモをファイルに保存する
        Dim filename As String = FILE_NAME & ".dat"
        Dim memo As String

        ' CreateText overwrites the memo file with the text box contents exactly as they are.
        Dim MemoWriter As System.IO.TextWriter = System.IO.File.CreateText(filename)
        memo = txtMemo.Text
        MemoWriter.Write(memo)
        MemoWriter.Close()

    End Sub

    Private Sub LoadMemoData()
        Dim line As String
        Dim filename As String = FILE_NAME & ".dat"
        Dim msg As String

        txtMemo.Text = ""

        If (System.IO.File.Exists(filename) = False) Then Exit Sub

        Dim fs As System.IO.StreamReader = System.IO.File.OpenText(filename)
        Do
            line = fs.ReadLine()
            If (line Is Nothing) Then Exit Do
            ' Every line read gets CRLF appended, so the loaded memo always ends with a line
            ' break, even if the file did not.
            msg = line & vbCrLf
            txtMemo.Text &= msg
        Loop

        fs.Close()

    End Sub

    Private Sub mnuViewMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewMonth.Click

        Dim commandLine As String

        ' Saves first so the external program reads the current day's entries from disk.
        SaveItemData()      ' 日付データを保存する
        ' Str puts a leading space before non-negative numbers, so the arguments end up separated
        ' by two spaces.
        commandLine = "Monthly.exe " & Str(curItemDate.Year) & " " & Str(curItemDate.Month)
        Shell(commandLine, AppWinStyle.NormalFocus)

    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread, which STAThread provides.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New frmMain)
    End Sub

End Class
