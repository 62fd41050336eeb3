' One test a job, each through a Form1 shown as the program shows it.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own fresh
    ''' form, and Dispose closes it afterwards.
    ''' </summary>
    Private ReadOnly f As New Form1

    Public Sub New()
        f.Show()
        ' Lets queued window messages from Show run before any test reads the form's state.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
    End Sub

    ' Types one character at a time, as a user does.
    Private Sub Type(ByVal word As String)
        ' Sets growing prefixes, so "cat" becomes "c", "ca", then "cat", and the text-change
        ' handling runs once for each.
        For i = 1 To word.Length
            f.TextBoxInput.Text = word.Substring(0, i)
        Next
    End Sub

    Private Sub KeyUp(ByVal target As Control, ByVal key As Keys)
        ' OnKeyUp is protected, so it is reached through reflection; this runs the KeyUp handlers
        ' directly, without sending a real key message.
        target.GetType().GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(target, {New KeyEventArgs(key)})
    End Sub

    <Fact>
    Public Sub StartLoadsEveryDistinctWordAndListsTheFirst31()
        Dim words As New List(Of String)
        Using reader As New IO.StreamReader(GetType(Form1).Assembly.GetManifestResourceStream("WelneLin.speed.com"))
            ' Peek returns -1 at the end of the stream, so this reads every line of the embedded
            ' word list.
            Do While reader.Peek >= 0
                words.Add(reader.ReadLine())
            Loop
        End Using
        ' Repeated lines are expected to be counted only once, while the last line read must still
        ' sit at index i_esn - 1.
        Dim count = words.Distinct().Count()
        Assert.Equal(count, f.i_esn)
        Assert.Equal(words.Last(), f.no_esn(f.i_esn - 1))
        Assert.Equal(31, f.LstBoxESN.Items.Count)
        Assert.Equal(words(0), f.LstBoxESN.Items(0))
        Assert.Equal("词数:" & count, f.StatusBar.Text)
        Assert.Equal("   词数:" & count, f.ToolStripStatusLabelCount.Text)
    End Sub

    ' A hit, a miss (the nearest following word), a miss past the last word, and the last word.
    <Theory>
    <InlineData("bank", 15, "银行" & vbCrLf & "河岸")>
    <InlineData("ban", 15, "银行" & vbCrLf & "河岸")>
    <InlineData("zzz", 79, "动物园")>
    <InlineData("zoo", 79, "动物园")>
    Public Sub TypingShowsTheWordItsNumberAndTranslation(ByVal typed As String, ByVal number As Integer, ByVal translation As String)
        ' "ban" expects the same number as "bank", and "zzz" expects the same as "zoo", the last
        ' word.
        Type(typed)
        Assert.Equal(translation, f.TextBoxCHN.Text)
        Assert.Equal("单词号:" & number, f.StatusBar.Text)
        Assert.Equal(f.no_esn(number), f.LstBoxESN.Text)
    End Sub

    <Fact>
    Public Sub ClearingTheInputKeepsTheTranslation()
        Type("cat")
        ' Clearing the input must not blank the translation.
        f.TextBoxInput.Text = ""
        Assert.Equal("猫", f.TextBoxCHN.Text)
    End Sub

    <Fact>
    Public Sub ChoosingTheEdgeItemsScrollsTheListWindow()
        f.LstBoxESN.SelectedIndex = 5
        Assert.Equal("单词号:5", f.StatusBar.Text)
        Assert.Equal(f.no_chn(5), f.TextBoxCHN.Text)

        ' Index 30 is the bottom of the 31-item window, so the window moves forward and starts at
        ' word 29.
        f.LstBoxESN.SelectedIndex = 30
        Assert.Equal(f.no_esn(29), f.LstBoxESN.Items(0))
        Assert.Equal("单词号:30", f.StatusBar.Text)
        Assert.Equal(f.no_chn(30), f.TextBoxCHN.Text)

        ' Index 0 is the top edge here; the window returns to word 0 and the selection lands on
        ' word 29.
        f.LstBoxESN.SelectedIndex = 0
        Assert.Equal(f.no_esn(0), f.LstBoxESN.Items(0))
        Assert.Equal(f.no_esn(29), f.LstBoxESN.Text)
        Assert.Equal("单词号:29", f.StatusBar.Text)
    End Sub

    <Fact>
    Public Sub ChoosingTheBottomItemOfTheLastWindowShowsTheLastWord()
        Type("yellow")
        ' Near the end of the list, the bottom item is the last word instead of a further scroll.
        f.LstBoxESN.SelectedIndex = 30
        Assert.Equal("单词号:" & (f.i_esn - 1), f.StatusBar.Text)
        Assert.Equal("动物园", f.TextBoxCHN.Text)
    End Sub

    <Fact>
    Public Sub EnterInTheListCopiesTheWordToTheInput()
        f.LstBoxESN.SelectedIndex = 3
        KeyUp(f.LstBoxESN, Keys.Enter)
        Assert.Equal("again", f.TextBoxInput.Text)
        ' The whole copied word is selected, so the next keystroke replaces it.
        Assert.Equal("again", f.TextBoxInput.SelectedText)
        Assert.Equal("再次", f.TextBoxCHN.Text)
    End Sub

    <Theory>
    <InlineData(Keys.Up)>
    <InlineData(Keys.Down)>
    Public Sub UpOrDownInTheInputMovesToTheList(ByVal key As Keys)
        ' Focus is set first, so the test can see focus move to the list.
        f.TextBoxInput.Focus()
        KeyUp(f.TextBoxInput, key)
        Assert.True(f.LstBoxESN.Focused)
    End Sub

    <Fact>
    Public Sub ClickingTheStatusLinkTogglesStayOnTop()
        ' The form starts on top; each click flips TopMost, and LinkVisited follows it.
        f.ToolStripStatusLabelTop.PerformClick()
        Assert.False(f.TopMost)
        Assert.False(f.ToolStripStatusLabelTop.LinkVisited)
        f.ToolStripStatusLabelTop.PerformClick()
        Assert.True(f.TopMost)
        Assert.True(f.ToolStripStatusLabelTop.LinkVisited)
    End Sub
End Class
