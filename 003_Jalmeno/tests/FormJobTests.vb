Imports SmartTranslateForm
Imports SmartTranslateForm.Ch

''' <summary>
''' Tests in one xUnit collection never run in parallel. They share the database copy beside the
''' test host, the global translator and Application.OpenForms, which AnswerDialog searches.
''' </summary>
<Collection("Form_Search")>
Public Class FormJobTests
    <Fact>
    Public Sub LanguageMenuRetitlesTheWholeFormByItsTags()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            For Each item In {Tuple.Create(form.ArmenianToolStripMenuItem, En_InterfaceLanguages.ARM), Tuple.Create(form.RussianToolStripMenuItem, En_InterfaceLanguages.RUS)}
                item.Item1.PerformClick()
                ' Expected texts come from the translator for the language just chosen, so the
                ' test checks that the form retranslates its controls, not particular wording.
                Assert.Equal(g_Translator.TranslateString("SEARCH RESULTS", item.Item2), form.GroupBox_SerchResult.Text)
                Assert.Equal(g_Translator.TranslateString("Find", item.Item2), form.Button_Find.Text)
                Assert.Equal(g_Translator.TranslateString("File", item.Item2), form.FileToolStripMenuItem.Text)
                Assert.Equal(g_Translator.TranslateString("Armenian", item.Item2), form.RadioButton_Armenian.Text)
                Assert.True(item.Item1.Checked)
            Next
            ' After the loop the form is in Russian. This check keeps the equalities above from
            ' passing merely because every language returns the same text.
            Assert.NotEqual(form.GroupBox_SerchResult.Text, g_Translator.TranslateString("SEARCH RESULTS", En_InterfaceLanguages.ENG))
        End Using
    End Sub

    <Fact>
    Public Sub OffersChosenInTheClassifierNarrowTheSearchAndItsTreeShowsSeeToo()
        ' A see-too row whose target is gone, and a Yellow Pages entry that differs from another
        ' with the same rating only by case.
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG, "INSERT INTO bd_see_too2 VALUES (21, 999); INSERT INTO offer_YP_sub3 VALUES (408, 'ԼԱՎԱՇ', 'ЛАВАШ', 'LAVASH', '001', '001', '001', 41);")
            ' Both values are filled inside the dialog callback and asserted only after
            ' AnswerDialog returns and the dialog is closed.
            Dim tourismText As String = Nothing
            Dim breadTexts As String() = Nothing
            ' Button_Filter opens Form_Classificator modally, and AnswerDialog's timer hands that
            ' open dialog to the callback.
            AnswerDialog(Of Form_Classificator)(AddressOf form.Button_Filter.PerformClick,
                Sub(dialog)
                    ' Root 0 is taken as the directory whose entries carry see-too links, and root
                    ' 1 as Yellow Pages.
                    Dim bd As TreeNode = dialog.TreeView_Offers.Nodes(0)
                    Dim yp As TreeNode = dialog.TreeView_Offers.Nodes(1)
                    ' The texts are read before anything is ticked. They are the children of the
                    ' Yellow Pages second-level node whose buffer id is 41.
                    breadTexts = yp.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).Single(Function(n) CType(n.Tag, DataStructuresCS.ClassifierSub2).Prop_BufferID = 41).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
                    ' Both roots are unticked first, so the one entry ticked below is the whole
                    ' choice.
                    bd.Checked = False
                    yp.Checked = False
                    Dim sub2 = bd.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).ToList()
                    ' Node 21 has a see-too row to an existing entry and the inserted row to 999.
                    ' The tree must still build, and its text must name the existing target.
                    tourismText = sub2.Single(Function(n) CType(n.Tag, DataStructuresCS.ClassifierSub2).Prop_BufferID = 21).Text
                    ' Fish processing: only Sevan Fish.
                    sub2.Single(Function(n) CType(n.Tag, DataStructuresCS.ClassifierSub2).Prop_BufferID = 13).Checked = True
                    dialog.Button_OK.PerformClick()
                End Sub)
            Assert.Contains(g_Translator.TranslateString(" see too "), tourismText)
            Assert.Contains("Transport", tourismText)
            ' The inserted entry differs from the existing one only in case, yet keeps its own
            ' node. It counts 0 firms, since no firm uses it.
            Assert.Equal({"Lavash (1)", "LAVASH (0)", "Cakes (1)"}, breadTexts)
            ' With only fish processing ticked, one firm, 1002, is found.
            Assert.Equal({1002}, Found(form))
        End Using
    End Sub

    <Fact>
    Public Sub TheOnlyRootLeftByAWordGivesItsOwnDirectory()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            form.TextBox_OffersFilter.Text = "furniture"
            AnswerDialog(Of Form_Classificator)(AddressOf form.Button_Filter.PerformClick,
                Sub(dialog)
                    ' Only the Yellow Pages root is left; ticking it takes every Yellow Pages entry.
                    dialog.TreeView_Offers.Nodes.Cast(Of TreeNode)().Single().Checked = True
                    dialog.Button_OK.PerformClick()
                End Sub)
            ' The labels count firms per directory: none in the first, 13 in Yellow Pages. The
            ' grid then holds 10 rows.
            Assert.Equal("0", form.Label_OfferBDCount.Text)
            Assert.Equal("13", form.Label_OfferYPCount.Text)
            Assert.Equal(10, Found(form).Length)
        End Using
    End Sub

    <Fact>
    Public Sub TheClassifierFilledAgainWithDataAfterNoDataCanBeConfirmed()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            Dim enabled As Boolean() = Nothing
            AnswerDialog(Of Form_Classificator)(AddressOf form.Button_Filter.PerformClick,
                Sub(dialog)
                    ' A word that matches nothing is filled first, then a matching one. Everything
                    ' the empty fill turned off must be on again.
                    dialog.FillTree({"nothing-like-this"})
                    dialog.FillTree({"furniture"})
                    enabled = {dialog.TreeView_Offers.CheckBoxes, dialog.Button_OK.Enabled, dialog.Button_Clear.Enabled}
                    ' Close rather than OK, so the search is left unchanged.
                    dialog.Close()
                End Sub)
            Assert.Equal({True, True, True}, enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ClickingAFirmsCheckBoxTicksItAndAgainUnticksIt()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            form.TextBox_CompanyName.Text = "ar"
            Found(form)
            For Each ticked As Boolean In {True, False}
                ' The click on the fourth firm's check box, then on another row, which ends the edit.
                DatabaseTests.ClickRow(form, 3, 0)
                DatabaseTests.ClickRow(form, 0)
                ' The organisation object and the grid cell must agree after each pass: ticked
                ' after the first click, unticked after the second.
                Assert.Equal(ticked, Organisations(form)(3).Prop_Checked)
                Assert.Equal(ticked, form.DataGridView_SearchResult.Rows(3).Cells(0).FormattedValue)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheStreetRenamingKeptAfterASortGoesToTheStreetBox()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            Dim chosen As String = Nothing, sortedFirst As String = Nothing
            AnswerDialog(Of StreetRenamingForm)(
                Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.Label_Street, {New LinkLabelLinkClickedEventArgs(form.Label_Street.Links(0))}),
                Sub(dialog)
                    Dim grid As DataGridView = dialog.DataGridView_Streets
                    ' The first row's new name is read before sorting. It is the row that stays
                    ' chosen.
                    chosen = grid.Rows(0).Cells(1).Value.ToString()
                    ' A click on the "New street name" header sorts it descending.
                    GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellMouseEventArgs(1, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
                    sortedFirst = grid.Rows(0).Cells(1).Value.ToString()
                    ' The street taken is the one chosen before the sort, not the row that the
                    ' sort moved to the top.
                    dialog.Button_CloseForm.PerformClick()
                End Sub)
            Assert.Equal({"Mashtots avenue", "Vardanants street"}, {chosen, sortedFirst})
            Assert.Equal(chosen, form.ComboBox_Street.Text)
            ' Found is sorted here because only the set of firms on that street matters, not the
            ' grid order.
            Assert.Equal({1002, 1004, 1010, 1011, 1014, 1019, 1021}, Found(form).OrderBy(Function(id) id))
        End Using
    End Sub

    <Fact>
    Public Sub AroundTheClockDisablesTheHoursAndMidnightToMidnightTicksIt()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            ' Ticking around the clock disables the hour boxes, and unticking it enables them
            ' again.
            form.CheckBox_AroundClock.Checked = True
            Assert.False(form.ComboBox_WorkHourFrom.Enabled)
            form.CheckBox_AroundClock.Checked = False
            Assert.True(form.ComboBox_WorkHourTo.Enabled)
            ' Index 1 is 00:00, after "<any>".
            form.ComboBox_WorkHourFrom.SelectedIndex = 1
            ' From 00:00 to 00:00 spans a whole day, which the form turns back into the ticked
            ' box.
            form.ComboBox_WorkHourTo.SelectedIndex = 1
            Assert.True(form.CheckBox_AroundClock.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub YearRangeKeepsFromNotAfterTo()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            ' Choosing 1920 as From narrows the To list, so its first year after the leading item
            ' is 1920.
            form.ComboBox_YearEstFrom.SelectedIndex = form.ComboBox_YearEstFrom.Items.IndexOf(1920)
            Assert.Equal(1920, form.ComboBox_YearEstTo.Items(1))
            form.ComboBox_YearEstTo.SelectedIndex = form.ComboBox_YearEstTo.Items.IndexOf(1930)
            ' Choosing 1930 as To trims the From list to end at 1930, and 1920 stays selected.
            Assert.Equal(1930, form.ComboBox_YearEstFrom.Items(form.ComboBox_YearEstFrom.Items.Count - 1))
            Assert.Equal(1920, form.ComboBox_YearEstFrom.SelectedItem)
            ' Only firm 1020 was established from 1920 to 1930.
            Assert.Equal({1020}, Found(form))
            form.ComboBox_YearEstFrom.SelectedIndex = 0
            ' Returning From to its first item returns To to its first item as well.
            Assert.Equal(0, form.ComboBox_YearEstTo.SelectedIndex)
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ThePrintModeChosenReachesThePrintedPage(ByVal fullInfo As Boolean)
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            form.TextBox_CompanyName.Text = "Bakery"
            Assert.Equal({1001}, Found(form))
            ' Check all ticks every found firm, which here is just 1001.
            form.CheckBox_CheckAll.Checked = True
            AnswerDialog(Of PrintModeDialog)(
                Sub() Assert.Throws(Of NotImplementedException)(AddressOf form.Button_PrintChecked.PerformClick),
                Sub(dialog) If fullInfo Then dialog.Button_FullInfo.PerformClick() Else dialog.Button_ShortInfo.PerformClick())
            ' The printed page is read from the form's private browser field by reflection.
            Dim page As String = GetType(Form_Search).GetField("browser", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form).DocumentText
            Assert.Contains("Ararat Bakery", page)
            ' The activity heading appears only in the full-information page.
            Assert.Equal(fullInfo, page.Contains(g_Translator.TranslateString("info_activity_text", En_InterfaceLanguages.ENG)))
        End Using
    End Sub

    <Theory>
    <InlineData("jalmeno_cd_2026_08_01.zip", "New Version Title", 2)>
    <InlineData("jalmeno_cd_2026_01_15.zip", "No New Version Title", 1)>
    Public Sub TheUpdateCheckAsksTheServerForTheNewestEdition(ByVal edition As String, ByVal caption As String, ByVal buttons As Integer)
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        ' The server is given this folder, which holds one file named by the edition.
        IO.File.WriteAllText(IO.Path.Combine(folder, edition), "edition")
        ' Port 0 makes the system pick a free port. The listener is stopped at once so the server
        ' can bind that port.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Using server As Process = Process.Start(New ProcessStartInfo("mono", String.Format("UpdateServer.exe {0} ""{1}""", port, folder)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Reading the first output line waits until the server has written something before
            ' any request is sent.
            server.StandardOutput.ReadLine()
            Dim oldProxy = Net.WebRequest.DefaultWebProxy
            ' With the default proxy pointed at the local server, the program's web requests reach
            ' it whatever host they name.
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & port)
            Try
                Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
                    ' Every check in one session answers at once, not only the first two.
                    For check As Integer = 1 To 3
                        Dim shown As String = Nothing, shownButtons As Integer
                        Dim watch As Stopwatch = Stopwatch.StartNew()
                        AnswerDialog(Of Form)(AddressOf form.UpdateToolStripMenuItem.PerformClick,
                            Sub(box)
                                shown = box.Text
                                shownButtons = box.Controls.OfType(Of Button)().Count()
                                ' Setting DialogResult on the modal box closes it, as the No
                                ' button would.
                                box.DialogResult = DialogResult.No
                            End Sub)
                        ' Each check must be answered within 20 seconds. Three checks in a row
                        ' cover every check in a session, not just the first.
                        Assert.InRange(watch.Elapsed.TotalSeconds, 0, 20)
                        Assert.Equal(g_Translator.TranslateString(caption), shown)
                        ' A newer edition on the server gives the new-version box with 2 buttons.
                        ' An older one gives a box with 1 button.
                        Assert.Equal(buttons, shownButtons)
                    Next
                End Using
            Finally
                ' Restoring the proxy and killing the server in Finally keeps a failure from
                ' affecting later tests or leaving the process running.
                Net.WebRequest.DefaultWebProxy = oldProxy
                server.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FindAndResetStandWholeBelowTheSearchCriteria()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            For Each button As Button In {form.Button_Find, form.Button_Reset}
                ' Each button must lie inside the search group box and must not overlap the
                ' criteria panel.
                Assert.True(form.GroupBox_Search.ClientRectangle.Contains(button.Bounds))
                Assert.False(form.Panel_SearchCharacteristic.Bounds.IntersectsWith(button.Bounds))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EscapeInTheMarzListKeepsItsChoiceForTheTownList()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            form.ComboBox_Marz.SelectedIndex = 1
            Dim chosen As Object = form.ComboBox_Marz.SelectedItem
            ' Escape as the box receives it: a WM_CHAR message.
            GetType(ComboBox).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.ComboBox_Marz, {Message.Create(form.ComboBox_Marz.Handle, &H102, New IntPtr(27), IntPtr.Zero)})
            ' Assert.Same checks that the very same item object is still selected.
            Assert.Same(chosen, form.ComboBox_Marz.SelectedItem)
            ' Gegharkunik's first town holds Sevan Fish alone, as found without the Escape.
            form.ComboBox_Town.SelectedIndex = 1
            Assert.Equal({1002}, Found(form))
        End Using
    End Sub
End Class
