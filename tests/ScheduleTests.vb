' Drives the real frmMain and frmItem as a user would, each test in its own folder.
Public Class ScheduleTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run before the constructor body, so this holds the working folder as it
    ''' was before the test moved into its own; Dispose puts it back.
    ''' </summary>
    Private ReadOnly oldFolder As String = Environment.CurrentDirectory
    ''' <summary>
    ''' A random name under the temp folder gives each test instance a fresh, empty folder, so day
    ''' files from one test never reach another.
    ''' </summary>
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ''' <summary>
    ''' Set only by Start; it stays Nothing in a test that never starts the form, which Dispose
    ''' allows for.
    ''' </summary>
    Private main As schedvb.frmMain

    ''' <summary>
    ''' Making the folder current means the program's day files and the helpers' relative file names
    ''' all resolve inside it.
    ''' </summary>
    Public Sub New()
        IO.Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
    End Sub

    ''' <summary>
    ''' Disposes the form first, then restores the old folder so the test folder is no longer
    ''' current, then deletes it with every file the test left.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If main IsNot Nothing Then main.Dispose()
        Environment.CurrentDirectory = oldFolder
        IO.Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Called again after ExitBy to stand for a fresh start of the program; main then points to the
    ''' new form.
    ''' </summary>
    Private Sub Start()
        main = New schedvb.frmMain
        main.Show()
    End Sub

    ''' <summary>
    ''' Searching all children finds controls nested in group boxes. No match fails at (0), and a
    ''' control of another type fails the cast.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Looks in the main form, so Start must have run first.
    ''' </summary>
    Private Function Find(Of T As Control)(ByVal name As String) As T
        Return Find(Of T)(main, name)
    End Function

    Private ReadOnly Property List As CheckedListBox
        Get
            Return Find(Of CheckedListBox)("chkListSched")
        End Get
    End Property

    ''' <summary>
    ''' A new array on each read, so it can be kept and compared after the form changes.
    ''' </summary>
    Private ReadOnly Property Items As String()
        Get
            Return List.Items.Cast(Of String).ToArray()
        End Get
    End Property

    ''' <summary>
    ''' Matches the yyyyMMdd.xml day files that Monthly reads, relative to the current folder.
    ''' </summary>
    Private Shared Function DayFile(ByVal day As Date) As String
        Return day.ToString("yyyyMMdd") & ".xml"
    End Function

    Private Shared Sub WriteDay(ByVal day As Date, ByVal ParamArray entries() As String)
        ' Call lets the statement begin with the XML literal. It writes a DateData root with one
        ' item per entry, in the given order; with no entries the root is empty.
        Call <DateData><%= From entry In entries Select <item><%= entry %></item> %></DateData>.Save(DayFile(day))
    End Sub

    Private Shared Function ReadDay(ByVal day As Date) As String()
        ' Reads the items back in file order; a missing file makes Load throw.
        Return XDocument.Load(DayFile(day)).Root.Elements("item").Select(Function(item) item.Value).ToArray()
    End Function

    ' Runs action and answers each modal window that it opens, in turn, with the next of answers.
    Private Shared Sub Answering(ByVal action As Action, ByVal ParamArray answers() As Action(Of Form))
        ' Answers are used in the order the windows open.
        Dim pending As New Queue(Of Action(Of Form))(answers)
        ' Remembers windows already handled, so a dialog still closing is not answered twice on a
        ' later tick.
        Dim answered As New List(Of Form)
        Dim unexpected As Integer = 0
        ' After ten seconds every modal window counts as unexpected, even one already answered, so
        ' a hung action is closed rather than waiting forever.
        Dim deadline As Date = Date.Now.AddSeconds(10)
        ' A Windows Forms timer ticks through the message loop, which keeps running inside a modal
        ' window's own loop, so it can reach dialogs while action is blocked in ShowDialog.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim late As Boolean = Date.Now > deadline
                ' Takes the last modal form in OpenForms that is still open.
                Dim dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso (late OrElse Not answered.Contains(f)))
                If dlg Is Nothing Then Exit Sub
                answered.Add(dlg)
                If late OrElse pending.Count = 0 Then
                    ' A window that has no answer, or that stays open after it: close it and fail.
                    unexpected += 1
                    ' Setting DialogResult on a modal form closes it, so action can return.
                    dlg.DialogResult = DialogResult.Cancel
                Else
                    ' Answered from the message queue, since a timer does not tick inside its own Tick.
                    dlg.BeginInvoke(pending.Dequeue(), dlg)
                End If
            End Sub
        ' The timer must run before action opens any window.
        timer.Start()
        Try
            action()
        Finally
            ' Disposed even when action throws, so it cannot tick into later tests.
            timer.Dispose()
        End Try
        ' Both checks come after action: every answer must have been used and no extra window
        ' seen.
        Assert.Equal(0, pending.Count)
        Assert.Equal(0, unexpected)
    End Sub

    Private Shared Sub Press(ByVal box As Form, ByVal text As String)
        ' Matches the exact button caption; First throws if there is none.
        box.Controls.OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
    End Sub

    ''' <summary>
    ''' Leaves the dialog's time as it opens and sets only the text.
    ''' </summary>
    Private Sub AddEntry(ByVal text As String)
        Answering(Sub() Find(Of Button)("btnAddItem").PerformClick(),
                  Sub(dlg)
                      Find(Of TextBox)(dlg, "txtItem").Text = text
                      Find(Of Button)(dlg, "btnOk").PerformClick()
                  End Sub)
    End Sub

    ' A double-click on an entry checks it and selects it.
    Private Sub CheckEntry(ByVal index As Integer)
        ' Sets the state directly rather than by a double-click.
        List.SetItemChecked(index, True)
        List.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' The action has to quit the program, and the form must be disposed by the time the pending
    ''' messages are processed.
    ''' </summary>
    Private Sub ExitBy(ByVal action As Action)
        action()
        ' Takes the quit message that Application.Exit leaves for this thread.
        Application.DoEvents()
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub StartShowsTodayWithAnEmptyMemoAndNoEntries()
        Start()
        Assert.Equal(Date.Today, Find(Of MonthCalendar)("CalendarCtrl").SelectionStart.Date)
        Assert.Equal("", Find(Of TextBox)("txtMemo").Text)
        Assert.Empty(Items)
        ' The caption is the long date followed by の予定.
        Assert.Equal(Date.Today.ToLongDateString & "の予定", Find(Of GroupBox)("grpSched").Text)
        Assert.False(Find(Of Button)("btnEditItem").Enabled)
        Assert.False(Find(Of Button)("btnDelItem").Enabled)
    End Sub

    <Fact>
    Public Sub AddOpensTheDialogOnTheDayAndNowAndAppendsTwoDigitTime()
        Start()
        Dim shown As String = Nothing
        Dim before As Date = Date.Now
        Answering(Sub() Find(Of Button)("btnAddItem").PerformClick(),
                  Sub(dlg)
                      shown = Find(Of Label)(dlg, "lblDate").Text & " " & Find(Of NumericUpDown)(dlg, "numHour").Value
                      Find(Of NumericUpDown)(dlg, "numHour").Value = 9
                      Find(Of NumericUpDown)(dlg, "numMin").Value = 5
                      Find(Of TextBox)(dlg, "txtItem").Text = "会議"
                      Find(Of Button)(dlg, "btnOk").PerformClick()
                  End Sub)
        ' The hour is checked against both the start and the end of the test, so it passes when
        ' the clock crosses an hour while the test runs.
        Assert.Contains(shown, {before, Date.Now}.Select(Function(t) Date.Today.ToLongDateString & " " & t.Hour))
        ' Hour 9 and minute 5 come out padded to two digits.
        Assert.Equal({"09:05 会議"}, Items)
    End Sub

    <Fact>
    Public Sub DialogKeepsSpinAndTextBoxesInStepAndRoundsMinutesDown()
        Start()
        Dim seen As String = Nothing
        Answering(Sub() Find(Of Button)("btnAddItem").PerformClick(),
                  Sub(dlg)
                      Find(Of TextBox)(dlg, "txtHour").Text = "7"
                      Find(Of TextBox)(dlg, "txtMin").Text = "37"
                      ' Typing 7 and 37 moves the spin boxes to 7 and 35, and the minute box is
                      ' rewritten to 35.
                      seen = Find(Of NumericUpDown)(dlg, "numHour").Value & " " & Find(Of NumericUpDown)(dlg, "numMin").Value & " " & Find(Of TextBox)(dlg, "txtMin").Text
                      Find(Of NumericUpDown)(dlg, "numHour").Value = 8
                      ' Turning the hour spin box to 8 also updates the hour text box.
                      seen &= " " & Find(Of TextBox)(dlg, "txtHour").Text
                      ' Text that is empty, not a number or out of range leaves the time as it was.
                      For Each typed In {"", "x", "24"} : Find(Of TextBox)(dlg, "txtHour").Text = typed : Next
                      For Each typed In {"", "x", "60"} : Find(Of TextBox)(dlg, "txtMin").Text = typed : Next
                      Find(Of TextBox)(dlg, "txtItem").Text = "x"
                      Find(Of Button)(dlg, "btnOk").PerformClick()
                  End Sub)
        ' Since the invalid text changed nothing, the time stays 8 and 35, giving "08:35 x".
        Assert.Equal("7 35 35 8", seen)
        Assert.Equal({"08:35 x"}, Items)
    End Sub

    <Fact>
    Public Sub EmptyEntryIsAddedOnOkAndDroppedOnCancel()
        Start()
        Dim caption As String = Nothing
        ' The first run answers the empty-text warning with OK and keeps the entry; the second
        ' answers Cancel and drops it, so only one entry remains.
        For Each answer As String In {"OK", "Cancel"}
            Answering(Sub() Find(Of Button)("btnAddItem").PerformClick(),
                      Sub(dlg)
                          Find(Of NumericUpDown)(dlg, "numHour").Value = 10
                          Find(Of NumericUpDown)(dlg, "numMin").Value = 0
                          Find(Of Button)(dlg, "btnOk").PerformClick()
                      End Sub,
                      Sub(box)
                          caption = box.Text
                          Press(box, answer)
                      End Sub)
            Assert.Equal("空のメッセージ", caption)
        Next
        ' An empty text still leaves the space after the time.
        Assert.Equal({"10:00 "}, Items)
    End Sub

    <Fact>
    Public Sub SelectingAnEntryShowsItsTextAndEnablesEdit()
        ' Written before Start, so the form loads the entries when it opens.
        WriteDay(Date.Today, "09:00 朝会", "13:30 打ち合わせ")
        Start()
        List.SelectedIndex = 1
        ' The text box shows only the text after the time.
        Assert.Equal("打ち合わせ", Find(Of TextBox)("txtItem").Text)
        Assert.True(Find(Of Button)("btnEditItem").Enabled)
    End Sub

    <Fact>
    Public Sub EditOpensTheEntryAndReplacesItAndSavesTheDay()
        WriteDay(Date.Today, "09:05 朝会", "13:30 打ち合わせ")
        Start()
        List.SelectedIndex = 0
        Dim shown As String = Nothing
        Answering(Sub() Find(Of Button)("btnEditItem").PerformClick(),
                  Sub(dlg)
                      shown = Find(Of NumericUpDown)(dlg, "numHour").Value & ":" & Find(Of NumericUpDown)(dlg, "numMin").Value & " " & Find(Of TextBox)(dlg, "txtItem").Text
                      Find(Of TextBox)(dlg, "txtItem").Text = "全体会議"
                      Find(Of Button)(dlg, "btnOk").PerformClick()
                  End Sub)
        ' The spin boxes show bare numbers, 9 and 5, without padding.
        Assert.Equal("9:5 朝会", shown)
        ' The edited entry is not kept in its place but now comes last.
        Assert.Equal({"13:30 打ち合わせ", "09:05 全体会議"}, Items)
        Assert.Equal(Items, ReadDay(Date.Today))
    End Sub

    <Fact>
    Public Sub EditWithNothingSelectedAsksForASelection()
        WriteDay(Date.Today, "09:00 朝会")
        Start()
        List.SelectedIndex = 0
        ' The new day's list has no selection, while 編集 stays enabled.
        Find(Of MonthCalendar)("CalendarCtrl").SetDate(Date.Today.AddDays(1))
        Dim asked As Form = Nothing
        Answering(Sub() Find(Of Button)("btnEditItem").PerformClick(),
                  Sub(box)
                      asked = box
                      Press(box, "OK")
                  End Sub)
        ' A message box, not the entry dialog, appears, and nothing is added.
        Assert.IsNotType(Of schedvb.frmItem)(asked)
        Assert.Empty(Items)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCheckedEntriesAndSavesTheDay()
        WriteDay(Date.Today, "09:00 a", "10:00 b", "11:00 c")
        Start()
        ' Entries 0 and 2 are checked; only the middle one should survive.
        CheckEntry(0)
        CheckEntry(2)
        Assert.True(Find(Of Button)("btnDelItem").Enabled)
        Dim caption As String = Nothing
        Answering(Sub() Find(Of Button)("btnDelItem").PerformClick(),
                  Sub(box)
                      caption = box.Text
                      Press(box, "OK")
                  End Sub)
        ' Deletion asks for confirmation in a box captioned 削除.
        Assert.Equal("削除", caption)
        Assert.Equal({"10:00 b"}, Items)
        Assert.Equal(Items, ReadDay(Date.Today))
    End Sub

    <Fact>
    Public Sub DeletingTheLastEntryDeletesTheDayFile()
        WriteDay(Date.Today, "09:00 a")
        Start()
        CheckEntry(0)
        Answering(Sub() Find(Of Button)("btnDelItem").PerformClick(), Sub(box) Press(box, "OK"))
        Assert.Empty(Items)
        ' An empty day leaves no file behind.
        Assert.False(IO.File.Exists(DayFile(Date.Today)))
    End Sub

    <Fact>
    Public Sub ChangingTheDaySavesTheOldDayAndLoadsTheNewOne()
        Dim nextDay As Date = Date.Today.AddDays(1)
        WriteDay(nextDay, "08:00 出張")
        Start()
        AddEntry("会議")
        Dim today As String() = Items
        Find(Of MonthCalendar)("CalendarCtrl").SetDate(nextDay)
        ' Today's added entry was written out when the day changed.
        Assert.Equal(today, ReadDay(Date.Today))
        Assert.Equal({"08:00 出張"}, Items)
        Assert.Equal(nextDay.ToLongDateString & "の予定", Find(Of GroupBox)("grpSched").Text)
    End Sub

    <Fact>
    Public Sub MemoIsWrittenOnExitAndReadBackAtTheNextStart()
        Start()
        Find(Of TextBox)("txtMemo").Text = "買い物" & vbCrLf & "電話"
        ' The first item of the first menu quits.
        ExitBy(Sub() main.Menu.MenuItems(0).MenuItems(0).PerformClick())
        Start()
        ' The memo comes back with a line break after its last line.
        Assert.Equal("買い物" & vbCrLf & "電話" & vbCrLf, Find(Of TextBox)("txtMemo").Text)
    End Sub

    <Fact>
    Public Sub ExitSavesTheDayAndClosesAndTheNextStartReadsItBack()
        Start()
        AddEntry("会議")
        Dim entries As String() = Items
        ExitBy(Sub() Find(Of Button)("btnExit").PerformClick())
        Start()
        Assert.Equal(entries, Items)
    End Sub

    <Fact>
    Public Sub MonthlyScheduleSavesTheDayAndStartsMonthlyExe()
        ' Monthly.exe from stubs/ lies beside this assembly; the program finds it on PATH.
        Environment.SetEnvironmentVariable("PATH", AppDomain.CurrentDomain.BaseDirectory & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Start()
        AddEntry("会議")
        ' The first item of the second menu opens the month view; the day must be saved before it
        ' starts, and the main form stays open.
        main.Menu.MenuItems(1).MenuItems(0).PerformClick()
        Assert.Equal(Items, ReadDay(Date.Today))
        Assert.False(main.IsDisposed)
    End Sub

End Class
