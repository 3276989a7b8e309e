Imports System.IO

Public Class UrlListTests

    ''' <summary>
    ''' Three repeaters-page URLs that differ only in host.
    ''' </summary>
    Const URL_A As String = "http://a.example/index.php?show=repeaters"
    Const URL_B As String = "http://b.example/index.php?show=repeaters"
    Const URL_C As String = "http://c.example/index.php?show=repeaters"
    ''' <summary>
    ''' Two name,URL lines; loading lists them newest first, so XLX002 is index 0.
    ''' </summary>
    ReadOnly TwoUrls As String = "XLX001," & URL_A & vbCrLf & "XLX002," & URL_B & vbCrLf

    <Fact>
    Sub AddPutsNewNameAndUrlAtTop()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain(TwoUrls)
        Form.ComboBoxXlxName.Text = "XLX003"
        Form.ComboBoxUrlLists.Text = URL_C
        ' An empty list of message texts means Add showed no box at all.
        Assert.Empty(AnswerMsgBox(Sub() Form.ButtonAddUrlLists.PerformClick()))
        Assert.Equal({"XLX003", "XLX002", "XLX001"}, Form.ComboBoxXlxName.Items.Cast(Of String))
        ' Adding puts the pair at index 0 of both lists, keeping names and URLs at matching
        ' indexes.
        Assert.Equal({URL_C, URL_B, URL_A}, Form.ComboBoxUrlLists.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub AddRefusesEmptyFieldOrDuplicateNameAndWarnsOfDuplicateUrl()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain(TwoUrls)
        Form.ComboBoxXlxName.Text = "XLX003"
        Form.ComboBoxUrlLists.Text = ""
        ' An empty URL is refused even when the name is filled.
        Assert.Equal({"URL or Name is Empty."}, AnswerMsgBox(Sub() Form.ButtonAddUrlLists.PerformClick()))
        Form.ComboBoxXlxName.Text = "XLX001"
        Form.ComboBoxUrlLists.Text = URL_C
        Assert.Equal({"This is a Duplicate XLX Name."}, AnswerMsgBox(Sub() Form.ButtonAddUrlLists.PerformClick()))
        ' After the refused duplicate name, both lists still hold two items.
        Assert.Equal(2, Form.ComboBoxXlxName.Items.Count)
        Assert.Equal(2, Form.ComboBoxUrlLists.Items.Count)
        Form.ComboBoxXlxName.Text = "XLX003"
        Form.ComboBoxUrlLists.Text = URL_A
        Assert.Equal({"This is a Duplicate URL."}, AnswerMsgBox(Sub() Form.ButtonAddUrlLists.PerformClick()))
        Assert.Equal({"XLX003", "XLX002", "XLX001"}, Form.ComboBoxXlxName.Items.Cast(Of String))
        ' A duplicate URL only warns: the pair is still added, so URL_A now sits at indexes 0 and
        ' 2.
        Assert.Equal({URL_A, URL_B, URL_A}, Form.ComboBoxUrlLists.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub DeleteRemovesSelectedPairAfterYes()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain(TwoUrls)
        ' Index 1 is XLX001, the first line of url.ini, because loading reverses the file order.
        Form.ComboBoxXlxName.SelectedIndex = 1
        ' Answering the confirmation with Yes removes the selected pair from both lists.
        Assert.Equal({"Is This URL Delete OK?"}, AnswerMsgBox(Sub() Form.ButtonDeleteUrlLists.PerformClick(), DialogResult.Yes))
        Assert.Equal({"XLX002"}, Form.ComboBoxXlxName.Items.Cast(Of String))
        Assert.Equal({URL_B}, Form.ComboBoxUrlLists.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub PickingNamePicksUrlAndBack()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain(TwoUrls)
        Form.ComboBoxXlxName.SelectedIndex = 1
        ' Selecting a name selects the URL at the same index, and selecting a URL selects the name
        ' at its index.
        Assert.Equal(URL_A, Form.ComboBoxUrlLists.Text)
        Form.ComboBoxUrlLists.SelectedIndex = 0
        Assert.Equal("XLX002", Form.ComboBoxXlxName.Text)
    End Sub

    <Fact>
    Sub SavedListsAndSettingsLoadAtNextStart()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain(TwoUrls)
        Form.ComboBoxXlxName.SelectedIndex = 1
        Form.RadioButtonSelectSoundB.Checked = True
        Form.TrackBarPlaySound.Value = 250
        Form.NumericUpDownLastMinutes.Value = 15
        ' Both files are saved explicitly; the second FormMain reads them in its load when shown.
        Form.PlSaveUrlText()
        Form.PlSaveMainOptions()
        Dim Again As New FormMain
        Again.Show()
        ' Sorting makes the check independent of the order the saved lists are read back in.
        Assert.Equal({"XLX001", "XLX002"}, Again.ComboBoxXlxName.Items.Cast(Of String).OrderBy(Function(Name) Name))
        Assert.Equal({URL_A, URL_B}, Again.ComboBoxUrlLists.Items.Cast(Of String).OrderBy(Function(Url) Url))
        Assert.Equal("XLX001", Again.ComboBoxXlxName.Text)
        ' The pair selected at save time, XLX001 and URL_A, comes back as the current text.
        Assert.Equal(URL_A, Again.ComboBoxUrlLists.Text)
        Assert.True(Again.RadioButtonSelectSoundB.Checked)
        Assert.Equal(250, Again.TrackBarPlaySound.Value)
        Assert.Equal(15D, Again.NumericUpDownLastMinutes.Value)
    End Sub

End Class
