''' <summary>
''' Runs Form1 as the program does and clicks its buttons by Name. The dialogs that a click opens are
''' answered in turn, as a user would, from a timer that ticks inside their modal loop.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets a fresh form and
    ''' its own temporary root.
    ''' </summary>
    Private ReadOnly form As New ma3ren.Form1()
    ''' <summary>
    ''' A random directory name under the temp path keeps tests apart. Each Folder call creates its
    ''' directories inside it, and Dispose deletes the whole tree, renamed files included.
    ''' </summary>
    Private ReadOnly root As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' Gathers the text of each dialog that exposes msgbox_text, in the order the dialogs open,
    ''' across every Click in one test. Tests then index into it or call Single on it.
    ''' </summary>
    Private ReadOnly messages As New List(Of String)

    Public Sub New()
        ' Show raises the form's Load event, so any setup done there has already happened when a
        ' test checks width, visibility or which buttons are enabled.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        IO.Directory.Delete(root, True)
    End Sub

    <Fact>
    Public Sub StartNarrowsTheWindowAndHidesTheWorkingFields()
        Assert.Equal(333, form.Width)
        For Each name In {"Listフルパス", "List新フルパス", "List戻フルパス", "フルパス名", "ファイル名", "作業用", "新ファイル名", "戻ファイル名"}
            Assert.False(form.Controls(name).Visible, name)
        Next
        ' Read in the order select, confirm, run, cancel: at start only the folder button can be
        ' clicked.
        Assert.Equal({True, False, False, False}, Enabled())
    End Sub

    <Fact>
    Public Sub HelpShowsAMessageAndReturnsToTheForm()
        ' The one Press answers the single help dialog, and Single then fails if more or fewer
        ' than one dialog text was recorded.
        Click("Button1", Press("OK"))
        Assert.Contains("ＯＫボタンでこの画面を閉じてください。", messages.Single())
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Public Sub ChooseListsTheTopLevelFilesOfTheFolder()
        Dim trip = Folder("Trip", "a.txt", "b.txt")
        ' A file in a subfolder checks that only top-level files are listed, so Label4 counts 2,
        ' not 3.
        Folder(IO.Path.Combine("Trip", "sub"), "c.txt")
        Click("フォルダ選択", Choose(trip))
        Assert.Equal({"a.txt", "b.txt"}, Items("Listファイル"))
        Assert.Equal("2", form.Controls("Label4").Text)
        Assert.Equal("Trip", form.Controls("付加文字").Text)
        Assert.Equal({False, True, False, False}, Enabled())
    End Sub

    <Fact>
    Public Sub PreviewShowsTheNewNamesWithTheTypedPrefix()
        Dim trip = Folder("Trip", "a.txt", "b.txt")
        Click("フォルダ選択", Choose(trip))
        form.Controls("付加文字").Text = "旅行"
        Click("確認")
        ' Each new name is the prefix, a caret and the old name, so "旅行" and "a.txt" give
        ' "旅行^a.txt". OnDisk then shows that the preview renamed nothing.
        Assert.Equal({"旅行^a.txt", "旅行^b.txt"}, Items("List新ファイル"))
        Assert.Equal({True, False, True, True}, Enabled())
        Assert.Equal({"a.txt", "b.txt"}, OnDisk(trip))
    End Sub

    <Fact>
    Public Sub CancelClearsThePreviewForANewPrefix()
        Dim trip = Folder("Trip", "a.txt")
        Click("フォルダ選択", Choose(trip))
        Click("確認")
        Click("キャンセル")
        Assert.Empty(Items("List新ファイル"))
        Assert.True(form.Controls("付加文字").Enabled)
        form.Controls("付加文字").Text = "X"
        Click("確認")
        Assert.Equal({"X^a.txt"}, Items("List新ファイル"))
    End Sub

    <Fact>
    Public Sub RunRenamesEveryFileOnDisk()
        Dim trip = Folder("Trip", "a.txt", "b.txt")
        Click("フォルダ選択", Choose(trip))
        Click("確認")
        Click("実行", Press("OK"))
        Assert.Equal({"Trip^a.txt", "Trip^b.txt"}, OnDisk(trip))
        Assert.Equal({"成功しました。"}, messages)
    End Sub

    <Fact>
    Public Sub RestoreDropsEverythingUpToTheLastCaret()
        Dim trip = Folder("Trip", "Trip^a.txt", "Old^Trip^b.txt")
        ' Both names hold a caret, so restore is offered. Yes answers the question and OK the
        ' result. The last caret decides the name: "Old^Trip^b.txt" becomes "b.txt".
        Click("フォルダ選択", Choose(trip), Press("Yes"), Press("OK"))
        Assert.Equal({"a.txt", "b.txt"}, OnDisk(trip))
        Assert.Equal({"a.txt", "b.txt"}, Items("Listファイル"))
        Assert.EndsWith("元のファイル名に戻しますか？", messages(0))
        Assert.Equal("戻しました。", messages(1))
    End Sub

    <Fact>
    Public Sub PreviewListsScrollTogether()
        ' Sixty files named 10 to 69 are enough for the lists to scroll, and all the names have
        ' two digits.
        Dim trip = Folder("Trip", Enumerable.Range(10, 60).Select(Function(n) n & ".txt").ToArray())
        Click("フォルダ選択", Choose(trip))
        Click("確認")
        Dim names = CType(form.Controls("Listファイル"), ListBox)
        Dim newNames = CType(form.Controls("List新ファイル"), ListBox)
        names.TopIndex = 5
        ' The lists' TopIndex is matched only after the form's own events or timers run, so the
        ' check waits for Pump.
        Pump()
        Assert.Equal(5, newNames.TopIndex)
        newNames.TopIndex = 15
        Pump()
        Assert.Equal(15, names.TopIndex)
    End Sub

    <Fact>
    Public Sub ChooseLeavesNothingToConfirmForAnEmptyDesktopOrCancelledFolder()
        Click("フォルダ選択", Choose(Folder("Empty")))
        Assert.Equal({True, False, False, False}, Enabled())

        ' A folder named Desktop lists none of its files, even though Choose reaches it by its
        ' full path under root.
        Click("フォルダ選択", Choose(Folder("Desktop", "a.txt")))
        Assert.Empty(Items("Listファイル"))
        Assert.Equal({True, False, False, False}, Enabled())

        ' Cancel closes the folder dialog without a choice, and the buttons stay as they were.
        Click("フォルダ選択", Press("Cancel"))
        Assert.Equal({True, False, False, False}, Enabled())
    End Sub

    <Fact>
    Public Sub RestoreIsNotAskedOrNotDoneUnlessEveryFileHasACaretAndYesIsAnswered()
        Dim mixed = Folder("Mixed", "Trip^a.txt", "b.txt")
        Click("フォルダ選択", Choose(mixed))
        Assert.Equal(2, Items("Listファイル").Length)
        Click("確認") ' 選択 can be clicked again only after the preview

        ' No file name has a caret, so no restore question appears. The folder name becomes the
        ' prefix, giving "Old^Trip^a.txt".
        Click("フォルダ選択", Choose(Folder("Old^Trip", "a.txt"))) ' a caret in the folder's path alone
        Assert.Equal({"Old^Trip^a.txt"}, Items("List新ファイル"))
        Click("確認")

        Dim trip = Folder("Trip", "Trip^a.txt")
        ' Answering No leaves the file on disk untouched.
        Click("フォルダ選択", Choose(trip), Press("No"))
        Assert.Equal({"Trip^a.txt"}, OnDisk(trip))
    End Sub

    Private Function Folder(name As String, ParamArray files As String()) As String
        ' CreateDirectory returns the existing directory when it is already there, so a nested
        ' path such as Trip\sub works after Trip. Each file holds its own name as text.
        Dim path = IO.Directory.CreateDirectory(IO.Path.Combine(root, name)).FullName
        For Each file In files
            IO.File.WriteAllText(IO.Path.Combine(path, file), file)
        Next
        Return path
    End Function

    Private Shared Function OnDisk(path As String) As String()
        ' Ordinal sorting makes the comparison independent of file system order and culture.
        Return IO.Directory.GetFiles(path).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    Private Function Items(name As String) As String()
        ' Cast throws if an item is not a String, and the items are sorted the same way OnDisk
        ' sorts files.
        Return CType(form.Controls(name), ListBox).Items.Cast(Of String)().OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>選択, 確認, 実行 and キャンセル: whether each can be clicked.</summary>
    Private Function Enabled() As Boolean()
        Return {"フォルダ選択", "確認", "実行", "キャンセル"}.Select(Function(name) form.Controls(name).Enabled).ToArray()
    End Function

    ''' <summary>Lets the form's own timers and posted calls run for a while.</summary>
    Private Shared Sub Pump()
        ' This is a fixed 500 ms window of pumping messages, not a wait for a condition.
        Dim until = DateTime.Now.AddMilliseconds(500)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Clicks a button and answers each dialog that opens with the next answer. A dialog beyond the
    ''' answers is closed and fails the test, as does an answer left unused.
    ''' </summary>
    Private Sub Click(name As String, ParamArray answers As Action(Of Form)())
        ' Answers are used in the order the dialogs appear.
        Dim pending As New Queue(Of Action(Of Form))(answers)
        ' A dialog that stays visible across later ticks must not be answered twice.
        Dim answered As New HashSet(Of Form)
        Dim failure As Exception = Nothing
        ' A Windows Forms Timer ticks on the UI thread, also inside the modal loop of a dialog. So
        ' the handler runs while PerformClick is still blocked.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form AndAlso f.Visible AndAlso Not answered.Contains(f))
                If dialog Is Nothing Then Return
                answered.Add(dialog)
                ' msgbox_text is a private field found by reflection. A dialog type without it
                ' records nothing.
                Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If text IsNot Nothing Then messages.Add(text.GetValue(dialog))
                Try
                    If pending.Count = 0 Then Throw New InvalidOperationException("Unexpected dialog: " & dialog.Text)
                    pending.Dequeue()(dialog)
                Catch ex As Exception
                    failure = ex
                    dialog.Close()
                End Try
            End Sub
        timer.Start()
        Try
            CType(form.Controls(name), Button).PerformClick()
        Finally
            ' Disposing stops the timer, so later dialogs are not answered by this click's queue.
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw failure
        ' Fails if any answer was left unused.
        Assert.Empty(pending)
    End Sub

    ''' <summary>Clicks the dialog's button that reads as given.</summary>
    Private Shared Function Press(caption As String) As Action(Of Form)
        ' Single fails when no button, or more than one, anywhere in the dialog reads as the
        ' caption.
        Return Sub(dialog) All(dialog).OfType(Of Button)().Single(Function(b) b.Text = caption).PerformClick()
    End Function

    ''' <summary>Opens the folder tree from Desktop down to the path, selects it and clicks OK.</summary>
    Private Shared Function Choose(path As String) As Action(Of Form)
        Return Sub(dialog)
                   ' The walk starts from the children of the tree's first root node.
                   Dim nodes = All(dialog).OfType(Of TreeView)().Single().Nodes(0).Nodes
                   Dim node As TreeNode = Nothing
                   Do
                       ' Each pass takes the first child that leads to the target, expands it and
                       ' descends, until a node's RealPath equals the path.
                       node = nodes.Cast(Of TreeNode)().First(Function(n) Leads(n, path))
                       node.Expand()
                       nodes = node.Nodes
                   Loop Until RealPath(node) = path
                   node.TreeView.SelectedNode = node
                   Press("OK")(dialog)
               End Sub
    End Function

    Private Shared Function Leads(node As TreeNode, path As String) As Boolean
        Dim real = RealPath(node)
        ' "MyComputer:" nodes are always passed through. A trailing slash is trimmed and then one
        ' is added, so "a/b" leads to "a/b/c" but not to "a/bc".
        Return real.StartsWith("MyComputer:") OrElse real = path OrElse path.StartsWith(real.TrimEnd("/"c) & "/")
    End Function

    Private Shared Function RealPath(node As TreeNode) As String
        ' RealPath is read by reflection from the node's runtime type. If the type has no such
        ' property, GetValue is called on Nothing and throws.
        Return node.GetType().GetProperty("RealPath").GetValue(node)
    End Function

    Private Shared Function All(control As Control) As IEnumerable(Of Control)
        ' The search is depth first, and Prepend yields each control before its descendants.
        Return control.Controls.Cast(Of Control)().SelectMany(Function(c) All(c).Prepend(c))
    End Function
End Class
