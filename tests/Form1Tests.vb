' Drives Form1 under Mono and Xvfb as the program joins it: clicks, drops through each
' box's drop target, and message boxes and file dialogs answered by a timer.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets a fresh shown
    ''' form and an empty shown list.
    ''' </summary>
    Private ReadOnly f As New GetPMI.Form1()
    Private ReadOnly dir As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' All three paths are resolved against the test assembly's base directory, so pdftk.exe and
    ''' the data folder must sit beside the built tests.
    ''' </summary>
    Private ReadOnly pdftk As String = Path.Combine(dir, "pdftk.exe")
    Private ReadOnly a As String = Path.Combine(dir, "data", "a.pdf")
    Private ReadOnly b As String = Path.Combine(dir, "data", "b.pdf")
    ' The message of each message box (Mono's keeps it in msgbox_text), or the title of each
    ' other window, as it was closed.
    Private ReadOnly shown As New List(Of String)
    ' What the next file dialog chooses.
    Private choose As String
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, so it runs while a modal dialog pumps
    ''' messages. That is how a dialog opened by a button click gets answered before PerformClick
    ''' returns.
    ''' </summary>
    Private WithEvents closer As New Timer() With {.Interval = 100}

    Public Sub New()
        f.Show()
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' OpenForms is copied with ToArray first, so closing windows inside the loop does not change
    ''' the collection being walked.
    ''' </summary>
    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        For Each w As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If w Is f Then Continue For
            Dim message As FieldInfo = w.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' A second Form1, such as the one the entry point opens, is recorded by its title and
            ' closed like a message box. Any other window is treated as a file dialog.
            If message IsNot Nothing OrElse TypeOf w Is GetPMI.Form1 Then
                shown.Add(If(message Is Nothing, w.Text, message.GetValue(w)))
                w.Close()
            Else
                ' A file dialog: type the chosen path as its file name and accept it.
                w.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = choose
                ' Clicking the accept button confirms the typed name, so the dialog returns with
                ' choose as its file name.
                CType(w.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returning Object lets callers read Text or Checked and call PerformClick through late
    ''' binding, without casting each control.
    ''' </summary>
    Private Function Box(name As String) As Object
        Return f.Controls(name)
    End Function

    ' Drags data over a box and drops it there when the box accepts it.
    Private Function Drop(name As String, data As DataObject) As DragDropEffects
        ' Casting to IDropTarget reaches the control's own drag handling, which raises its
        ' DragEnter and DragDrop events without a real drag.
        Dim target As IDropTarget = Box(name)
        Dim e As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        target.OnDragEnter(e)
        ' As in a real drag, the drop happens only if the box's DragEnter handler set an effect
        ' other than None. The returned effect lets a test see that data was refused.
        If e.Effect <> DragDropEffects.None Then target.OnDragDrop(e)
        Return e.Effect
    End Function

    Private Function Drop(name As String, ParamArray files As String()) As DragDropEffects
        Return Drop(name, New DataObject(DataFormats.FileDrop, files))
    End Function

    ' Presses 抽出実行 and returns the result box cut at each file's dashed line.
    Private Function Extract() As String()
        Box("Button1").PerformClick()
        ' The separator is seventy hyphens. RemoveEmptyEntries drops empty pieces, such as one
        ' before a leading separator, so index 0 is the first file's block.
        Return Box("TextBox2").Text.Split(New String() {New String("-"c, 70)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub Start_OpensTheWindow()
        ' Running the assembly's entry point opens the program's own window, which the timer
        ' records by title and closes.
        GetType(GetPMI.Form1).Assembly.EntryPoint.Invoke(Nothing, Nothing)

        Assert.Equal({"GetPMI(PDFメタデータ抽出ツール) ver1.01"}, shown)
        Assert.True(Box("CheckBox1").Checked)
    End Sub

    ' Under dotnet test the running exe is the test host, so the stand-in goes beside it.
    <Fact>
    Public Sub Load_FindsPdftkBesideTheRunningExe()
        Dim beside As String = Path.Combine(Application.StartupPath, "pdftk.exe")
        ' File.Copy throws if the target already exists, and the Finally removes the copy whether
        ' or not the asserts pass.
        File.Copy(pdftk, beside)
        Try
            Using started As New GetPMI.Form1()
                started.Show()
                ' The expected path is joined with a literal backslash, the way the form builds
                ' it, rather than with Path.Combine.
                Assert.Equal(Application.StartupPath & "\pdftk.exe", started.Controls("TextBox3").Text)
                Assert.Equal(Color.Black, started.Controls("TextBox3").ForeColor)
            End Using
        Finally
            File.Delete(beside)
        End Try
    End Sub

    <Fact>
    Public Sub Browse_ChoosesOnePdfAsTheListAndPdftk()
        Drop("TextBox1", a, b)
        ' choose is set before each click because the timer types it into whichever dialog that
        ' button opens.
        choose = a
        Box("Button2").PerformClick()
        choose = pdftk
        Box("Button3").PerformClick()

        Assert.Equal(a, Box("TextBox1").Text)
        Assert.Equal(pdftk, Box("TextBox3").Text)
        ' The single path chosen by Browse replaced the dropped pair, so extraction yields one
        ' block.
        Dim files As String() = Extract()
        Assert.Single(files)
        Assert.StartsWith("1" & vbCrLf & a & vbCrLf, files(0))
    End Sub

    <Fact>
    Public Sub Drop_SeveralPdfsOrOne_MakesTheList()
        Drop("TextBox1", a, b)
        Assert.Equal("※複数ファイルです。(2 ﾌｧｲﾙ)", Box("TextBox1").Text)
        Assert.Equal(a & vbCrLf & b & vbCrLf, Box("TextBox2").Text)

        ' Dropping one file on TextBox2 puts it in TextBox1 and clears the list.
        Drop("TextBox2", b)
        Assert.Equal(b, Box("TextBox1").Text)
        Assert.Equal("", Box("TextBox2").Text)

        ' Plain text is refused even when it holds a valid path, and TextBox1 keeps its previous
        ' value.
        Assert.Equal(DragDropEffects.None, Drop("TextBox1", New DataObject(DataFormats.Text, a)))
        Assert.Equal(b, Box("TextBox1").Text)
    End Sub

    <Fact>
    Public Sub Drop_Pdftk_KeepsThePdfList()
        Drop("TextBox1", a, b)
        Drop("TextBox3", pdftk)

        Assert.Equal(pdftk, Box("TextBox3").Text)
        Assert.Equal(Color.Black, Box("TextBox3").ForeColor)
        Assert.Equal(2, Extract().Length)
    End Sub

    ' The check box on copies each file to Temp.pdf in the temp folder, and deletes that copy.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Extract_ListsMetadataAndBookmarksOfEachPdf(copy As Boolean)
        Dim temp As String = Path.GetTempPath() & "Temp.pdf"
        ' An empty Temp.pdf is written first, so the final File.Exists check means something in
        ' both cases. With copying on, the run deletes the file; with copying off, it stays.
        File.WriteAllText(temp, "")
        Box("CheckBox1").Checked = copy
        Drop("TextBox1", a, b)
        Drop("TextBox3", pdftk)

        Dim files As String() = Extract()

        Assert.Equal(2, files.Length)
        Assert.StartsWith("1" & vbCrLf & a & vbCrLf, files(0))
        For Each line As String In {"Creator" & vbTab & "Writer", "Title" & vbTab & "メタデータ試験", "Producer" & vbTab & "Hand",
                                    "Author" & vbTab & "Taro", "Keywords" & vbTab & "R&D", "NumberOfPages" & vbTab & "3"}
            Assert.Contains(vbCrLf & line & vbCrLf, files(0))
        Next
        Assert.DoesNotContain("Dropped", files(0))
        ' Bookmarks follow the metadata, indented one tab per level, with a tab and the page
        ' number after each title. Each block ends with a blank line.
        Assert.EndsWith(vbCrLf & vbTab & "第1章" & vbTab & "1" & vbCrLf & vbTab & vbTab & "節 1.1" & vbTab & "2" & vbCrLf &
                        vbTab & "Chapter 2" & vbTab & "3" & vbCrLf & vbCrLf, files(0))
        Assert.StartsWith("2" & vbCrLf & b & vbCrLf, files(1))
        Assert.Contains(vbCrLf & "Author" & vbTab & "Hanako" & vbCrLf, files(1))
        Assert.EndsWith(vbCrLf & "NumberOfPages" & vbTab & "1" & vbCrLf & vbCrLf, files(1))
        Assert.Equal("抽出が終了しました。", Box("Label5").Text)
        Assert.Equal({"抽出が終了しました。"}, shown)
        Assert.NotEqual(copy, File.Exists(temp))
        File.Delete(temp)
    End Sub

    <Fact>
    Public Sub Extract_RefusesMissingFilesAndReportsAFailure()
        ' The first three runs each break a precondition: no PDF is chosen, the PDF does not
        ' exist, and the pdftk path is a folder. Each run only shows a message and leaves Label5
        ' empty.
        Box("TextBox3").Text = pdftk
        Extract()
        Drop("TextBox1", Path.Combine(dir, "none.pdf"))
        Extract()
        Drop("TextBox1", a)
        Box("TextBox3").Text = dir
        Extract()
        Assert.Equal({"pdfファイルが見つかりません。", "pdfファイルが見つかりません。", "pdftk.exeファイルが見つかりません。"}, shown)
        Assert.Equal("", Box("Label5").Text)

        shown.Clear()
        Box("CheckBox1").Checked = False
        Box("TextBox3").Text = pdftk
        ' With one readable and one missing file in the list, the run reports failure once but
        ' still returns the first file's metadata.
        Drop("TextBox1", a, Path.Combine(dir, "none.pdf"))
        Dim files As String() = Extract()

        Assert.Equal({"処理が失敗しました。"}, shown)
        Assert.Equal("処理が失敗しました。", Box("Label5").Text)
        Assert.Contains("NumberOfPages" & vbTab & "3", files(0))
    End Sub
End Class
