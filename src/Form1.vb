' Implements a word lookup window. On load, two embedded text resources are read line by line in
' parallel into the word array no_esn and the matching translation array no_chn, and the list box
' is filled with the first entries. Typing in the input box binary-searches no_esn and refills the
' list with a window of up to 31 consecutive words around the match, and selecting a word shows
' its translation. Selecting the top or bottom row of the window rebuilds it and selects a new
' row, which raises the selection handler again. The fields now_text, now_esn and Now_id hold loop
' and position state that these handlers share.
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Parallel to no_esn: slot k holds the translation or translations of word k. Both arrays have
    ''' 53782 slots (0 to 53781), and only the first i_esn are filled.
    ''' </summary>
    Friend no_chn(53781) As String
    Friend no_esn(53781) As String
    ''' <summary>
    ''' Number of distinct words loaded, which is also the next free slot while loading.
    ''' </summary>
    Friend i_esn As Integer
    Friend Now_id As Integer
    ''' <summary>
    ''' Starts False. The first text change that does not leave exactly one character sets it True,
    ''' and nothing here resets it, so from then on every change runs a search.
    ''' </summary>
    Friend TimeoutChk As Boolean
    Friend now_text As Integer
    Friend now_esn As Integer


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 269
        load_dict()
    End Sub
    Private Sub load_dict()
        Dim Assembly_High As System.Reflection.Assembly
        Assembly_High = System.Reflection.Assembly.GetExecutingAssembly()
        ' Lines of the two resources are paired by position: line n of this stream belongs to line
        ' n of the word stream, and the loop ends when this stream runs out.
        Dim str_check As StreamReader = New StreamReader(Assembly_High.GetManifestResourceStream("WelneLin.check.exe"))
        Dim read_trans = str_check.ReadLine()
        Dim str_load As StreamReader = New StreamReader(Assembly_High.GetManifestResourceStream("WelneLin.speed.com"))

        Dim read_word = str_load.ReadLine()
        Dim old_read_word As String
        old_read_word = Nothing

        Do While read_trans IsNot Nothing
            ' Consecutive equal words are merged into one entry.
            If old_read_word = Nothing Or Not (old_read_word = read_word) Then
                old_read_word = read_word
                no_esn(i_esn) = read_word
                no_chn(i_esn) = read_trans
                i_esn = i_esn + 1
            Else
                ' A repeated word appends its translation to the previous entry on a new line, so
                ' no_chn(k) always stays the translation of no_esn(k).
                no_chn(i_esn - 1) = no_chn(i_esn - 1) & vbCrLf & read_trans
            End If
            read_word = str_load.ReadLine()
            read_trans = str_check.ReadLine()

        Loop
        str_check.Close()
        str_load.Close()

        ' Shows entries 0 to 30 as the initial window, skipping empty ones; DoEvents lets the form
        ' repaint between additions.
        Now_id = 0
        Do
            System.Windows.Forms.Application.DoEvents()
            If Len(no_esn(Now_id)) Then LstBoxESN.Items.Add(no_esn(Now_id))
            Now_id = Now_id + 1
            If Now_id > 30 Then Exit Do
        Loop
        StatusBar.Text = "词数:" & i_esn

        ToolStripStatusLabelCount.Text = "   " & "词数:" & i_esn

    End Sub

    Private Sub LstBoxESN_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBoxESN.SelectedIndexChanged
        Try
            ' IndexOf scans linearly and returns the first slot whose word equals the selected
            ' text, or -1 if there is none.
            now_text = Array.IndexOf(no_esn, LstBoxESN.Text)

            If now_text < 0 Then
                MsgBox(now_text)
                now_text = (0 - now_text) Xor 53780
                MsgBox(now_text)
            End If
            ' The first and last words never cause the window to scroll; their translation is
            ' shown at once.
            If now_text = 0 Or now_text = i_esn - 1 Then
                StatusBar.Text = "单词号:" & now_text
                TextBoxCHN.Text = no_chn(now_text)
                Exit Sub
            Else

                Select Case LstBoxESN.SelectedIndex
                    ' Bottom row of the window: the list is rebuilt to run from one word before
                    ' the selection (now_text-1 to now_text+29), and row 1 is selected so moving
                    ' down can continue. Setting SelectedIndex raises this event again, and that
                    ' call takes the plain display path.
                    Case 30
                        Dim lst2_h As Integer
                        LstBoxESN.Items.Clear()
                        If now_text < 0 Then
                            now_text = (0 - now_text) - 2
                        End If
                        StatusBar.Text = "单词号码为" & now_text
                        ' Near the end, the window becomes the last 31 words, and the row comes
                        ' from the distance to the last word. For example, with i_esn = 1000 and
                        ' now_text = 980 the row is 30 - 19 = 11, which is slot 969 + 11 = 980.
                        If now_text + 30 >= (i_esn - 1) Then
                            For now_esn = (i_esn - 1) - 30 To i_esn - 1
                                If String.Equals(no_esn(now_esn), "") Then
                                Else
                                    LstBoxESN.Items.Add(no_esn(now_esn))
                                End If
                            Next now_esn
                            lst2_h = (30 - ((i_esn - 1) - now_text))
                            LstBoxESN.SelectedIndex = lst2_h
                        Else
                            For now_esn = now_text - 1 To now_text + 30 - 1
                                If String.Equals(no_esn(now_esn), "") Then
                                Else
                                    LstBoxESN.Items.Add(no_esn(now_esn))
                                End If
                            Next now_esn
                            LstBoxESN.SelectedIndex = 1
                        End If
                    ' Top row: words below slot 29 need no scrolling. Otherwise the window becomes
                    ' now_text-29 to now_text+1 with row 29 selected, one above the bottom, so
                    ' moving up can continue.
                    Case 0
                        Dim lst2_h As Integer
                        now_text = Array.IndexOf(no_esn, LstBoxESN.Text)
                        If now_text < 29 And now_text >= 0 Then
                            StatusBar.Text = "单词号:" & now_text
                            TextBoxCHN.Text = no_chn(now_text)
                            Exit Sub
                        Else
                            LstBoxESN.Items.Clear()
                            If now_text < 0 Then
                                now_text = (0 - now_text) - 2
                            End If
                            StatusBar.Text = "单词号码为" & now_text
                            If now_text + 30 >= (i_esn - 1) + 1 Then
                                For now_esn = ((i_esn - 1) + 1) - 30 To (i_esn - 1) + 1
                                    If String.Equals(no_esn(now_esn), "") Then
                                    Else
                                        LstBoxESN.Items.Add(no_esn(now_esn))
                                    End If
                                Next now_esn
                                lst2_h = (30 - ((i_esn - 1) + 1 - now_text))
                                LstBoxESN.SelectedIndex = lst2_h
                            Else

                                For now_esn = now_text - 29 To now_text + 1
                                    If String.Equals(no_esn(now_esn), "") Then
                                    Else
                                        LstBoxESN.Items.Add(no_esn(now_esn))
                                    End If
                                Next now_esn
                                LstBoxESN.SelectedIndex = 29
                            End If
                        End If

                End Select

            End If
            ' now_text is a form field, so a nested call raised by setting SelectedIndex above may
            ' already have changed it before this display.
            If now_text >= 0 Then
                StatusBar.Text = "单词号:" & now_text
                TextBoxCHN.Text = no_chn(now_text)
            End If

        Catch ex As Exception
            ' Any exception in this handler is reported in two message boxes and is not
            ' propagated.
            MsgBox("selecct List error:")
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub TextBoxInput_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxInput.KeyUp
        ' Up and Down in the input box move focus to the list, so the arrow keys can then browse
        ' the window.
        Select Case e.KeyCode
            Case Keys.Up
                LstBoxESN.Focus()
            Case Keys.Down
                LstBoxESN.Focus()
        End Select
    End Sub
    Private Sub TextBoxInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxInput.TextChanged
        If TimeoutChk Or Len(TextBoxInput.Text) = 1 Then
            ' Array.BinarySearch needs no_esn sorted in the default string comparer's order. A
            ' miss returns the complement of the insertion point, which Xor -1 turns back into
            ' that index; for example -5 Xor -1 = 4, the nearest following word. Only the first
            ' i_esn slots hold words, and a miss past the last word lands on the last one.
            now_text = Array.BinarySearch(no_esn, 0, i_esn, TextBoxInput.Text)
            If now_text < 0 Then now_text = now_text Xor -1
            If now_text = i_esn Then now_text = i_esn - 1
            StatusBar.Text = "单词号:" & now_text
            ' The translation and the list are updated only when words are loaded and the input is
            ' not empty.
            If Not Len(no_esn(0)) = 0 And Not Len(TextBoxInput.Text) = 0 Then
                If now_text >= 0 Then
                    TextBoxCHN.Text = no_chn(now_text)

                    ' If a window starting one word before the match would run past the end, the
                    ' last 31 words are shown and the row is the match's offset from slot
                    ' i_esn-31. Otherwise the match sits at row 1 with one word above it, or at
                    ' row 0 when it is the first word.
                    If now_text + 30 - 1 >= i_esn - 1 - 1 Then
                        Dim lst2_h As Integer
                        LstBoxESN.Items.Clear()
                        For now_esn = (i_esn - 1) - 30 To (i_esn - 1)
                            If Len(no_esn(now_esn)) Then LstBoxESN.Items.Add(no_esn(now_esn))

                        Next now_esn
                        lst2_h = (30 - ((i_esn - 1) - now_text))
                        LstBoxESN.SelectedIndex = lst2_h
                    Else
                        LstBoxESN.Items.Clear()

                        If now_text = 0 Then
                            For Now_id = now_text To now_text + 30
                                If Len(no_esn(Now_id)) Then LstBoxESN.Items.Add(no_esn(Now_id))
                            Next Now_id
                            LstBoxESN.SelectedIndex = 0
                        Else

                            For Now_id = now_text - 1 To now_text + 30 - 1
                                If Len(no_esn(Now_id)) Then LstBoxESN.Items.Add(no_esn(Now_id))
                            Next Now_id
                            LstBoxESN.SelectedIndex = 1
                        End If
                    End If
                End If
            End If
        Else
            ' A change that leaves other than one character while the flag is still False only
            ' sets the flag and runs no search.
            TimeoutChk = True
        End If


    End Sub

    Private Sub LstBoxESN_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBoxESN.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter copies the chosen word into the input box, which raises TextChanged and runs
            ' the search again; SelectAll makes the next keystroke replace the word.
            TextBoxInput.Text = LstBoxESN.Text
            TextBoxInput.SelectAll()
            TextBoxInput.Focus()
        End If
    End Sub

    Private Sub LstBoxESN_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBoxESN.SelectedValueChanged

    End Sub

    Private Sub ToolStripStatusLabelTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabelTop.Click
        ' Toggles whether the form stays above other windows; LinkVisited follows the same state,
        ' so the label shows whether the form is pinned.
        Me.TopMost = Not Me.TopMost
        Me.ToolStripStatusLabelTop.LinkVisited = Me.TopMost


    End Sub
End Class
