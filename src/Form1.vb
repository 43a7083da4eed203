''' <summary>
''' Renames every file directly inside a chosen folder to a prefix, a caret and its old name, and
''' can strip such prefixes again. Hidden list boxes and text boxes act as shared working state:
''' Listフルパス holds the source paths, and the other lists hold, at the same index, the target path,
''' the restore path and the two displayed names. Handlers are meant to run in order: フォルダ選択 loads
''' the folder and may offer a restore, 確認 rebuilds targets from 付加文字, 実行 moves the files, and キャンセル
''' returns to editing. Each handler enables and disables buttons to steer that order, and Timer1
''' keeps the two visible lists scrolled together.
''' </summary>
Public Class Form1
    Private fbd As New FolderBrowserDialog()
    ''' <summary>
    ''' Top index of List新ファイル as of the last timer tick; a change tells Timer1_Elapsed which list
    ''' the user scrolled.
    ''' </summary>
    Dim oldTopIndex As Integer

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The full-path lists and the text boxes below are never shown; the handlers use their
        ' Items and Text only as working storage.
        Listフルパス.Visible = False
        List新フルパス.Visible = False
        List戻フルパス.Visible = False

        フルパス名.Visible = False
        ファイル名.Visible = False
        作業用.Visible = False
        新ファイル名.Visible = False
        戻ファイル名.Visible = False

        ' The two visible lists sit side by side, old names on the left and new names on the
        ' right, inside the 333-pixel-wide form.
        Listファイル.Left = 12
        List新ファイル.Left = 161

        Me.Width = 333
        Me.Height = 600

    End Sub

    Private Sub フォルダ選択_Click(sender As Object, e As EventArgs) Handles フォルダ選択.Click
        Dim Chk As Boolean = False
        ' Scroll syncing stops here and resumes only when 確認 restarts the timer.
        Timer1.Enabled = False
        付加文字.Text = ""
        Label4.Text = ""

        'すべて削除
        List新フルパス.Items.Clear()
        List戻フルパス.Items.Clear()
        List新ファイル.Items.Clear()
        Listフルパス.Items.Clear()
        Listファイル.Items.Clear()
        List新ファイル.Visible = False

        フォルダ選択.Enabled = False
        確認.Enabled = False
        実行.Enabled = False
        キャンセル.Enabled = False

        'FolderBrowserDialogクラスのインスタンスを作成
        Dim fbd As New FolderBrowserDialog() With {
           .Description = "フォルダを選択してください。",
           .RootFolder = Environment.SpecialFolder.Desktop,
           .ShowNewFolderButton = False
       }

        ' ダイアログを表示する()
        If fbd.ShowDialog(Me) = DialogResult.OK Then
            確認.Enabled = True
            Label2.Visible = True
            付加文字.Visible = True
            付加文字.Enabled = True
        Else
            フォルダ選択.Enabled = True
            Return
        End If

        ' Only files directly in the folder are taken, so subfolders are neither listed nor
        ' renamed. Every list below is filled in this array's order, so one index addresses the
        ' same file in all of them.
        Dim files As String() = IO.Directory.GetFiles(fbd.SelectedPath, "*", IO.SearchOption.TopDirectoryOnly)

        Listフルパス.Items.AddRange(files)


        ' With an empty folder the user must pick again, and 確認 stays disabled because there is
        ' nothing to preview.
        If Listフルパス.Items.Count <> 0 Then
            Label4.Text = Listフルパス.Items.Count
        Else
            フォルダ選択.Enabled = True
            確認.Enabled = False
            Exit Sub
        End If

        ' All files share one folder, so 付加文字 ends this loop holding that folder's name, which
        ' becomes the default prefix for 確認.
        For I = 0 To Listフルパス.Items.Count - 1

            'Listフルパスに取り込んだフルパスのファイル名を破棄してフォルダ名を取得
            フルパス名.Text = Listフルパス.Items(I)

            Dim SepIndex As Integer
            ' For C:\photos\a.jpg the separator is at 9, so ファイル名 is a.jpg and 作業用 is the first
            ' 15-5-1 = 9 characters, C:\photos, giving photos^a.jpg. At a drive root, C:\a.jpg
            ' leaves 作業用 as C:, the colon is the last separator, and the prefix is empty, giving
            ' ^a.jpg.
            SepIndex = フルパス名.Text.LastIndexOf(IO.Path.DirectorySeparatorChar)
            ファイル名.Text = フルパス名.Text.Substring(SepIndex + 1)

            作業用.Text = フルパス名.Text.Substring(0, フルパス名.Text.Length - ファイル名.Text.Length - 1)

            '作業用から最後の\（ドライブのルートでは:）を抜き出す
            SepIndex = 作業用.Text.LastIndexOfAny({IO.Path.DirectorySeparatorChar, IO.Path.VolumeSeparatorChar})
            新ファイル名.Text = 作業用.Text.Substring(SepIndex + 1) & "^" & ファイル名.Text

            '表示リスト
            Listファイル.Items.Add(ファイル名.Text)
            List新ファイル.Items.Add(新ファイル名.Text)

            '新リスト
            List新フルパス.Items.Add(作業用.Text & IO.Path.DirectorySeparatorChar & 新ファイル名.Text)

            '付加文字には現在のフォルダ名を仮に入れておく
            付加文字.Text = 作業用.Text.Substring(SepIndex + 1)

            '元に戻せるようにLIST(戻フルパス)を作っておく。     
            SepIndex = ファイル名.Text.LastIndexOf("^")
            戻ファイル名.Text = ファイル名.Text.Substring(SepIndex + 1)
            ' LastIndexOf returns -1 when the file name has no caret, so Substring(0) gives back the
            ' whole name. Equality therefore means "no caret", and a single such file makes Chk
            ' True and suppresses the restore prompt.
            If 戻ファイル名.Text = ファイル名.Text Then
                Chk = True
            End If
            If 戻ファイル名.Text <> ファイル名.Text Then
                ' Only the part after the last caret is kept, so x^photos^a.jpg restores to a.jpg.
                ' The placeholder text for caret-free names keeps the indexes aligned with
                ' Listフルパス.
                List戻フルパス.Items.Add(作業用.Text & IO.Path.DirectorySeparatorChar & 戻ファイル名.Text)
            Else
                List戻フルパス.Items.Add("^がないので戻せない。（戻す必要がない。）")
            End If
        Next

        ' Chk is still False only when every file had a caret, and the folder is known to be
        ' non-empty here.
        If Chk = False Then
            Dim Msg As String
            Msg = "　すでに実行済みで「付加した文字」が付いているファイル名に成っています。「付加した文字」を削除し、元のファイル名にしますか？" & vbCr
            Msg = Msg & vbCr
            Msg = Msg & "「既に存在するファイルを作成することはできません」というエラーが出た場合は処理が中断されますので、ファイルが上書きされることはありません。" & vbCr
            Msg = Msg & vbCr
            Msg = Msg & "元のファイル名に戻しますか？"

            Dim result As DialogResult


            result = System.Windows.Forms.MessageBox.Show(Msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result = DialogResult.Yes Then

                フォルダ選択.Enabled = True
                確認.Enabled = False
                実行.Enabled = False
                キャンセル.Enabled = False
                付加文字.Enabled = False

                For I = 0 To Listフルパス.Items.Count - 1
                    ' The two-argument File.Move does not overwrite: a name clash throws and ends
                    ' the loop, leaving earlier files already renamed.
                    IO.File.Move(Listフルパス.Items(I), List戻フルパス.Items(I))
                Next

                Listファイル.Items.Clear()
                ' Listファイル is rebuilt from the restore paths so it shows the names the files now
                ' carry.
                For I = 0 To List戻フルパス.Items.Count - 1

                    'List戻フルパスに取り込んだフルパスのファイル名を破棄してフォルダ名を取得
                    フルパス名.Text = List戻フルパス.Items(I)

                    Dim SepIndex As Integer
                    SepIndex = フルパス名.Text.LastIndexOf(IO.Path.DirectorySeparatorChar)
                    ファイル名.Text = フルパス名.Text.Substring(SepIndex + 1)

                    Listファイル.Items.Add(ファイル名.Text)

                Next

                MsgBox("戻しました。")

            End If
        End If

        ' 付加文字 holds the selected folder's name here, so choosing a folder named Desktop clears
        ' every list and sends the user back to folder selection.
        If 付加文字.Text = "Desktop" Then

            付加文字.Text = ""

            List新フルパス.Items.Clear()
            List戻フルパス.Items.Clear()
            List新ファイル.Items.Clear()
            Listフルパス.Items.Clear()
            Listファイル.Items.Clear()

            フォルダ選択.Enabled = True
            確認.Enabled = False
            実行.Enabled = False
            キャンセル.Enabled = False

        End If

    End Sub
    'リスト作成
    Private Sub 確認_Click(sender As Object, e As EventArgs) Handles 確認.Click

        ' A 50 ms tick keeps the old-name and new-name lists scrolling together while the preview
        ' is shown.
        Timer1.Interval = 50
        Timer1.Enabled = True

        List新フルパス.Items.Clear()
        List戻フルパス.Items.Clear()
        List新ファイル.Items.Clear()
        List新ファイル.Visible = True
        付加文字.Visible = True
        付加文字.Enabled = False


        フォルダ選択.Enabled = True
        確認.Enabled = False
        実行.Enabled = True
        キャンセル.Enabled = True

        ' Targets are rebuilt from the current, possibly edited 付加文字 rather than from each file's
        ' folder name, which replaces what フォルダ選択 computed. 付加文字 is locked above so the preview
        ' cannot drift from it before 実行.
        For I = 0 To Listフルパス.Items.Count - 1

            'Listフルパスに取り込んだフルパスのファイル名を破棄してフォルダ名を取得
            フルパス名.Text = Listフルパス.Items(I)

            Dim SepIndex As Integer
            SepIndex = フルパス名.Text.LastIndexOf(IO.Path.DirectorySeparatorChar)
            ファイル名.Text = フルパス名.Text.Substring(SepIndex + 1)

            作業用.Text = フルパス名.Text.Substring(0, フルパス名.Text.Length - ファイル名.Text.Length - 1)

            新ファイル名.Text = 付加文字.Text & "^" & ファイル名.Text
            List新ファイル.Items.Add(新ファイル名.Text)

            '新リスト
            List新フルパス.Items.Add(作業用.Text & IO.Path.DirectorySeparatorChar & 新ファイル名.Text)

            '元に戻せるようにLIST(戻フルパス)を作っておく。
            SepIndex = ファイル名.Text.LastIndexOf("^")
            戻ファイル名.Text = ファイル名.Text.Substring(SepIndex + 1)

            If 戻ファイル名.Text <> ファイル名.Text Then
                List戻フルパス.Items.Add(作業用.Text & IO.Path.DirectorySeparatorChar & 戻ファイル名.Text)
            Else
                List戻フルパス.Items.Add("^がないので戻せない。（戻す必要がない。）")
            End If

        Next
    End Sub

    Private Sub 実行_Click(sender As Object, e As EventArgs) Handles 実行.Click

        フォルダ選択.Enabled = True
        確認.Enabled = False
        実行.Enabled = False
        キャンセル.Enabled = False

        For I = 0 To Listフルパス.Items.Count - 1

            ' Pairs each source with the target at the same index. In this code only 確認 enables
            ' 実行, and 確認 fills List新フルパス to the same count. A clash throws here, so the success
            ' message is skipped.
            IO.File.Move(Listフルパス.Items(I), List新フルパス.Items(I))

        Next

        MsgBox("成功しました。")

    End Sub
    ''' <summary>
    ''' Returns to the editing state, where the prefix can be changed and 確認 run again; folder
    ''' selection stays off until then.
    ''' </summary>
    Private Sub キャンセル_Click(sender As Object, e As EventArgs) Handles キャンセル.Click
        付加文字.Visible = True
        付加文字.Enabled = True
        List新ファイル.Items.Clear()

        フォルダ選択.Enabled = False
        確認.Enabled = True
        実行.Enabled = False
        キャンセル.Enabled = False

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Help text describing the rename, the preview-only 確認 step and the restore prompt.
        Dim msg As New System.Text.StringBuilder()


        msg.AppendLine("　選択したフォルダの中にある写真のファイル名をフォルダ名とファイル名を")
        msg.AppendLine("「＾」で結合させた文字列にします。こうすることで、同じファイル名が別の")
        msg.AppendLine("フォルダー内に存在することがなくなり、後の整理がしやすくなります。")
        msg.AppendLine("フォルダを選択すると、そのフォルダの名前が「付加する文字」として取得さ")
        msg.AppendLine("れ、既定として表示されますが、この文字列は任意に変えることもできます。")

        msg.AppendLine("------------------------------------------------------------------------------------")
        msg.AppendLine("　確認ボタンを押しても、実行されることはありません。実行ボタンを押すと")
        msg.AppendLine("ファイル名がリストに表示されている名称にリネームされます。")

        msg.AppendLine("------------------------------------------------------------------------------------")

        msg.AppendLine("　すでに実行済みで「付加した文字」が付いているファイル名があった場合に")
        msg.AppendLine("は、元に戻す機能として、ファイル名から「付加した文字」を削除するか否か")
        msg.AppendLine("の確認画面が出ます。（注：フォルダの中に規則性のないファイルが含まれて")
        msg.AppendLine("いる場合、この機能は働きません。）")

        msg.AppendLine("------------------------------------------------------------------------------------")

        msg.AppendLine("　ＯＫボタンでこの画面を閉じてください。")

        MsgBox(msg.ToString())

    End Sub

    ''' <summary>
    ''' If the right list's top row moved since the last tick, the left list follows it; otherwise
    ''' the right list follows the left. For example, with oldTopIndex 0 and the right list scrolled
    ''' to 5, the left list is set to 5. If the left list is then scrolled to 8, the right list is
    ''' still at 5, which equals oldTopIndex, so the right list is set to 8.
    ''' </summary>
    Private Sub Timer1_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles Timer1.Elapsed

        'Listファイルをスクロールする必要がある場合
        If oldTopIndex <> Me.List新ファイル.TopIndex Then
            'Listファイルの最上部に表示されるインデックスが
            'List新ファイルと同じになるようにする
            Me.Listファイル.TopIndex = Me.List新ファイル.TopIndex
        Else
            'List新ファイルをスクロールする必要がある場合
            'List新ファイルの最上部に表示されるインデックスが
            'Listファイルと同じになるようにする
            Me.List新ファイル.TopIndex = Me.Listファイル.TopIndex
        End If

        'インデックスの更新
        Me.oldTopIndex = Me.List新ファイル.TopIndex


    End Sub

End Class
