' Loads the search form's reference data from the database and turns it into the dictionaries and
' combo-box lists that the search criteria use. GetStaticInfo is the entry point: it fills the
' multilanguage lookup tables first, then builds the three-level yellow-pages offer tree and the
' trade mark list, which needs m_Countries to be loaded already. GetSearchCharacteristics prepares
' shared state (m_FillTradeMark and the establishment-year bounds), and FillSearchCharacteristics
' binds that state to the controls, so the trade-mark and year Fill methods show stale or empty
' data unless the matching Get methods ran first. Display text follows m_CurrentDisplayLang and is
' translated through Ch.g_Translator.
Imports Jalmeno.Controls.TextBox
Imports System.Text

Imports DataStructuresCS.Organization
Imports DataStructuresCS.Utilities
Imports DataStructuresCS

Imports SmartTranslateForm

Imports DataStructuresCS.ADUtilities
Imports System.Xml.Serialization
Imports DataStructuresCS.XMLSerializationUtility

Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the tree top-down as sub1, then sub2, then sub3, because each lower row finds its
    ''' parent by indexing the dictionary built before it. A row whose parent id is absent makes
    ''' that indexer throw KeyNotFoundException, and a repeated id makes Add throw. Three counting
    ''' queries then attach a firm count to the nodes at each level.
    ''' </summary>
    Private Function GetOfferYP() As Dictionary(Of Integer, DataStructuresCS.ClassifierSub1)

        Dim offer_YP_sub1_list As New Dictionary(Of Integer, ClassifierSub1)

        Dim selectText As New StringBuilder()
        selectText.Append(" SELECT id, textA, textR, textE, orderingA, orderingR, orderingE ")
        selectText.Append(" FROM offer_YP_sub1 ")

        Dim offer_YP_sub1 As DataTable = Me.ExecuteQuery(selectText.ToString())
        For Each row As DataRow In offer_YP_sub1.Rows

            ' Each ordering column is written to both Prop_Ordering and Prop_Sort, so the sort key
            ' comes from the stored ordering numbers and not from the text.
            Dim offer_YP_sub1_item As New ClassifierSub1(row(0), True)

            offer_YP_sub1_item.Prop_Text(En_InterfaceLanguages.ARM) = row(1)
            offer_YP_sub1_item.Prop_Text(En_InterfaceLanguages.RUS) = row(2)
            offer_YP_sub1_item.Prop_Text(En_InterfaceLanguages.ENG) = row(3)

            offer_YP_sub1_item.Prop_Ordering(En_InterfaceLanguages.ARM) = row(4)
            offer_YP_sub1_item.Prop_Ordering(En_InterfaceLanguages.RUS) = row(5)
            offer_YP_sub1_item.Prop_Ordering(En_InterfaceLanguages.ENG) = row(6)

            offer_YP_sub1_item.Prop_Sort(En_InterfaceLanguages.ARM) = row(4)
            offer_YP_sub1_item.Prop_Sort(En_InterfaceLanguages.RUS) = row(5)
            offer_YP_sub1_item.Prop_Sort(En_InterfaceLanguages.ENG) = row(6)

            offer_YP_sub1_list.Add(row(0), offer_YP_sub1_item)

        Next


        selectText = New StringBuilder()
        selectText.Append(" SELECT id, textA, textR, textE, orderingA, orderingR, orderingE, offer_YP_sub1_id ")
        selectText.Append(" FROM offer_YP_sub2 ")

        Dim offer_YP_sub2 As DataTable = Me.ExecuteQuery(selectText.ToString())
        For Each row As DataRow In offer_YP_sub2.Rows

            ' Column 7 is the parent sub1 id; the parent object is passed into the constructor and
            ' the item is also added to that parent's Prop_Sub2 further down.
            Dim sub2_item As New DataStructuresCS.ClassifierSub2(row(0), offer_YP_sub1_list(row(7)), True)

            ' Only the Armenian text is tested with IsSee; on a match the item stores itself under
            ' the key (0,0) in its own Prop_SeeToo. All three texts are then passed through
            ' RemoveSeeToo and then RemoveSee.
            If IsSee(row(1)) Then
                sub2_item.Prop_SeeToo(New DoubleKey(Of Integer)(0, 0)) = sub2_item
            End If
            sub2_item.Prop_Text(En_InterfaceLanguages.ARM) = RemoveSee(RemoveSeeToo(row(1)))
            sub2_item.Prop_Text(En_InterfaceLanguages.RUS) = RemoveSee(RemoveSeeToo(row(2)))
            sub2_item.Prop_Text(En_InterfaceLanguages.ENG) = RemoveSee(RemoveSeeToo(row(3)))

            sub2_item.Prop_Ordering(En_InterfaceLanguages.ARM) = row(4)
            sub2_item.Prop_Ordering(En_InterfaceLanguages.RUS) = row(5)
            sub2_item.Prop_Ordering(En_InterfaceLanguages.ENG) = row(6)

            sub2_item.Prop_Sort(En_InterfaceLanguages.ARM) = row(4)
            sub2_item.Prop_Sort(En_InterfaceLanguages.RUS) = row(5)
            sub2_item.Prop_Sort(En_InterfaceLanguages.ENG) = row(6)

            ' Registering the item here is what lets the sub3 loop and the count loops reach it by
            ' sub1 id and then sub2 id.
            offer_YP_sub1_list(row(7)).Prop_Sub2.Add(row(0), sub2_item)

        Next

        selectText = New StringBuilder()
        ' The join with offer_YP_sub2 adds the grandparent sub1 id as column 8, because a sub2
        ' node can only be reached from the top-level dictionary.
        selectText.Append(" SELECT offer_YP_sub3.id, offer_YP_sub3.textA, offer_YP_sub3.textR, offer_YP_sub3.textE, offer_YP_sub3.orderingA, offer_YP_sub3.orderingR, offer_YP_sub3.orderingE, offer_YP_sub2_id, offer_YP_sub2.offer_YP_sub1_id ")
        selectText.Append(" FROM offer_YP_sub3, offer_YP_sub2 ")
        selectText.Append(" WHERE offer_YP_sub3.offer_YP_sub2_id=offer_YP_sub2.id ")

        Dim offer_YP_sub3 As DataTable = Me.ExecuteQuery(selectText.ToString())
        For Each row As DataRow In offer_YP_sub3.Rows
            Dim sub3_item As New DataStructuresCS.ClassifierSub3(row(0), offer_YP_sub1_list(row(8)).Prop_Sub2(row(7)), True)

            If IsSee(row(1)) Then
                sub3_item.Prop_SeeToo(New TripleKey(Of Integer)(0, 0, 0)) = sub3_item
            End If

            sub3_item.Prop_Text(En_InterfaceLanguages.ARM) = RemoveSee(RemoveSeeToo(row(1)))
            sub3_item.Prop_Text(En_InterfaceLanguages.RUS) = RemoveSee(RemoveSeeToo(row(2)))
            sub3_item.Prop_Text(En_InterfaceLanguages.ENG) = RemoveSee(RemoveSeeToo(row(3)))

            sub3_item.Prop_Ordering(En_InterfaceLanguages.ARM) = row(4)
            sub3_item.Prop_Ordering(En_InterfaceLanguages.RUS) = row(5)
            sub3_item.Prop_Ordering(En_InterfaceLanguages.ENG) = row(6)

            sub3_item.Prop_Sort(En_InterfaceLanguages.ARM) = row(4)
            sub3_item.Prop_Sort(En_InterfaceLanguages.RUS) = row(5)
            sub3_item.Prop_Sort(En_InterfaceLanguages.ENG) = row(6)

            offer_YP_sub1_list(row(8)).Prop_Sub2(row(7)).Prop_Sub3.Add(row(0), sub3_item)
        Next


        selectText = New StringBuilder()
        ' The inner query groups by firm and sub1, so a firm appears once per sub1 however many
        ' offers it has below it. For example, a firm with offers in three sub3 items under one
        ' sub1 adds 1 to that sub1's count, not 3.
        selectText.Append(" SELECT count(offers_yp.firm_main_id) , offer_yp_sub1.id FROM ( ")
        selectText.Append(" SELECT offers_yp.firm_main_id, offer_yp_sub1.id FROM offers_yp, offer_yp_sub3, offer_yp_sub2, offer_yp_sub1 ")
        selectText.Append(" WHERE offer_yp_sub3.id = offers_yp.offer_yp_sub3_id AND offer_yp_sub3.offer_yp_sub2_id = offer_yp_sub2.id AND offer_yp_sub2.offer_yp_sub1_id = offer_yp_sub1.id ")
        selectText.Append(" GROUP BY offers_yp.firm_main_id, offer_yp_sub1.id) GROUP BY offer_yp_sub1.id ")

        Dim orgs As DataTable = Me.ExecuteQuery(selectText.ToString())
        For Each row As DataRow In orgs.Rows
            Dim offer_YP_sub1_id As Integer = row(1)
            ' Rows whose ids are not in the tree are skipped, and nodes with no offers are left
            ' untouched by this loop.
            If offer_YP_sub1_list.ContainsKey(offer_YP_sub1_id) Then
                offer_YP_sub1_list(offer_YP_sub1_id).Prop_FirmCount = row(0)
            End If
        Next

        selectText = New StringBuilder()
        ' This query does the same as the sub1 count but at sub2 level: the inner grouping by
        ' sub1, sub2 and firm makes each firm count once per sub2.
        selectText.Append(" SELECT count(offers_yp.firm_main_id) , offer_yp_sub1.id, offer_yp_sub2.id FROM ( ")
        selectText.Append(" SELECT offers_yp.firm_main_id, offer_yp_sub1.id, offer_yp_sub2.id FROM offers_yp, offer_yp_sub3, offer_yp_sub2, offer_yp_sub1 ")
        selectText.Append(" WHERE offer_yp_sub3.id = offers_yp.offer_yp_sub3_id AND offer_yp_sub3.offer_yp_sub2_id = offer_yp_sub2.id AND offer_yp_sub2.offer_yp_sub1_id = offer_yp_sub1.id ")
        selectText.Append(" GROUP BY offer_yp_sub1.id, offer_yp_sub2.id, offers_yp.firm_main_id) GROUP BY offer_yp_sub1.id, offer_yp_sub2.id ")

        orgs = Me.ExecuteQuery(selectText.ToString())

        For Each row As DataRow In orgs.Rows
            Dim offer_YP_sub1_id As Integer = row(1)
            Dim offer_YP_sub2_id As Integer = row(2)
            If offer_YP_sub1_list.ContainsKey(offer_YP_sub1_id) AndAlso _
               offer_YP_sub1_list(offer_YP_sub1_id).Prop_Sub2.ContainsKey(offer_YP_sub2_id) Then

                offer_YP_sub1_list(offer_YP_sub1_id).Prop_Sub2(offer_YP_sub2_id).Prop_FirmCount = row(0)
            End If
        Next

        selectText = New StringBuilder()
        ' At sub3 level there is no inner grouping by firm; the query counts offers_yp rows for
        ' each sub3 directly.
        selectText.Append(" SELECT COUNT(offers_yp.firm_main_id), offer_yp_sub1.id, offer_yp_sub2.id, offer_yp_sub3.id ")
        selectText.Append(" FROM offers_yp, offer_yp_sub3, offer_yp_sub2, offer_yp_sub1 ")
        selectText.Append(" WHERE offer_yp_sub3.id = offers_yp.offer_yp_sub3_id AND ")
        selectText.Append(" offer_yp_sub3.offer_yp_sub2_id = offer_yp_sub2.id AND ")
        selectText.Append(" offer_yp_sub2.offer_yp_sub1_id = offer_yp_sub1.id ")
        selectText.Append(" GROUP BY offer_yp_sub1.id, offer_yp_sub2.id, offer_yp_sub3.id ")

        orgs = Me.ExecuteQuery(selectText.ToString())
        For Each row As DataRow In orgs.Rows
            Dim offer_YP_sub1_id As Integer = row(1)
            Dim offer_YP_sub2_id As Integer = row(2)
            Dim offer_YP_sub3_id As Integer = row(3)
            If offer_YP_sub1_list.ContainsKey(offer_YP_sub1_id) AndAlso _
               offer_YP_sub1_list(offer_YP_sub1_id).Prop_Sub2.ContainsKey(offer_YP_sub2_id) AndAlso _
               offer_YP_sub1_list(offer_YP_sub1_id).Prop_Sub2(offer_YP_sub2_id).Prop_Sub3.ContainsKey(offer_YP_sub3_id) Then

                offer_YP_sub1_list(offer_YP_sub1_id).Prop_Sub2(offer_YP_sub2_id).Prop_Sub3(offer_YP_sub3_id).Prop_FirmCount = row(0)
            End If
        Next
        Return offer_YP_sub1_list
    End Function
    ''' <summary>
    ''' Each trade mark gets its country object from m_Countries by country_id, so the country table
    ''' must be loaded first, and an unknown country_id throws. Sort keys are the three names passed
    ''' through SweepCharacters.
    ''' </summary>
    Private Function GetTradeMarks() As Dictionary(Of Integer, TradeMark)

        Dim tradeMarksList As New Dictionary(Of Integer, TradeMark)

        Dim selectText As New StringBuilder()
        selectText.Append(" SELECT id, nameA, nameR, nameE, name_main_lang, country_id ")
        selectText.Append(" FROM trade_marks ")

        Dim TradeMarks As DataTable = Me.ExecuteQuery(selectText.ToString())

        For Each row As DataRow In TradeMarks.Rows

            Dim id As Integer = row(0)
            tradeMarksList.Add(id, New TradeMark(id, m_Countries(row(5)), True))
            tradeMarksList(id).Prop_Text(En_InterfaceLanguages.ARM) = row(1)
            tradeMarksList(id).Prop_Text(En_InterfaceLanguages.RUS) = row(2)
            tradeMarksList(id).Prop_Text(En_InterfaceLanguages.ENG) = row(3)

            tradeMarksList(id).Prop_Sort(En_InterfaceLanguages.ARM) = DataStructuresCS.Organization.SweepCharacters(row(1))
            tradeMarksList(id).Prop_Sort(En_InterfaceLanguages.RUS) = DataStructuresCS.Organization.SweepCharacters(row(2))
            tradeMarksList(id).Prop_Sort(En_InterfaceLanguages.ENG) = DataStructuresCS.Organization.SweepCharacters(row(3))

            ' GetFillingTradeMarks compares this main-language name with the display-language text
            ' to decide whether to show it in brackets.
            tradeMarksList(id).Prop_NameMainLang = row(4)
        Next
        Return tradeMarksList
    End Function
    ''' <summary>
    ''' The order of calls matters: m_Countries is filled before GetTradeMarks, which looks
    ''' countries up in it.
    ''' </summary>
    Private Sub GetStaticInfo()

        m_Address_Names = GetMultilanguageTexts("address_name", False)
        m_PhoneTypes = GetMultilanguageTexts("communication_type", False)
        m_Address_Notes = GetMultilanguageTexts("address_notes", False)

        m_Countries = GetMultilanguageTexts("country", True)
        m_Districts = GetMultilanguageTexts("district", True)
        m_Marzes = GetMultilanguageTexts("marz", True)
        m_Towns = GetMultilanguageTexts("town", True)
        m_Communities = GetMultilanguageTexts("community", True)
        m_Streets = GetMultilanguageTexts("street", True)
        m_Old_Street = GetMultilanguageTexts("street_old", True)
        m_Houses = GetMultilanguageTexts("house", True)
        m_Flats = GetMultilanguageTexts("flat", False)

        m_Jobs = GetMultilanguageTexts("job", False)
        m_LegalForms = GetMultilanguageTexts("legal_form", False)
        m_HeadOrgs = GetMultilanguageTexts("head_org", False)
        m_PropertyForms = GetMultilanguageTexts("property_form", False)
        m_GeneralActivity = GetMultilanguageTexts("general_activity", False)
        ' An entry with id 0 is added after loading; Add throws if the general_activity table
        ' already contains id 0.
        m_GeneralActivity.Add(0, New DataStructuresCS.MultiLanguageText(0, True))
        m_TradeMarkTypes = GetMultilanguageTexts("trade_marks_type", False)
        m_WorkerNumbers = GetMultilanguageTexts("workers_count", False)

        m_OfferBD = GetOfferBD()
        m_OfferYP = GetOfferYP()
        ' The "bd" and "YP" arguments choose which classifier's see-too links are loaded for the
        ' second and third levels.
        m_SeeToo2BD = GetSeeToo2("bd")
        m_SeeToo3BD = GetSeeToo3("bd")
        m_SeeToo2YP = GetSeeToo2("YP")
        m_SeeToo3YP = GetSeeToo3("YP")
        m_TradeMarks = GetTradeMarks()

        GetAllAddresses()
    End Sub


    ''' <summary>
    ''' Builds a space-separated list of day names in m_OrgInfoDisplayingLan, in the order the
    ''' dictionary yields its keys. Working days add the translated name, semi-working days add the
    ''' name followed by the translated "Semi-working" in parentheses, and NotWorking and None add
    ''' nothing. For example, Monday Working and Tuesday SemiWorking give "Monday
    ''' Tuesday(Semi-working)" before translation. Trim removes the trailing space.
    ''' </summary>
    Private Function WorkingDaysToString(ByVal i_WorkingDays As WorkingDays) As String


        Dim sb As New StringBuilder()
        For Each dayNumber As En_WeekDays In i_WorkingDays.Prop_WorkingDays.Keys

            Select Case i_WorkingDays.Prop_WorkingDays(dayNumber)
                Case En_WorkingDayStatus.NotWorking
                    sb.Append("")
                Case En_WorkingDayStatus.None
                    sb.Append("")
                Case En_WorkingDayStatus.SemiWorking
                    sb.Append(Ch.g_Translator.TranslateString(dayNumber.ToString(), m_OrgInfoDisplayingLan)).Append("(").Append(Ch.g_Translator.TranslateString("Semi-working", m_OrgInfoDisplayingLan)).Append(") ")
                Case En_WorkingDayStatus.Working
                    sb.Append(Ch.g_Translator.TranslateString(dayNumber.ToString(), m_OrgInfoDisplayingLan)).Append(" ")
            End Select

        Next

        Return sb.ToString().Trim()


    End Function

    ''' <summary>
    ''' Returns the first element the enumeration yields, or the default of T for an empty sequence:
    ''' Nothing for reference types and values such as 0 for numeric types.
    ''' </summary>
    Private Function GetFirst(Of T)(ByVal values As IEnumerable(Of T)) As T
        Dim first As T = Nothing
        For Each value As T In values
            first = value
            Exit For
        Next
        Return first
    End Function

    ''' <summary>
    ''' These methods read lists prepared by GetSearchCharacteristics and by the class's other
    ''' loaders.
    ''' </summary>
    Private Sub FillSearchCharacteristics()
        FillTradeMarks()
        FillYearEstablished()
        FillLegalForm()
        FillWorkersCount()
        FillPrivacyForm()
        FillAddresses()
        FillCountry()
    End Sub

    Private Sub GetSearchCharacteristics()
        GetFillingTradeMarks()
        GetFillingYearEstablished()
        GetFillingAddresses()
    End Sub

    ''' <summary>
    ''' DataSource is cleared before it is assigned so that binding the same list instance again
    ''' makes the control rebuild its items. OtherSource is a parallel array holding, in the same
    ''' order as the items, each mark's Armenian, English and Russian names joined by hyphens. The
    ''' "&lt;any&gt;" entry at index 0 carries a real trade mark id, so its OtherSource text is that
    ''' mark's names.
    ''' </summary>
    Private Sub FillTradeMarks()
        ComboBox_TradeMark.DataSource = Nothing
        ComboBox_TradeMark.DataSource = m_FillTradeMark

        Dim otherSource As New List(Of String)
        For Each item As ID_Name In m_FillTradeMark
            Dim mark As TradeMark = m_TradeMarks(item.Prop_ID)
            otherSource.Add(String.Format("{0}-{1}-{2}", mark.Prop_Text(En_InterfaceLanguages.ARM), mark.Prop_Text(En_InterfaceLanguages.ENG), mark.Prop_Text(En_InterfaceLanguages.RUS)))
        Next
        ComboBox_TradeMark.OtherSource = otherSource.ToArray()

        If ComboBox_TradeMark.Items.Count > 0 Then
            ComboBox_TradeMark.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The "&lt;any&gt;" country with id -1 is inserted into a copy of m_FillCountry, so the shared
    ''' list stays unchanged. The empty list assigned first forces the control to rebind.
    ''' </summary>
    Private Sub FillCountry()
        ComboBox_Country.DataSource = New List(Of Country)
        Dim countries As New List(Of GeoInfo)(m_FillCountry)
        countries.Insert(0, New Country(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))
        ComboBox_Country.DataSource = countries
        ComboBox_Country.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Display name example: text «Alfa», main-language name "Alpha" and an empty country give
    ''' "Alfa (Alpha, )", which the ", )" replacement turns into "Alfa (Alpha)". With no
    ''' main-language name shown and no country, the text becomes "Alfa ()", and the "()"
    ''' replacement leaves "Alfa " with its trailing space.
    ''' </summary>
    Private Sub GetFillingTradeMarks()
        m_FillTradeMark.Clear()

        For Each id As Integer In m_TradeMarks.Keys
            Dim displayName As String = m_TradeMarks(id).Prop_Text(m_CurrentDisplayLang).Replace("«", "").Replace("»", "").Replace("""", "")
            displayName &= " ("
            ' The comparison uses the display text before the guillemets and double quotes were
            ' removed.
            If m_TradeMarks(id).Prop_NameMainLang <> m_TradeMarks(id).Prop_Text(m_CurrentDisplayLang) Then
                displayName = displayName & m_TradeMarks(id).Prop_NameMainLang & ", "
            End If
            If m_TradeMarks(id).Prop_Country.Prop_Text(m_CurrentDisplayLang) <> "" Then
                displayName &= m_TradeMarks(id).Prop_Country.Prop_Text(m_CurrentDisplayLang)
            End If
            displayName &= ")"
            displayName = displayName.Replace(", )", ")")
            displayName = displayName.Replace("()", "")
            m_FillTradeMark.Add(New ID_Name(id, displayName))
        Next

        ' The first entry in key enumeration order is taken out, and its id is reused for the
        ' translated "<any>" entry placed on top. The remaining entries are sorted by ID_Name's
        ' own comparison.
        If m_FillTradeMark.Count > 0 Then
            Dim first As ID_Name = m_FillTradeMark(0)
            m_FillTradeMark.RemoveAt(0)
            m_FillTradeMark.Sort()
            m_FillTradeMark.Insert(0, New ID_Name(first.Prop_ID, Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang)))
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is "&lt;any&gt;", followed by every year from min to max inclusive. For example,
    ''' bounds 1990 and 1992 give 4 items in each box. If min is greater than max, only
    ''' "&lt;any&gt;" is added.
    ''' </summary>
    Private Sub FillYearEstablished()
        ComboBox_YearEstFrom.Items.Clear()
        ComboBox_YearEstTo.Items.Clear()

        ComboBox_YearEstFrom.Items.Add(Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang))
        ComboBox_YearEstTo.Items.Add(Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang))

        For year As Integer = m_EstablYearMin To m_EstablYearMax
            ComboBox_YearEstFrom.Items.Add(year)
            ComboBox_YearEstTo.Items.Add(year)
        Next

        If ComboBox_YearEstFrom.Items.Count > 0 Then
            ComboBox_YearEstFrom.SelectedIndex = 0
        End If
        If ComboBox_YearEstTo.Items.Count > 0 Then
            ComboBox_YearEstTo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The database is queried only while either bound is still 0, so after one successful call the
    ''' range is cached. Checking only the MIN column for null is enough, because MAX is null
    ''' exactly when MIN is. If no firm has a positive year, the range falls back to 1900 through
    ''' the current year.
    ''' </summary>
    Private Sub GetFillingYearEstablished()
        If m_EstablYearMin = 0 OrElse m_EstablYearMax = 0 Then
            Dim selectText As String = "SELECT MIN(year_estable), MAX(year_estable) FROM firm_main WHERE firm_main.year_estable>0"
            Dim years As DataTable = Me.ExecuteQuery(selectText)
            If years.Rows.Count > 0 AndAlso Not years.Rows(0).IsNull(0) Then
                m_EstablYearMin = CInt(years.Rows(0)(0))
                m_EstablYearMax = CInt(years.Rows(0)(1))
                Return
            End If
            m_EstablYearMin = 1900
            m_EstablYearMax = Now.Year
        End If
    End Sub

    ''' <summary>
    ''' This overload fills the same items but selects nothing. Afterwards it detaches both
    ''' SelectedIndexChanged handlers, which stay detached until some other code adds them again.
    ''' </summary>
    Private Sub FillYearEstablished(ByVal i_Full As Boolean)
        ComboBox_YearEstFrom.Items.Clear()
        ComboBox_YearEstTo.Items.Clear()

        ComboBox_YearEstFrom.Items.Add(Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang))
        ComboBox_YearEstTo.Items.Add(Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang))

        For year As Integer = m_EstablYearMin To m_EstablYearMax
            ComboBox_YearEstFrom.Items.Add(year)
            ComboBox_YearEstTo.Items.Add(year)
        Next

        RemoveHandler ComboBox_YearEstTo.SelectedIndexChanged, AddressOf ComboBox_YearEstTo_SelectedIndexChanged
        RemoveHandler ComboBox_YearEstFrom.SelectedIndexChanged, AddressOf ComboBox_YearEstFrom_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' A legal form with empty text in the current language is shown as the translated
    ''' "&lt;any&gt;". The list is sorted by ID_Name's comparison before binding, so the entry
    ''' selected at index 0 is the first one after sorting.
    ''' </summary>
    Private Sub FillLegalForm()
        ComboBox_LegalForm.Items.Clear()

        Dim item As ID_Name
        Dim legalForms As New List(Of ID_Name)
        For Each id As Integer In m_LegalForms.Keys
            If m_LegalForms(id).Prop_Text(m_CurrentDisplayLang) <> "" Then
                item = New ID_Name(id, m_LegalForms(id).Prop_Text(m_CurrentDisplayLang))
            Else
                item = New ID_Name(id, Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang))
            End If
            legalForms.Add(item)
        Next
        legalForms.Sort()

        ComboBox_LegalForm.Items.AddRange(legalForms.ToArray())
        If ComboBox_LegalForm.Items.Count > 0 Then
            ComboBox_LegalForm.SelectedIndex = 0
        End If
    End Sub

End Class
