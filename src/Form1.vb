''' <summary>
''' Runs an external pdftk executable on one or more chosen PDF files and shows each file's selected
''' document info and bookmark outline as tab-separated text in TextBox2. PDF paths come from the
''' browse button or from a drop on TextBox1 or TextBox2 and are held in m_strFilePath. The pdftk
''' path comes from its browse button, a drop on TextBox3, or the startup folder. Button1_Click
''' validates both, then calls Exec once per PDF; Exec rethrows its exceptions, so the click
''' handler's single Catch reports the failure and stops the remaining files.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Paths to process, Nothing until a file is picked or dropped; replaced as a whole on each
    ''' pick or drop.
    ''' </summary>
    Private m_strFilePath() As String = Nothing

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            Cursor.Current = Cursors.WaitCursor



            ' An existence check happens only for a single path; with several paths a missing file
            ' fails later, at the copy or while reading pdftk's output, and ends in the generic
            ' failure message.
            If m_strFilePath Is Nothing OrElse (m_strFilePath.Length = 1 AndAlso Not IO.File.Exists(m_strFilePath(0))) Then

                MessageBox.Show("pdfファイルが見つかりません。")
                TextBox1.Focus()
                TextBox1.SelectAll()
                Exit Sub

            End If

            If Not IO.File.Exists(TextBox3.Text.Trim) Then

                MessageBox.Show("pdftk.exeファイルが見つかりません。")
                TextBox3.Focus()
                TextBox3.SelectAll()
                Exit Sub

            End If

            TextBox2.Text = ""
            TextBox2.ForeColor = Color.Black
            TextBox2.Refresh()

            ' Both temp names are fixed and reused for every file, so the dump file is deleted
            ' after each pass and the next read only sees fresh output.
            Dim strOutPath As String = System.IO.Path.GetTempPath() & "Dump_Data.txt"
            Dim strPdfPath As String = String.Empty

            For i As Integer = 0 To m_strFilePath.Length - 1

                Dim strFilePath As String = m_strFilePath(i)

                Label5.Text = strFilePath & " を処理中(" & (i + 1).ToString & "/" & m_strFilePath.Length.ToString & ")"
                Label5.Refresh()

                TextBox2.Text &= "----------------------------------------------------------------------" & (i + 1).ToString & vbCrLf
                TextBox2.Text &= strFilePath & vbCrLf

                ' With CheckBox1 checked pdftk reads a copy at a fixed temp path instead of the
                ' original; any old copy is deleted first because File.Copy does not overwrite.
                If CheckBox1.Checked Then
                    strPdfPath = System.IO.Path.GetTempPath() & "Temp.pdf"
                    If IO.File.Exists(strPdfPath) Then IO.File.Delete(strPdfPath)
                    IO.File.Copy(strFilePath, strPdfPath)
                Else
                    strPdfPath = strFilePath
                End If

                Exec(strPdfPath, strOutPath)

                ' If Exec throws, these deletes are skipped and the temp files stay behind.
                If CheckBox1.Checked Then IO.File.Delete(strPdfPath)
                IO.File.Delete(strOutPath)

            Next

            MessageBox.Show("抽出が終了しました。")

            Label5.Text = "抽出が終了しました。"

        Catch ex As Exception
            MessageBox.Show("処理が失敗しました。")
            Label5.Text = "処理が失敗しました。"
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub

    Private Sub Exec(ByVal strPathIn As String, ByVal strPathOut As String)

        Try

            'PDFTKコマンド実行
            Shell("""" & TextBox3.Text.Trim & """ """ & strPathIn & """ dump_data output """ & strPathOut & """", AppWinStyle.Hide, True)

            ' Code page 932 is Shift_JIS.
            Dim sr As New IO.StreamReader(strPathOut, System.Text.Encoding.GetEncoding(932))
            Dim strBuf As String = sr.ReadToEnd
            sr.Close()

            ' HtmlDecode turns character entities in the dump back into text; splitting on CR
            ' alone leaves the LF at each line start, which the Trim below removes.
            Dim strArr As String() = System.Web.HttpUtility.HtmlDecode(strBuf).Split(ControlChars.Cr)

            If strArr Is Nothing Then Exit Sub

            Dim strOutBuf As String = ""
            Dim strKey As String = ""

            Dim strBookmarkTitle As String = ""
            For i As Integer = 0 To strArr.Length - 1

                Dim strLine As String = strArr(i).Trim
                If strLine = "" Then Continue For

                ' Each record is "Key: Value" split at the first colon, e.g. "BookmarkLevel: 2"
                ' gives "BookmarkLevel" and "2"; a non-blank line without a colon makes Substring
                ' throw.
                Dim strTitle As String = strLine.Substring(0, strLine.IndexOf(":")).Trim
                Dim strData As String = strLine.Substring(strLine.IndexOf(":") + 1).Trim

                ' An InfoKey line sets the label for the InfoValue that follows; only six labels
                ' are written, others are dropped.
                Select Case strTitle

                    Case "InfoKey"

                        strKey = strData

                    Case "InfoValue"

                        Select Case strKey

                            Case "Creator"
                                strOutBuf &= "Creator" & vbTab & strData & vbCrLf
                            Case "Title"
                                strOutBuf &= "Title" & vbTab & strData & vbCrLf
                            Case "Producer"
                                strOutBuf &= "Producer" & vbTab & strData & vbCrLf
                            Case "Author"
                                strOutBuf &= "Author" & vbTab & strData & vbCrLf
                            Case "Keywords"
                                strOutBuf &= "Keywords" & vbTab & strData & vbCrLf
                            Case "NumberOfPages"
                                strOutBuf &= "NumberOfPages" & vbTab & strData & vbCrLf
                        End Select

                    Case "NumberOfPages"

                        strOutBuf &= "NumberOfPages" & vbTab & strData & vbCrLf

                    ' Bookmark fields arrive as title, level, page: level 2, title "Intro", page 5
                    ' yields two tabs, "Intro", a tab, "5" and a line break; a non-numeric level
                    ' throws at CType.
                    Case "BookmarkTitle"

                        strBookmarkTitle = strData

                    Case "BookmarkLevel"

                        strOutBuf &= New String(ControlChars.Tab, CType(strData, Integer)) & strBookmarkTitle & vbTab

                    Case "BookmarkPageNumber"

                        strOutBuf &= strData & vbCrLf

                End Select

            Next

            ' A blank line separates one file's block from the next.
            strOutBuf &= vbCrLf

            TextBox2.Text &= strOutBuf

            TextBox2.SelectAll()

            Me.Refresh()

        Catch ex As Exception

            ' Rethrowing keeps the original exception for the caller's Catch.
            Throw

        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim ofd As New OpenFileDialog()

        ofd.FileName = "*.pdf"
        ofd.InitialDirectory = "C:\"
        ofd.Filter = "PDFファイル(*.pdf)|*.pdf"
        ofd.Title = "PDFファイルを選択してください"
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True

        ' Any result other than Cancel uses the chosen file name.
        If ofd.ShowDialog() = DialogResult.Cancel Then Exit Sub

        TextBox1.Text = ofd.FileName
        ' Browsing replaces any earlier multi-file drop with this one path.
        m_strFilePath = New String() {ofd.FileName}
        TextBox1.ForeColor = Color.Black

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim ofd As New OpenFileDialog()

        ofd.FileName = "pdftk.exe"
        ofd.InitialDirectory = "C:\"
        ofd.Filter = "Pdftkファイル|pdftk.exe"
        ofd.Title = "Pdftkファイルを選択してください"
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True

        If ofd.ShowDialog() = DialogResult.Cancel Then Exit Sub

        TextBox3.Text = ofd.FileName
        TextBox3.ForeColor = Color.Black

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Prefills the tool path when pdftk.exe sits beside the application.
        If IO.File.Exists(Application.StartupPath & "\pdftk.exe") Then
            TextBox3.Text = Application.StartupPath & "\pdftk.exe"
            TextBox3.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' テキストボックス内にドロップされたときに発生
    ''' </summary>
    Private Sub TextBox_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox2.DragDrop, TextBox1.DragDrop, TextBox3.DragDrop

        ' A drop on TextBox3 sets only the tool path from the first dropped file and leaves the
        ' PDF list unchanged.
        If sender Is TextBox3 Then
            Dim strDropPath As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            TextBox3.Text = strDropPath(0)
            TextBox3.ForeColor = Color.Black
            Exit Sub
        End If

        ' Any other drop replaces the PDF list with every dropped path, without filtering by
        ' extension.
        m_strFilePath = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())

        Dim tx As TextBox = Nothing

        ' A drop on the result box is handled as a drop on TextBox1.
        If sender Is TextBox2 Then
            tx = TextBox1
        Else
            tx = DirectCast(sender, TextBox)
        End If

        If m_strFilePath.Length = 1 Then

            tx.Text = m_strFilePath(0)

        Else

            ' For several files TextBox1 shows only the count and TextBox2 lists each path.
            tx.Text = "※複数ファイルです。(" & m_strFilePath.Length.ToString & " ﾌｧｲﾙ)"

            TextBox2.Text = ""
            For Each strItem As String In m_strFilePath
                TextBox2.Text &= strItem & vbCrLf
            Next

        End If

        tx.ForeColor = Color.Black
        TextBox2.ForeColor = Color.Black

        ' A single-file drop clears the previous listing or results.
        If tx Is TextBox1 AndAlso m_strFilePath.Length = 1 Then
            TextBox2.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' テキストボックスにマウスカーソルが入ったときに発生
    ''' </summary>
    Private Sub TextBox_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox2.DragEnter, TextBox1.DragEnter, TextBox3.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' DragDrop only fires when an effect other than None is set here, so data without file
            ' paths is refused.
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

End Class
