Imports System.Drawing
Imports System.Reflection
Imports SmartTranslateForm

''' <summary>The firm database: the static data the start loads, and the search by each filter.</summary>
<Collection("Form_Search")>
Public Class DatabaseTests

    ' Sets a control as a user would: a text box gets the text, a check box is ticked, and a combo
    ' selects the item whose id (or, for years and hours, text) is the value. "a|b" sets two controls.
    Friend Shared Sub SetFilter(ByVal form As Form_Search, ByVal names As String, ByVal values As String)
        Dim value() As String = values.Split("|"c)
        Dim i As Integer = 0
        For Each name As String In names.Split("|"c)
            Dim c As Control = form.Controls.Find(name, True)(0)
            If TypeOf c Is CheckBox Then
                CType(c, CheckBox).Checked = True
            ElseIf TypeOf c Is ComboBox Then
                Dim box As ComboBox = CType(c, ComboBox)
                box.SelectedIndex = Enumerable.Range(0, box.Items.Count).First(Function(k) ItemId(box.Items(k)) = value(i))
            Else
                c.Text = value(i)
            End If
            i += 1
        Next
    End Sub

    Private Shared Function ItemId(ByVal item As Object) As String
        If TypeOf item Is GeoInfo Then Return CType(item, GeoInfo).ID.ToString()
        If TypeOf item Is Form_Search.ID_Name Then Return CType(item, Form_Search.ID_Name).Prop_ID.ToString()
        Return item.ToString()
    End Function

    <Fact>
    Public Sub StartLoadsTheStaticData()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            ' "<any>" first, then the values the firms use: 3 countries, 6 marzes and 6 towns of the
            ' two home countries, 5 trade marks, 4 property forms, 5 worker counts, years 1880-2024,
            ' and 48 half hours.
            Assert.Equal({4, 7, 7, 6, 5, 6, 146, 49},
                         {form.ComboBox_Country.Items.Count, form.ComboBox_Marz.Items.Count, form.ComboBox_Town.Items.Count,
                          form.ComboBox_TradeMark.Items.Count, form.ComboBox_PrivacyForm.Items.Count,
                          form.ComboBox_MembersCount.Items.Count, form.ComboBox_YearEstFrom.Items.Count,
                          form.ComboBox_WorkHourFrom.Items.Count})
            Assert.Equal("Bosch (Germany)", form.ComboBox_TradeMark.Items.Cast(Of Object).Select(Function(x) x.ToString()).First(Function(x) x.StartsWith("Bosch")))
            ' The advertisers are listed before any search.
            Assert.Equal(Enumerable.Range(1001, 24), Organisations(form).Select(Function(o) o.Prop_RegNo))
            ' Choosing a marz narrows the towns to that marz.
            SetFilter(form, "ComboBox_Marz", "3")
            Assert.Equal({"-1", "3"}, form.ComboBox_Town.Items.Cast(Of Object).Select(AddressOf ItemId).ToArray())
        End Using
    End Sub

    <Theory>
    <InlineData("TextBox_CompanyName", "bakery", "1001")>
    <InlineData("TextBox_CompanyName", "ձուկ", "1002")>
    <InlineData("TextBox_CompanyName", "керамика", "1003")>
    <InlineData("TextBox_CompanyName", "Ararat wine", "")>
    <InlineData("TextBox_CompanyName|ComboBox_LegalForm", "bakery|2", "1001")>
    <InlineData("TextBox_Phone", "201301", "1001")>
    <InlineData("TextBox_Phone", "+374 (10) 201301", "1001")>
    <InlineData("TextBox_CompanyExecutiveName", "Gevorg", "1013")>
    <InlineData("TextBox_CompanyExecutiveSurname", "Акопян", "1003")>
    <InlineData("TextBox_URL", "sevanfish", "1002")>
    <InlineData("ComboBox_Country", "41", "1024")>
    <InlineData("ComboBox_Marz", "3", "1005")>
    <InlineData("ComboBox_Town", "4", "1003")>
    <InlineData("ComboBox_Street", "10", "1005")>
    <InlineData("ComboBox_TradeMark", "5", "1022")>
    <InlineData("ComboBox_PrivacyForm", "3", "1016")>
    <InlineData("ComboBox_MembersCount", "5", "1013")>
    <InlineData("ComboBox_YearEstTo", "1900", "1006")>
    <InlineData("ComboBox_WorkHourFrom", "07:00", "1001,1016")>
    <InlineData("ComboBox_WorkHourFrom|ComboBox_WorkHourTo", "21:00|01:00", "1016,1017")>
    <InlineData("CheckBox_AroundClock", "", "1016")>
    <InlineData("CheckBox_Importers", "", "1011,1022")>
    <InlineData("CheckBox_Exporters", "", "1002,1019,1022")>
    Public Sub SearchByEachFilterFindsTheFirms(ByVal controls As String, ByVal values As String, ByVal expected As String)
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            SetFilter(form, controls, values)
            Assert.Equal(expected, String.Join(",", Found(form).OrderBy(Function(id) id)))
        End Using
    End Sub

    <Fact>
    Public Sub ResultsAreInTheResultLanguageAndSortedAsChosen()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            form.RadioButton_AM.Checked = True
            form.CheckBox_Exporters.Checked = True
            ' The first search sorts by rating, here the Armenian one.
            Assert.Equal({1019, 1002, 1022}, Found(form))
            Assert.True(form.RadioButton_ByRating.Checked)
            Assert.Equal("Աշտարակ Ծիրան", form.DataGridView_SearchResult.Rows(0).Cells(1).FormattedValue)
            ' By name, another result language renames the rows and sorts them by its names.
            form.RadioButton_ByName.Checked = True
            form.RadioButton_RU.Checked = True
            Assert.Equal({1022, 1019, 1002}, Organisations(form).Select(Function(o) o.Prop_RegNo))
            Assert.Equal("Арпа Авто", form.DataGridView_SearchResult.Rows(0).Cells(1).FormattedValue)
        End Using
    End Sub

    ' Clicks a row of the results with the mouse, as the user picks a firm; column 0 is its check box.
    Friend Shared Sub ClickRow(ByVal form As Form_Search, ByVal row As Integer, Optional ByVal column As Integer = 1)
        Dim cell As Rectangle = form.DataGridView_SearchResult.GetCellDisplayRectangle(column, row, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        For Each handler As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.DataGridView_SearchResult, {e})
        Next
    End Sub

    <Fact>
    Public Sub PickingAFoundFirmLoadsItsDetails()
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            form.CheckBox_Exporters.Checked = True
            Found(form)
            ClickRow(form, 2)
            Dim name As String = Organisations(form)(2).Prop_Name
            Assert.Equal(name, form.WebBrowser_General.DocumentTitle)
            Assert.Contains("<td class = ""main_header"">" & name, form.WebBrowser_General.DocumentText)
        End Using
    End Sub

End Class
