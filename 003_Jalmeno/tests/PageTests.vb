Imports System.Drawing
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports SmartTranslateForm

''' <summary>The pages the search form writes into its browsers.</summary>
<Collection("Form_Search")>
Public Class PageTests

    ''' <summary>
    ''' The fieldset ids in page order. ShownSections keeps this order, so a space-joined subset can
    ''' be compared directly.
    ''' </summary>
    Private Const Sections As String = "MainInfo ActivityInfo OtherInfo"

    ' Finds Ararat Bakery (1001, the firm with every detail) and picks it in the results.
    Private Shared Function ShowBakery() As Form_Search
        ' The caller owns the returned form and disposes it. Picking row 0 makes the details page
        ' show the firm.
        Dim form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
        form.TextBox_CompanyName.Text = "Bakery"
        Found(form)
        DatabaseTests.ClickRow(form, 0)
        Return form
    End Function

    Private Shared Function ShownSections(ByVal page As String) As String
        ' Keeps the sections whose fieldset opens on the page. For example, a page with only
        ' MainInfo and OtherInfo gives "MainInfo OtherInfo".
        Return String.Join(" ", Sections.Split(" "c).Where(Function(s) page.Contains("<fieldset id=""" & s & """")))
    End Function

    <Fact>
    Public Sub DetailsPageHoldsTheFirmInTheDetailsLanguage()
        Using form As Form_Search = ShowBakery()
            ' The details language switches to Russian, while the results stay in English.
            form.RadioButton_Russian.Checked = True
            Dim page As String = form.WebBrowser_General.Document.Body.InnerHtml
            ' Name, address, phones, executive, e-mail, offers and property form, in Russian.
            For Each part As String In {"Пекарня Арарат", "улица Абовяна", "201301", "777001", "Петросян", "sales@araratbakery.am", "Хлебопекарни", "Лаваш", "Частная"}
                Assert.Contains(part, page)
            Next
            Assert.DoesNotContain("Abovyan street", page)
            ' The website is written as a link, not as plain text.
            Assert.Contains("href=""http://www.araratbakery.am""", page)
            Assert.Equal(Sections, ShownSections(page))
        End Using
    End Sub

    <Theory>
    <InlineData("CheckBox_InfoMain", "ActivityInfo OtherInfo")>
    <InlineData("CheckBox_InfoActivity", "MainInfo OtherInfo")>
    <InlineData("CheckBox_InfoOther", "MainInfo ActivityInfo")>
    Public Sub DetailsPageHoldsOnlyTheTickedSections(ByVal box As String, ByVal shown As String)
        Using form As Form_Search = ShowBakery()
            ' Controls.Find with searchAllChildren finds the nested check box by name. Unticking
            ' it drops just its section.
            CType(form.Controls.Find(box, True)(0), CheckBox).Checked = False
            Assert.Contains("Ararat Bakery", form.WebBrowser_General.DocumentText)
            Assert.Equal(shown, ShownSections(form.WebBrowser_General.DocumentText))
        End Using
    End Sub

    <Fact>
    Public Sub BannerPageLinksTheAdvertisersAfterStartAndReset()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            ' Collects each numeric href in page order, joined by commas. The page is read again
            ' on every call.
            Dim links = Function() String.Join(",", Regex.Matches(form.WebBrowser_General.DocumentText, "<a href=""(\d+)"">").Cast(Of Match)().Select(Function(m) m.Groups(1).Value))
            ' Registration numbers 1001 to 1021, which is 21 firms.
            Dim advertisers As String = String.Join(",", Enumerable.Range(1001, 21))
            Assert.Equal(advertisers, links())
            Assert.Empty(form.DataGridView_SearchResult.SelectedCells)
            form.TextBox_CompanyName.Text = "Bakery"
            Found(form)
            DatabaseTests.ClickRow(form, 0)
            ' While a firm is shown, the page carries no advertiser links.
            Assert.Equal("", links())
            form.Button_Reset.PerformClick()
            Assert.Equal(advertisers, links())
            Assert.Empty(form.DataGridView_SearchResult.SelectedCells)
            ' A language switch while a firm is shown brings the banner back, with no row picked.
            Found(form)
            DatabaseTests.ClickRow(form, 0)
            form.RussianToolStripMenuItem.PerformClick()
            Assert.Equal(advertisers, links())
            Assert.Empty(form.DataGridView_SearchResult.SelectedCells)
        End Using
    End Sub

    <Fact>
    Public Sub PrintingWritesOnePageWithTheTickedFirms()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            form.CheckBox_Exporters.Checked = True
            Found(form)
            ' Sevan Fish and Arpa Auto are ticked, Ashtarak Apricots is not. The page is in the
            ' result language, whatever the details language.
            For Each org In Organisations(form).Where(Function(o) o.Prop_RegNo <> 1019)
                org.Prop_Checked = True
            Next
            form.RadioButton_Russian.Checked = True
            ' Mono has no print preview; the page is written before it is asked for.
            AnswerDialog(Of PrintModeDialog)(Sub() Assert.Throws(Of NotImplementedException)(AddressOf form.Button_PrintChecked.PerformClick),
                                             Sub(dialog) dialog.Button_ShortInfo.PerformClick())
            Dim browser = CType(GetType(Form_Search).GetField("browser", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), WebBrowser)
            Dim page As String = browser.DocumentText
            ' The heading counts the ticked firms: 2.
            Assert.Contains(">" & Ch.g_Translator.TranslateString("Selected", En_InterfaceLanguages.ENG) & " 2 <", page)
            Assert.Contains("Sevan Fish", page)
            Assert.Contains("Arpa Auto", page)
            Assert.DoesNotContain("Ashtarak", page)
            ' The Russian firm name must not appear, because the page follows the result language.
            Assert.DoesNotContain("Севан", page)
        End Using
    End Sub

    <Fact>
    Public Sub ClickingAnAdvertiserLinkPicksThatFirm()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            ' The page is laid out when messages run; the link to 1002 shows as "[1002.png]".
            Application.DoEvents()
            ' The browser is expected to host exactly one RichTextBox that shows the page text.
            Dim view As RichTextBox = form.WebBrowser_General.Controls.OfType(Of RichTextBox)().Single()
            ' One character past the bracket's index, and one pixel further in below, so the click
            ' lands inside the link text.
            Dim at As Point = view.GetPositionFromCharIndex(view.Text.IndexOf("[1002.png]") + 1)
            GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, at.X + 1, at.Y + 1, 0)})
            Assert.Equal({1002}, form.DataGridView_SearchResult.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, DataStructuresCS.Organization).Prop_RegNo))
            ' The picked row is firm 1002, and the browser now shows its page.
            Assert.Equal("Sevan Fish", form.WebBrowser_General.DocumentTitle)
        End Using
    End Sub

End Class
