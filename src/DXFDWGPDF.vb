' Windows form that builds a list of AutoCAD drawing files and writes an AutoCAD script that opens
' each one and either saves it as DWG or exports it as DXF, then hands that script to a running
' AutoCAD by sending keystrokes. The checked list CLB1 is the shared state: every add routine
' stores an entry as file name, two tabs, then folder, and every consumer rebuilds the full path
' from that layout. Other handlers copy the listed files into one folder, copy PDF, DXF or DWG
' files from that folder back beside each listed drawing by longest prefix match, and save or load
' the list as text. Form settings and the AutoCAD system-variable values held on SetF are read
' from an INI file in the user's application-data folder on load and written back on close, and
' each script ends by restoring those values.
Imports System.IO

''' <summary>
''' クラス
''' </summary>
Public Class DXFDWGPDF

    ''' <summary>
    ''' Saves the current form and SetF values to the INI file under the roaming application-data
    ''' folder; it runs on close so read_parameter sees the same values at the next load.
    ''' </summary>
    Public Sub write_Parameter(ininame As String)
        ininame = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & ininame

        IniFile.PutIni("LIST", "DXFMODE", Me.ComboBox1.Text, ininame)
        IniFile.PutIni("DXFDWGPDF", "出力フォルダー名", Me.TextBox1.Text, ininame)
        ' The SetF text boxes are saved exactly as entered; they are the values the conversion
        ' scripts write back at the end of each run.
        IniFile.PutIni("DXFDWGPDF", "ISAVEBAK", SetF.TextBox1.Text, ininame)
        IniFile.PutIni("DXFDWGPDF", "FILEDIA", SetF.TextBox2.Text, ininame)
        IniFile.PutIni("DXFDWGPDF", "PROXYNOTICE", SetF.TextBox3.Text, ininame)
        IniFile.PutIni("DXFDWGPDF", "DYNMODE", SetF.TextBox4.Text, ininame)
        IniFile.PutIni("DXFDWGPDF", "AUTOCADを終了する", SetF.CheckBox1.Checked, ininame)
        IniFile.PutIni("DXFDWGPDF", "電源を切る", SetF.CheckBox2.Checked, ininame)
        IniFile.PutIni("DXFDWGPDF", "PDFMODE", Me.ComboBox2.Text, ininame)

    End Sub

    ''' <summary>
    ''' INIファイルから初期値読み込み
    ''' </summary>
    ''' <param name="ininame"></param>
    ''' <remarks></remarks>
    Public Sub read_parameter(ininame As String)
        ' When a key is absent the defaults apply: DXF選択 and PDF選択 for the two combos, an empty
        ' output folder, 1 for ISAVEBAK, FILEDIA and PROXYNOTICE, 3 for DYNMODE, and both boxes
        ' unchecked.
        ininame = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & ininame

        Me.ComboBox1.Text = IniFile.GetIni("LIST", "DXFMODE", "DXF選択", ininame)
        Me.TextBox1.Text = IniFile.GetIni("DXFDWGPDF", "出力フォルダー名", "", ininame)
        SetF.TextBox1.Text = IniFile.GetIni("DXFDWGPDF", "ISAVEBAK", "1", ininame)
        SetF.TextBox2.Text = IniFile.GetIni("DXFDWGPDF", "FILEDIA", "1", ininame)
        SetF.TextBox3.Text = IniFile.GetIni("DXFDWGPDF", "PROXYNOTICE", "1", ininame)
        SetF.TextBox4.Text = IniFile.GetIni("DXFDWGPDF", "DYNMODE", "3", ininame)
        ' Only the exact text True checks the box; any other stored value, an empty one included,
        ' leaves it unchecked.
        SetF.CheckBox1.Checked = (IniFile.GetIni("DXFDWGPDF", "AUTOCADを終了する", "False", ininame) = "True")
        SetF.CheckBox2.Checked = (IniFile.GetIni("DXFDWGPDF", "電源を切る", "False", ininame) = "True")
        Me.ComboBox2.Text = IniFile.GetIni("DXFDWGPDF", "PDFMODE", "PDF選択", ininame)

    End Sub

    ''' <summary>
    ''' フォームロード時エイヴェントハンドラー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DXFDWG_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        '初期値読み込み
        read_parameter("DXFDWGPDF.INI")
        '処理件数クリア
        Me.Label3.Text = ""

    End Sub

    ''' <summary>
    ''' フォームクローズ時イベントハンドラー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DXFDWG_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'iniファイル出力
        write_Parameter("DXFDWGPDF.INI")
    End Sub

    ''' <summary>
    ''' DXF、DWG単一選択時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' リストへ追加フォルダー単位
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        'フォルダー単位処理

        Dim dialog As New FolderBrowserDialog()
        Dim dmode As Integer        'S:0:DXF、1:DWG

        dialog.Description = "フォルダを指定してください。"
        dialog.ShowNewFolderButton = True

        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            'マウスカーソルを待機中にする
            Cursor.Current = Cursors.WaitCursor
            Console.WriteLine(dialog.SelectedPath)

            ' サブディレクトリ含む
            Dim files = _
                IO.Directory.GetFiles( _
                    dialog.SelectedPath _
                    , "*" _
                    , IO.SearchOption.AllDirectories _
                )
            ' Combo text containing DXF keeps only .DXF files, and any other text keeps only .DWG
            ' files; extensions are upper-cased first, so .dxf and .Dxf match too.
            If Me.ComboBox1.Text.IndexOf("DXF") > -1 Then
                dmode = 1
            Else
                dmode = 2
            End If

            ' BeginUpdate suspends redrawing while many entries are added, and the matching
            ' EndUpdate below lets the list repaint again.
            CLB1.BeginUpdate()
            For Each file As String In files
                If IO.Path.GetExtension(file).ToUpper = ".DXF" And dmode = 1 Then
                    ' Each entry is the file name, two tab characters, then the folder, e.g.
                    ' a.dxf, tab, tab, C:\work\sub; the script, copy, save and filter handlers
                    ' split on the first tab and skip two characters to get the folder back.
                    CLB1.Items.Add(IO.Path.GetFileName(file) & vbTab & vbTab & IO.Path.GetDirectoryName(file))
                ElseIf IO.Path.GetExtension(file).ToUpper = ".DWG" And dmode = 2 Then
                    CLB1.Items.Add(IO.Path.GetFileName(file) & vbTab & vbTab & IO.Path.GetDirectoryName(file))
                End If
                ' DoEvents keeps the form responsive during a long scan, but it also lets other
                ' button clicks run in the middle of this loop.
                Application.DoEvents()
            Next
            CLB1.EndUpdate()
            ' The count covers the whole list, including entries added earlier, and the same file
            ' can be added more than once.
            Label1.Text = "選択データ " & CLB1.Items.Count.ToString & " 枚"
            'マウスカーソルを元に戻す
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' リストへ追加ファイル
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        ' Adds the files picked in a multi-select dialog in the same name-tab-tab-folder form;
        ' unlike the folder scan, no extension filter is applied, so the list can mix DXF, DWG and
        ' other files.
        Dim ofd As New OpenFileDialog()
        Dim dmode As Integer        'S:0:DXF、1:DWG

        ofd.Filter = _
            "AutoCADデータ(*.dxf;*.dwg)|*.dxf;*.dwg|すべてのファイル(*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.Title = "開くファイルを選択してください"
        ofd.RestoreDirectory = True


        ofd.CheckFileExists = True
        ofd.CheckPathExists = True
        ofd.Multiselect = True

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Me.ComboBox1.Text.IndexOf("DXF") > -1 Then
                dmode = 1
            Else
                dmode = 2
            End If

            Cursor.Current = Cursors.WaitCursor
            Dim file As String
            CLB1.BeginUpdate()
            For Each file In ofd.FileNames
                Console.WriteLine(file)

                CLB1.Items.Add(IO.Path.GetFileName(file) & vbTab & vbTab & IO.Path.GetDirectoryName(file))
                Application.DoEvents()
            Next
            CLB1.EndUpdate()
            Label1.Text = "選択データ " & CLB1.Items.Count.ToString & " 枚"
            'マウスカーソルを元に戻す
            Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' リストをクリア
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        CLB1.Items.Clear()
    End Sub

    ''' <summary>
    ''' リスト選択項目を削除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Walks the checked positions from last to first so that removing one entry never shifts a
        ' checked entry still to be removed; with checks at 2 and 5, entry 5 goes first and index
        ' 2 is still correct afterwards.
        For i As Integer = (CLB1.CheckedItems.Count - 1) To 0 Step -1
            CLB1.Items.RemoveAt(CLB1.CheckedIndices.Item(i))
        Next i
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Panel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' DWGファイルに上書き保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs)
        ' Writes one script that saves every listed drawing as DWG beside its source, then passes
        ' it to EndProcess; the script path in My Documents is fixed, so each run replaces the
        ' previous script.
        If CLB1.Items.Count = 0 Then
            MsgBox("図面が選択されていません")
            Exit Sub
        End If
        Dim scrname As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\DXFDG.SCR"
        Dim fnam, fnam2 As String
        Dim offset As Integer
        Dim flg As Boolean

        '処理件数カウント用変数
        Dim fcount As Integer

        '書き込むファイルが既に存在している場合は、上書きする
        Dim sw As New System.IO.StreamWriter(scrname, False, System.Text.Encoding.GetEncoding("shift_jis"))
        'DXF変換時に限りダイアログは使用停止解除
        sw.WriteLine("ISAVEBAK")
        ' FILEDIA 0 makes file commands prompt on the command line, which the quoted path lines
        ' below depend on; all four variables are zeroed for the batch and restored from SetF at
        ' the end.
        sw.WriteLine("0")
        sw.WriteLine("FILEDIA")
        sw.WriteLine("0")
        sw.WriteLine("PROXYNOTICE")
        sw.WriteLine("0")
        sw.WriteLine("DYNMODE")
        sw.WriteLine("0")

        fcount = 0
        For i As Integer = 0 To CLB1.Items.Count - 1
            fnam = CLB1.Items.Item(i).ToString()
            offset = fnam.IndexOf(vbTab)
            ' Rebuilds the full path from the entry: for a.dxf, tab, tab, C:\work the first tab is
            ' at 5, Substring(7) gives C:\work and the result is C:\work\a.dxf.
            fnam = fnam.Substring(offset + 2) & "\" & fnam.Substring(0, offset)
            ' Same folder and name with a .DWG extension, so a source that is already DWG is saved
            ' onto itself.
            fnam2 = System.IO.Path.ChangeExtension(fnam, "DWG")
            ' Existence is checked while the script is written, so the Y line below is present
            ' only for targets that exist at this moment.
            flg = File.Exists(fnam2)

            ' AutoCAD reads each script line as the answer to the current prompt. One missing or
            ' extra line shifts every later answer. A space also ends an answer, so the paths are
            ' written in double quotes.
            sw.WriteLine("_OPEN")
            sw.WriteLine("""" & fnam & """")
            sw.WriteLine("ZOOM")
            ' ZOOM then E zooms to the drawing extents before it is saved.
            sw.WriteLine("E")
            sw.WriteLine("_QSAVE")
            sw.WriteLine("""" & fnam2 & """")
            If flg Then
                sw.WriteLine("Y")
            End If
            sw.WriteLine("CLOSE")
            ' fcount counts drawings written into the script, not drawings converted; EndProcess
            ' reports this number.
            fcount = fcount + 1
            Application.DoEvents()
        Next
        'ダイアログ状態を復元
        sw.WriteLine("ISAVEBAK")
        ' Restores the four variables from the SetF text boxes, which hold the INI or
        ' settings-dialog values, written as typed without checks.
        sw.WriteLine(SetF.TextBox1.Text)
        sw.WriteLine("FILEDIA")
        sw.WriteLine(SetF.TextBox2.Text)
        sw.WriteLine("PROXYNOTICE")
        sw.WriteLine(SetF.TextBox3.Text)
        sw.WriteLine("DYNMODE")
        sw.WriteLine(SetF.TextBox4.Text)
        If SetF.CheckBox1.Checked Then
            ' With SetF.CheckBox1 set the script closes AutoCAD, which is the exit EndProcess
            ' waits for before reporting or shutting down.
            sw.WriteLine("QUIT")
            sw.WriteLine("EXIT")
        End If
        ' The writer is closed here so the whole script is flushed to disk before AutoCAD is told
        ' to read it.
        sw.Close()
        EndProcess(fcount, scrname)                     '終了処理
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs)
        ' Same script layout as Button5_Click, except each drawing is exported with _DXFOUT to a
        ' .DXF beside it instead of being saved.
        If CLB1.Items.Count = 0 Then
            MsgBox("図面が選択されていません")
            Exit Sub
        End If
        Dim scrname As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\DXFDG.SCR"
        Dim fnam, fnam2 As String
        Dim offset As Integer
        Dim flg As Boolean

        '処理件数カウント用変数
        Dim fcount As Integer

        '書き込むファイルが既に存在している場合は、上書きする
        Dim sw As New System.IO.StreamWriter(scrname, False, System.Text.Encoding.GetEncoding("shift_jis"))
        'DXF変換時に限りダイアログは使用停止解除
        sw.WriteLine("ISAVEBAK")
        sw.WriteLine("0")
        sw.WriteLine("FILEDIA")
        sw.WriteLine("0")
        sw.WriteLine("PROXYNOTICE")
        sw.WriteLine("0")
        sw.WriteLine("DYNMODE")
        sw.WriteLine("0")

        fcount = 0
        For i As Integer = 0 To CLB1.Items.Count - 1
            fnam = CLB1.Items.Item(i).ToString()
            offset = fnam.IndexOf(vbTab)
            fnam = fnam.Substring(offset + 2) & "\" & fnam.Substring(0, offset)
            fnam2 = System.IO.Path.ChangeExtension(fnam, "DXF")
            flg = File.Exists(fnam2)

            sw.WriteLine("_OPEN")
            sw.WriteLine("""" & fnam & """")
            ' The lines after _DXFOUT answer its prompts in order: the file name, "Y" to the
            ' overwrite prompt only when the DXF already exists, then the version.
            sw.WriteLine("_DXFOUT")
            sw.WriteLine("""" & fnam2 & """")
            If flg Then
                sw.WriteLine("Y")
            End If
            sw.WriteLine("V")
            ' An empty script line acts as Enter, accepting the prompt that follows V.
            sw.WriteLine("")
            sw.WriteLine("CLOSE")
            fcount = fcount + 1
            Application.DoEvents()
        Next
        'ダイアログ状態を復元
        sw.WriteLine("ISAVEBAK")
        sw.WriteLine(SetF.TextBox1.Text)
        sw.WriteLine("FILEDIA")
        sw.WriteLine(SetF.TextBox2.Text)
        sw.WriteLine("PROXYNOTICE")
        sw.WriteLine(SetF.TextBox3.Text)
        sw.WriteLine("DYNMODE")
        sw.WriteLine(SetF.TextBox4.Text)
        If SetF.CheckBox1.Checked Then
            sw.WriteLine("QUIT")
            sw.WriteLine("EXIT")
        End If
        sw.Close()
        EndProcess(fcount, scrname)                     '終了処理
    End Sub

    ''' <summary>
    ''' DXF、DWG変換処理の終了処理
    ''' </summary>
    ''' <remarks>
    ''' スクリプトファイルが既に起動しているAutoCADへ渡す
    ''' ※すでにAUTOCADが起動している必要がある
    ''' </remarks>
    Public Sub EndProcess(num As Integer, fn As String)
        ' A zero count means no drawing went into the script, so AutoCAD is not contacted at all.
        If num = 0 Then
            MsgBox("変換データがありません")
            Exit Sub
        End If
        ''ProcessStartInfoオブジェクトを作成する
        Dim p As System.Diagnostics.Process
        Dim psi As System.Diagnostics.ProcessStartInfo
        '現在のプロセス時を取得
        Dim ps As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcesses()
        For Each p In ps
            ' Takes the first process whose main window title contains AUTOCAD in any letter case;
            ' only that process gets the script and, when chosen, is waited on.
            If p.MainWindowTitle.ToUpper.IndexOf("AUTOCAD") >= 0 Then
                ' AppActivate brings the AutoCAD window to the front because SendKeys types into
                ' whichever window has focus.
                AppActivate("AUTOCAD")
                Application.DoEvents()
                ' Two control characters, then filedia 0, _script and the quoted script path, each
                ' ended by a carriage return, start the script; the quotes keep a path containing
                ' spaces as one answer.
                SendKeys.SendWait(ChrW(3) & ChrW(3) & "filedia 0" & vbCr & "_script" & vbCr & """" & fn & """" & vbCr)
                ' Without the quit option this returns at once while AutoCAD is still running the
                ' script, so no completion message is shown.
                If Not SetF.CheckBox1.Checked Then
                    Exit Sub
                End If
                ' Blocks the UI thread until AutoCAD exits, which the QUIT line at the end of the
                ' script brings about.
                p.WaitForExit()
                If SetF.CheckBox2.Checked Then
                    ' shutdown.exe with /s turns the computer off once the batch is done, started
                    ' without a window.
                    psi = New System.Diagnostics.ProcessStartInfo()
                    'ファイル名を指定する
                    psi.FileName = "shutdown.exe"
                    'コマンドラインを指定する
                    psi.Arguments = "/s"
                    'シェル機能を使用しない
                    psi.UseShellExecute = False
                    'コンソール・ウィンドウを開かない
                    psi.CreateNoWindow = True

                    'アプリケーションを実行する
                    System.Diagnostics.Process.Start(psi)
                Else
                    MsgBox(CStr(num) & "件　終了しました")
                End If
                Exit Sub
            End If
        Next
        ' Reached only when no window title contains AUTOCAD; the script stays in My Documents,
        ' which is then opened in the shell.
        MsgBox("AutoCADが起動していません。AutoCADを起動して、")
        System.Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' リスト表示をソート
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs)
        ' With Sorted on, entries are ordered by their text, so by file name first, and later
        ' additions are inserted in order as well.
        CLB1.Sorted = True
    End Sub

    ''' <summary>
    ''' リストへ追加テキストファイルを読み込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        Dim ofd As New OpenFileDialog()
        Dim dmode As Integer        'S:0:DXF、1:DWG

        ofd.Title = "ダイアログのタイトルをココに書く"

        ofd.Filter = "テキスト ファイル|*.txt;*.log|すべてのファイル|*.*"
        ofd.FilterIndex = 2

        ofd.RestoreDirectory = True

        ofd.Multiselect = True

        'ヘルプボタンを表示する
        ofd.ShowHelp = True
        '読み取り専用ファイルを開くチェックボックスをオンにする
        ofd.ShowReadOnly = True
        ofd.ReadOnlyChecked = True


        If ofd.ShowDialog() = DialogResult.OK Then
            ' Only ofd.FileName, the first selected file, is read even though several can be
            ' chosen; each line is taken as a full path and split into the name-tab-tab-folder
            ' form, with no extension or existence check.
            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(ofd.FileName, System.Text.Encoding.Default)

            If Me.ComboBox1.Text.IndexOf("DXF") > -1 Then
                dmode = 1
            Else
                dmode = 2
            End If
            '一行ずつ読み込む
            CLB1.BeginUpdate()
            Try
                ' Peek returns -1 at end of file, so the loop stops after the last line.
                Do While sr.Peek() >= 0
                    '読込データ
                    Dim Data As String = sr.ReadLine
                    CLB1.Items.Add(IO.Path.GetFileName(Data) & vbTab & vbTab & IO.Path.GetDirectoryName(Data))
                    Application.DoEvents()
                Loop
            Finally
                ' Closing in Finally releases the file and re-enables list drawing even if adding
                ' a line throws.
                sr.Close()
                CLB1.EndUpdate()        '表示制御解除
            End Try
            Label1.Text = "選択データ " & CLB1.Items.Count.ToString & " 枚"
        End If

        '不要になった時点で破棄する
        ofd.Dispose()
    End Sub


    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs)
        ' SetF holds the ISAVEBAK, FILEDIA, PROXYNOTICE and DYNMODE values and the two end-of-run
        ' options; ShowDialog blocks until it is closed.
        SetF.ShowDialog()
    End Sub

    Private Sub CLB1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CLB1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' リストファイルの内容を単一フォルダーにコピーボタンークリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Copies every listed file into the TextBox1 folder under its own name, overwriting;
        ' listed files with the same name from different folders overwrite each other in list
        ' order.
        Dim fndir As String = TextBox1.Text
        Dim fnam, fnam2 As String
        Dim offset As Integer
        Dim fcount As Integer

        If TextBox1.Text.Trim() = "" Then
            MsgBox("単一フォルダー名を入力ください")
            Exit Sub
        End If
        '処理件数クリア
        fcount = 0
        '単ファイルフォルダー名最後に"\"があると省略
        If fndir.Substring(fndir.Length - 1) = "\" Then
            ' A trailing backslash is dropped so the join adds exactly one: C:\out\ becomes
            ' C:\out, and a.dxf goes to C:\out\a.dxf.
            fndir = fndir.Substring(0, fndir.Length - 1)
        End If

        For i As Integer = 0 To CLB1.Items.Count - 1
            fnam = CLB1.Items.Item(i).ToString()
            offset = fnam.IndexOf(vbTab)
            fnam = fnam.Substring(offset + 2) & "\" & fnam.Substring(0, offset)
            fnam2 = fndir & "\" & System.IO.Path.GetFileName(fnam)
            ' A missing source file or target folder throws here and ends the loop, leaving the
            ' copies already made in place.
            System.IO.File.Copy(fnam, fnam2, True)
            fcount = fcount + 1
            ' Progress reads as copies done over list size, e.g. 3件/10.
            Me.Label3.Text = CStr(fcount) & "件" & "/" & CStr(CLB1.Items.Count)
            Application.DoEvents()
            Application.DoEvents()
        Next

        MessageBox.Show("終了しました")

    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' フォルダー参照
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button6_Click_1(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Dim dialog As New FolderBrowserDialog()
        dialog.Description = "フォルダを指定してください。"
        dialog.RootFolder = System.Environment.SpecialFolder.Desktop
        ' SelectedPath sets the folder shown first; TextBox1 is replaced only when OK is pressed.
        dialog.SelectedPath = "C:\Windows"
        dialog.ShowNewFolderButton = True
        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            'TextBoxに選択されたフォルダのパスを表示する
            TextBox1.Text = dialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' リストをテキストファイルに保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button5_Click_1(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim fnam As String
        Dim offset As Integer
        Dim sfd As New SaveFileDialog()

        sfd.Title = "ここにダイアログのタイトルを書いてください"
        sfd.InitialDirectory = "C:\"
        sfd.FileName = "ここに初期表示するファイル名を書いてください"

        '[ファイルの種類]を設定する
        'テキストファイルとすべてのファイルが選択できるようになる
        sfd.Filter = "テキスト ファイル|*.txt;*.log|すべてのファイル|*.*"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        sfd.ShowHelp = False

        sfd.CreatePrompt = False

        If sfd.ShowDialog() = DialogResult.OK Then
            MessageBox.Show(sfd.FileName)
            '出力先のファイルパスを指定する
            'ファイル名のフルパスを取得
            Dim sw As New System.IO.StreamWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))

            ' Writes one full path per line, the same form Button9_Click reads back and splits
            ' into list entries.
            For i As Integer = 0 To CLB1.Items.Count - 1
                fnam = CLB1.Items.Item(i).ToString()

                offset = fnam.IndexOf(vbTab)
                fnam = fnam.Substring(offset + 2) & "\" & fnam.Substring(0, offset)
                sw.WriteLine(fnam)
                Application.DoEvents()
            Next
            sw.Close()
        End If
        '不要になった時点で破棄する
        sfd.Dispose()

    End Sub

    ''' <summary>
    ''' リストをフィルター動作
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button4_Click_1(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' Only indices 1 to i are filled. Index 0 stays Nothing, and the array holds at most
        ' 100000 names.
        Dim sortArray(100000) As String
        '出力ファイルのフルパス名
        Dim outname As String
        Dim dmode As Integer        '単一フォルダー内の対象ファイルの拡張子

        ' For each listed drawing, copies a PDF, DXF or DWG from the TextBox1 folder into the
        ' drawing's own folder under the drawing's base name; nothing is copied unless every
        ' listed drawing finds a match.
        If TextBox1.Text.Trim() = "" Then
            MsgBox("単一フォルダー名を入力ください")
            Exit Sub
        End If

        Dim fndir As String = TextBox1.Text
        If fndir.Substring(fndir.Length - 1) = "\" Then
            fndir = fndir.Substring(0, fndir.Length - 1)
        End If
        Dim fnam, fnam2 As String
        Dim offset As Integer
        Dim fnam3 As String

        '単一フォルダー内の対象ファイル
        If Me.ComboBox2.Text.IndexOf("PDF") > -1 Then
            ' PDF is tested before DXF and DWG; combo text with none of them leaves dmode at 0, so
            ' no folder file is collected and every listed drawing counts as missing.
            dmode = 1
        ElseIf Me.ComboBox2.Text.IndexOf("DXF") > -1 Then
            dmode = 2
        ElseIf Me.ComboBox2.Text.IndexOf("DWG") > -1 Then
            dmode = 3
        End If

        ' 単一フォルダー内のファイル
        Dim i As Integer = 0
        ' Only the top level of the folder is read, and names are stored without extension; i ends
        ' as the number of names stored.
        For Each fnam3 In System.IO.Directory.GetFileSystemEntries(fndir, "*")
            If IO.Path.GetExtension(fnam3).ToUpper = ".PDF" And dmode = 1 Then
                i = i + 1
                sortArray(i) = System.IO.Path.GetFileNameWithoutExtension(fnam3)
            ElseIf IO.Path.GetExtension(fnam3).ToUpper = ".DXF" And dmode = 2 Then
                i = i + 1
                sortArray(i) = System.IO.Path.GetFileNameWithoutExtension(fnam3)
            ElseIf IO.Path.GetExtension(fnam3).ToUpper = ".DWG" And dmode = 3 Then
                i = i + 1
                sortArray(i) = System.IO.Path.GetFileNameWithoutExtension(fnam3)
            End If
        Next

        '単一フォルダー内の対象ファイル名をソート
        Dim j As Integer
        'ファイル名でソート
        Dim changeFlag As Boolean = True
        ' Bubble sort, repeated until a pass makes no swap: longer names move to the front and
        ' names of equal length go in ascending order, e.g. A-101_R2, A-1010, A-101.
        Do While changeFlag
            changeFlag = False
            For j = 1 To i - 1
                If sortArray(j).Length < sortArray(j + 1).Length Then
                    '交換
                    swaps(sortArray(j), sortArray(j + 1))
                    changeFlag = True
                ElseIf sortArray(j).Length = sortArray(j + 1).Length And sortArray(j) > sortArray(j + 1) Then
                    swaps(sortArray(j), sortArray(j + 1))
                    changeFlag = True
                End If
            Next
            Application.DoEvents()
        Loop

        Dim pcheck As Integer
        Dim pfullname As String       '出力ファイルのフルパス
        Dim k As Integer '単一フォルダー内の対象ファイルの比較
        Dim svfnam As String  '単一フォルダー内の対象ファイル
        Dim sourcefnam As String    '複写の出典ファイル
        Dim fstatus As Boolean = True
        Dim fcount As Integer   '処置件数

        For k = 0 To CLB1.Items.Count - 1
            fnam = CLB1.Items.Item(k).ToString()
            offset = fnam.IndexOf(vbTab)
            fnam2 = fnam.Substring(0, offset)
            fnam2 = System.IO.Path.GetFileNameWithoutExtension(fnam2)
            pfullname = ""
            ' 単一フォルダー内のファイルを調べてから複写する
            For pcheck = 1 To i
                ' IndexOf = 0 means the folder name starts with the drawing's base name; for A-101
                ' the names A-101_R2, A-1010 and A-101 all match, the strict < keeps the longest,
                ' A-101_R2, and among equal lengths the first in sort order wins.
                If sortArray(pcheck).IndexOf(fnam2) = 0 Then
                    'ファイル名が前方一致した場合(前方が一致しないものは除外)
                    If pfullname.Length < sortArray(pcheck).Length Then
                        'しかもファイル名が長い場合(最長一致)
                        pfullname = sortArray(pcheck)
                    End If
                End If
            Next
            ' Every missing drawing gets its own message before the copy pass is skipped.
            If pfullname = "" Then
                MessageBox.Show(fnam2 & "がない")
                fstatus = False
            End If
            Application.DoEvents()
        Next

        '処理件数クリア
        fcount = 0
        ' The copy pass repeats the same match so that each copy uses exactly the name checked in
        ' the first pass.
        If fstatus Then
            '正常処理の場合、複写ファイルの未存在が確認され、フォルダー内ファイル名が比較される
            For k = 0 To CLB1.Items.Count - 1
                fnam = CLB1.Items.Item(k).ToString()
                offset = fnam.IndexOf(vbTab)
                fnam2 = fnam.Substring(0, offset)
                fnam2 = System.IO.Path.GetFileNameWithoutExtension(fnam2)
                pfullname = ""
                ' 単一フォルダー内のファイルを調べてから複写する
                For pcheck = 1 To i
                    If sortArray(pcheck).IndexOf(fnam2) = 0 Then
                        'ファイル名が前方一致した場合(前方が一致しないものは除外)
                        If pfullname.Length < sortArray(pcheck).Length Then
                            'しかもファイル名が長い場合(最長一致)
                            pfullname = sortArray(pcheck)
                        End If
                    End If
                Next

                Select Case dmode
                    Case 1
                        ' Target is the drawing's folder, base name and upper-case extension: for
                        ' C:\work\A-101.dwg matched to A-101_R2, PDF mode copies
                        ' TextBox1\A-101_R2.PDF to C:\work\A-101.PDF, overwriting it.
                        outname = fnam.Substring(offset + 2) & "\" & fnam2 & ".PDF"
                        sourcefnam = fndir & "\" & pfullname & ".PDF"
                    Case 2
                        outname = fnam.Substring(offset + 2) & "\" & fnam2 & ".DXF"
                        sourcefnam = fndir & "\" & pfullname & ".DXF"
                    Case 3
                        outname = fnam.Substring(offset + 2) & "\" & fnam2 & ".DWG"
                        sourcefnam = fndir & "\" & pfullname & ".DWG"
                End Select
                System.IO.File.Copy(sourcefnam, outname, True)
                fcount = fcount + 1
                Me.Label3.Text = CStr(fcount) & "件" & "/" & CStr(CLB1.Items.Count)
                Application.DoEvents()
            Next
            MessageBox.Show("正常に終了しました")
        Else
            MessageBox.Show("異常で終了しました")
        End If
    End Sub

    ''' <summary>
    ''' Exchanges two strings through ByRef; array elements passed in are swapped in place, which
    ''' the sort in Button4_Click_1 depends on.
    ''' </summary>
    Public Sub swaps(ByRef s1 As String, ByRef s2 As String)
        Dim wks As String
        wks = s1
        s1 = s2
        s2 = wks
    End Sub

End Class
