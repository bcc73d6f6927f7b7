' Builds and runs an SQL search for firms from the search form's filter controls, and shows the
' matches in the result grid. Most filters add a LEFT JOIN to one FROM builder and a condition to
' a WHERE builder, and the two are joined into one grouped query at the end. Offer and
' working-hour filters run their own queries first and collect firm ids in dictionaries, which are
' then intersected with the main result in memory. A local flag stays True until some filter is
' applied, and the main query runs only once it has been cleared. The results are filled into
' m_Organisations, sorted through the shared Organization sort settings and bound to
' DataGridView_SearchResult.
Imports DataStructuresCS
Imports SmartTranslateForm

Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

#Region " Functions"


#Region " Search "

    ''' <summary>
    ''' Rebuilds m_Organisations from scratch on each call, so a search with no active filter leaves
    ''' the grid empty rather than listing every firm.
    ''' </summary>
    Private Sub SearchFirms()
        'list of info for display in the listview
        m_Organisations.Clear()

        ' The SELECT list, FROM clause and WHERE clause are built separately, because the FROM
        ' clause must grow at both ends as joins are added while conditions only append.
        Dim sw_SQL_Command As New System.Text.StringBuilder
        Dim sw_SQL_Condition As New System.Text.StringBuilder
        Dim sw_SQL_FROM As New System.Text.StringBuilder

        ' Every filter that applies clears this flag; if it is still True at the end, the main
        ' query is skipped and an empty table is bound.
        Dim this_region_searching As Boolean = True
        sw_SQL_Command.Append(" SELECT firm_main.id, " & _
                              "firm_main.company_nameA, " & _
                              "firm_main.company_nameR, " & _
                              "firm_main.company_nameE, " & _
                              "firm_main.ratingA, " & _
                              "firm_main.ratingR, " & _
                              "firm_main.ratingE, " & _
                              "firm_main.privileged, " & _
                              "firm_main.sortA, " & _
                              "firm_main.sortR, " & _
                              "firm_main.sortE, " & _
                              "firm_main.status  ")
        sw_SQL_FROM.Append(" firm_main")
        ' The always-true id condition lets every later filter start with " AND " without tracking
        ' whether it is the first.
        sw_SQL_Condition.AppendLine(" WHERE firm_main.id >= 0 ")

        'file from offers_bd
        Dim firms_offers_bd As Dictionary(Of Integer, Integer) = Nothing
        ' When not all offers are selected, firm ids from both offer tables are gathered into
        ' firms_offers_bd, which is used as a set (values are always 0); a firm passes if either
        ' table links it to a chosen offer.
        If Not m_SelectedOffersALL Then
            firms_offers_bd = New Dictionary(Of Integer, Integer)
            Dim sw_offers_bd As New System.Text.StringBuilder
            Dim DataTable_offers_bd As DataTable
            ' For selected ids 12 and 40 this yields "... IN(" followed by a newline and "12,
            ' 40)"; the separator is skipped after the last item.
            sw_offers_bd.AppendLine(" SELECT offers_bd.firm_main_id FROM offers_bd WHERE offers_bd.offer_bd_sub3_id IN(")
            If m_SelectedOffersBD.Count > 0 Then
                For k As Integer = 0 To m_SelectedOffersBD.Count - 1
                    sw_offers_bd.Append(m_SelectedOffersBD(k))
                    If Not k = m_SelectedOffersBD.Count - 1 Then
                        sw_offers_bd.Append(", ")
                    End If
                Next
                sw_offers_bd.Append(")")
            Else
                ' An empty selection still closes the IN list with a single literal value, so the
                ' query text stays well formed.
                sw_offers_bd.Append("-1)")
            End If
            DataTable_offers_bd = ExecuteQuery(sw_offers_bd.ToString())
            For Each dr As DataRow In DataTable_offers_bd.Rows
                ' The flag is cleared only when a row comes back, so an offer query with no
                ' matches does not by itself count as an active filter.
                this_region_searching = False
                If Not firms_offers_bd.ContainsKey(CType(dr(0), Integer)) Then
                    firms_offers_bd.Add(CType(dr(0), Integer), 0)
                End If
            Next
            '----

            '----offers_yp
            sw_offers_bd = New System.Text.StringBuilder
            sw_offers_bd.AppendLine(" SELECT offers_yp.firm_main_id FROM offers_yp WHERE offers_yp.offer_yp_sub3_id IN(")
            If m_SelectedOffersYP.Count > 0 Then
                For k As Integer = 0 To m_SelectedOffersYP.Count - 1
                    sw_offers_bd.Append(m_SelectedOffersYP(k))
                    If Not k = m_SelectedOffersYP.Count - 1 Then
                        sw_offers_bd.Append(", ")
                    End If
                Next
                sw_offers_bd.Append(")")
            Else
                ' The offers_yp query fills the same dictionary, so the two offer lists combine as
                ' a union.
                sw_offers_bd.Append("0)")
            End If
            DataTable_offers_bd = Nothing
            DataTable_offers_bd = ExecuteQuery(sw_offers_bd.ToString())
            For Each dr As DataRow In DataTable_offers_bd.Rows
                this_region_searching = False
                If Not firms_offers_bd.ContainsKey(CType(dr(0), Integer)) Then
                    firms_offers_bd.Add(CType(dr(0), Integer), 0)
                End If
            Next
        End If

        'Year from
        If Me.ComboBox_YearEstFrom.SelectedIndex > 0 Then
            ' Index 0 in these combo boxes is the "no choice" entry, so only a real selection adds
            ' a condition.
            this_region_searching = False
            sw_SQL_Condition.AppendLine(" AND firm_main.year_estable >= ").Append(CType(Me.ComboBox_YearEstFrom.SelectedItem, Integer))
        End If

        'Year to
        If Me.ComboBox_YearEstTo.SelectedIndex > 0 Then
            this_region_searching = False
            sw_SQL_Condition.AppendLine(" AND firm_main.year_estable <= ").Append(CType(Me.ComboBox_YearEstTo.SelectedItem, Integer))
            ' An upper bound also drops firms whose founding year is stored as 0, which would
            ' otherwise satisfy any "<=" test.
            sw_SQL_Condition.AppendLine(" AND firm_main.year_estable <> 0 ")
        End If
        Dim _Operator As String
        Dim _arr As String()
        Dim _CurrentString As String
        'Name
        If Me.TextBox_CompanyName.Text.Trim <> "" AndAlso Me.TextBox_CompanyName.Text <> Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang) Then
            this_region_searching = False
            ' Each join puts "(" at the front and closes with ")" after its ON clause, so after
            ' these two steps FROM reads "((firm_main LEFT JOIN legal_form ON ...) LEFT JOIN
            ' head_org ON ...)", the nesting this SQL dialect needs when it chains joins.
            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN legal_form ON firm_main.legal_form_id=legal_form.id) ")

            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN head_org ON firm_main.head_org_id=head_org.id) ")


            ' Each word of the name becomes its own AND group, so "Alpha Beta" needs both words to
            ' appear somewhere, each one in any of the three language versions.
            _arr = Me.TextBox_CompanyName.Text.Split(New String() {" "}, System.StringSplitOptions.RemoveEmptyEntries)
            _Operator = " AND "
            For Each _CurrentString In _arr
                ' In each language the firm name, head organisation text and legal form text are
                ' joined with & and spaces, so a word can match in any of the three parts.
                sw_SQL_Condition.Append(_Operator).Append(" (" & "firm_main.company_nameA")
                sw_SQL_Condition.Append(" & ' ' & ").Append("head_org.textA")
                sw_SQL_Condition.Append(" & ' ' & ").Append("legal_form.textA")
                ' SQLTextFilter is applied to every user word before it is placed inside the
                ' quoted LIKE pattern.
                sw_SQL_Condition.Append(" LIKE '%").Append(SQLTextFilter(_CurrentString)).Append("%' ")

                sw_SQL_Condition.Append(" OR firm_main.company_nameR")
                sw_SQL_Condition.Append(" & ' ' & ").Append("head_org.textR")
                sw_SQL_Condition.Append(" & ' ' & ").Append("legal_form.textR")
                sw_SQL_Condition.Append(" LIKE '%").Append(SQLTextFilter(_CurrentString)).Append("%' ")

                sw_SQL_Condition.Append(" OR firm_main.company_nameE")
                sw_SQL_Condition.Append(" & ' ' & ").Append("head_org.textE")
                sw_SQL_Condition.Append(" & ' ' & ").Append("legal_form.textE")
                sw_SQL_Condition.Append(" LIKE '%").Append(SQLTextFilter(_CurrentString)).Append("%') ")
            Next
            sw_SQL_Condition.Append(" ")
        End If


        'Importer
        If CheckBox_Importers.Checked Then
            this_region_searching = False
            sw_SQL_Condition.AppendLine(" AND firm_main.importer = TRUE")
        End If

        'Exporter
        If CheckBox_Exporters.Checked Then
            this_region_searching = False
            sw_SQL_Condition.AppendLine(" AND firm_main.exporter = TRUE")
        End If

        'TradeMark
        If ComboBox_TradeMark.SelectedIndex > 0 Then
            this_region_searching = False
            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN firm_mark ON firm_main.id = firm_mark.firm_main_id) ")
            ' m_FillTradeMark is indexed by the combo's SelectedIndex, so that list must stay in
            ' step with the combo items, placeholder at index 0 included.
            sw_SQL_Condition.AppendLine(" AND firm_mark.trade_marks_id = ").Append(Me.m_FillTradeMark.Item(ComboBox_TradeMark.SelectedIndex).Prop_ID)
        End If


        ' The address table is joined once if any of the seven address combos has a choice, and
        ' each chosen level then adds its own condition.
        If Me.ComboBox_Country.SelectedIndex > 0 OrElse Me.ComboBox_Marz.SelectedIndex > 0 OrElse Me.ComboBox_Town.SelectedIndex > 0 _
           OrElse Me.ComboBox_Street.SelectedIndex > 0 OrElse Me.ComboBox_Community.SelectedIndex > 0 OrElse Me.ComboBox_House.SelectedIndex > 0 OrElse Me.ComboBox_District.SelectedIndex > 0 Then
            this_region_searching = False
            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN address ON firm_main.id = address.firm_main_id) ")
        End If

        If Me.ComboBox_Country.SelectedIndex > 0 Then
            sw_SQL_Condition.Append(" AND " & "address.country_id = ").Append(CType(ComboBox_Country.SelectedItem, GeoInfo).ID)
        End If

        If Me.ComboBox_Marz.SelectedIndex > 0 Then
            sw_SQL_Condition.Append(" AND " & "address.marz_id = ").Append(CType(Me.ComboBox_Marz.SelectedItem, GeoInfo).ID)
        End If
        If Me.ComboBox_Town.SelectedIndex > 0 Then
            sw_SQL_Condition.Append(" AND " & "address.town_id = ").Append(CType(Me.ComboBox_Town.SelectedItem, GeoInfo).ID)
        End If

        If Me.ComboBox_District.SelectedIndex > 0 Then
            sw_SQL_Condition.Append(" AND " & "address.district_id = ").Append(CType(Me.ComboBox_District.SelectedItem, GeoInfo).ID)
        End If

        If Me.ComboBox_Community.SelectedIndex > 0 Then
            sw_SQL_Condition.Append(" AND " & "address.community_id = ").Append(CType(Me.ComboBox_Community.SelectedItem, GeoInfo).ID)
        End If
        If Me.ComboBox_Street.SelectedIndex > 0 Then
            sw_SQL_Condition.Append(" AND " & "address.street_id = ").Append(CType(Me.ComboBox_Street.SelectedItem, GeoInfo).ID)
        End If

        If Me.ComboBox_House.SelectedIndex > 0 Then
            sw_SQL_Condition.Append(" AND " & "address.house_id IN (")
            ' A house entry can stand for several ids; for ids 5 and 9 the condition becomes
            ' "address.house_id IN (5,9)".
            sw_SQL_Condition.Append(String.Join(",", CType(Me.ComboBox_House.SelectedItem, GeoInfo).IDs.ConvertAll(Of String)(AddressOf IntToStr).ToArray()))
            sw_SQL_Condition.Append(")")
        End If

        '----------------------------Working days-------------------------------------------------------------
        Dim _CurTime As DateTime = DateTime.MinValue
        ' firms_workHour stays Nothing unless an hour filter is used; Nothing means the hour check
        ' is skipped when the results are filtered.
        Dim firms_workHour As Dictionary(Of Integer, Integer) = Nothing
        Dim sw_working_days_1 As New System.Text.StringBuilder(" SELECT firm_main.id FROM firm_main INNER JOIN working_days ON " & _
                                                               "firm_main.id = working_days.RegNo " & _
                                                               "WHERE ")
        ' Hours can be stored on working_days or on personal_phone, so two queries are prepared;
        ' the second lists its tables with a comma and gets its join condition appended later.
        Dim sw_working_days_2 As New System.Text.StringBuilder(" SELECT firm_main.id FROM firm_main, personal_phone WHERE ")
        Dim dt_working_days As DataTable = Nothing
        ' Around the clock matches records whose start and end are both the time of day of
        ' DateTime.MinValue (midnight), formatted by cnst_TIME_FORMAT with ":00" added.
        If CheckBox_AroundClock.Checked Then
            sw_working_days_1.AppendFormat(" working_days.WorkStart = #{0}:00#" & _
                                         " AND working_days.WorkEnd = #{0}:00#", _CurTime.ToString(Me.cnst_TIME_FORMAT))
            sw_working_days_2.AppendFormat(" personal_phone.workhour_start = #{0}:00#" & _
                                         " AND personal_phone.workhour_end = #{0}:00#", _CurTime.ToString(Me.cnst_TIME_FORMAT))

        ElseIf Me.ComboBox_WorkHourFrom.SelectedIndex > 0 AndAlso Me.ComboBox_WorkHourTo.SelectedIndex > 0 Then
            ' The items are compared as text; with From 22:00 and To 06:00, From sorts later, so
            ' the span is treated as crossing midnight: start no later than From, end no earlier
            ' than To, and start at or after end.
            If Me.ComboBox_WorkHourFrom.SelectedItem.ToString() > Me.ComboBox_WorkHourTo.SelectedItem.ToString() Then
                sw_working_days_1.AppendFormat(" working_days.WorkStart <= #{0}:00# ", Me.ComboBox_WorkHourFrom.SelectedItem.ToString())
                sw_working_days_1.AppendFormat(" AND working_days.WorkStart >= working_days.WorkEnd ")
                sw_working_days_1.AppendFormat(" AND working_days.WorkEnd >= #{0}:00#", Me.ComboBox_WorkHourTo.SelectedItem.ToString())

                sw_working_days_2.AppendFormat(" personal_phone.workhour_start <= #{0}:00# ", Me.ComboBox_WorkHourFrom.SelectedItem.ToString())
                sw_working_days_2.AppendFormat(" AND personal_phone.workhour_start >= personal_phone.workhour_end ")
                sw_working_days_2.AppendFormat(" AND personal_phone.workhour_end >= #{0}:00#", Me.ComboBox_WorkHourTo.SelectedItem.ToString())
            Else
                ' For an ordinary span such as From 09:00 and To 18:00 the firm must open by From
                ' and close no earlier than To.
                sw_working_days_1.AppendFormat(" working_days.WorkStart <= #{0}:00# ", Me.ComboBox_WorkHourFrom.SelectedItem.ToString())
                sw_working_days_1.AppendFormat(" AND working_days.WorkEnd >= #{0}:00#", Me.ComboBox_WorkHourTo.SelectedItem.ToString())

                sw_working_days_2.AppendFormat(" personal_phone.workhour_start <= #{0}:00# ", Me.ComboBox_WorkHourFrom.SelectedItem.ToString())
                sw_working_days_2.AppendFormat(" AND personal_phone.workhour_end >= #{0}:00#", Me.ComboBox_WorkHourTo.SelectedItem.ToString())

            End If

        ElseIf Me.ComboBox_WorkHourFrom.SelectedIndex = 0 AndAlso Me.ComboBox_WorkHourTo.SelectedIndex > 0 Then
            ' With only one bound chosen, that same time is used for both ends, so the firm must
            ' be open at that moment.
            sw_working_days_1.AppendFormat(" working_days.WorkStart <= #{0}:00# ", Me.ComboBox_WorkHourTo.SelectedItem.ToString())
            sw_working_days_1.AppendFormat(" AND working_days.WorkEnd >= #{0}:00#", Me.ComboBox_WorkHourTo.SelectedItem.ToString())

            sw_working_days_2.AppendFormat(" personal_phone.workhour_start <= #{0}:00# ", Me.ComboBox_WorkHourTo.SelectedItem.ToString())
            sw_working_days_2.AppendFormat(" AND personal_phone.workhour_end >= #{0}:00#", Me.ComboBox_WorkHourTo.SelectedItem.ToString())

        ElseIf Me.ComboBox_WorkHourFrom.SelectedIndex > 0 AndAlso Me.ComboBox_WorkHourTo.SelectedIndex = 0 Then
            sw_working_days_1.AppendFormat(" working_days.WorkStart <= #{0}:00# ", Me.ComboBox_WorkHourFrom.SelectedItem.ToString())
            sw_working_days_1.AppendFormat(" AND working_days.WorkEnd >= #{0}:00#", Me.ComboBox_WorkHourFrom.SelectedItem.ToString())

            sw_working_days_2.AppendFormat(" personal_phone.workhour_start <= #{0}:00# ", Me.ComboBox_WorkHourFrom.SelectedItem.ToString())
            sw_working_days_2.AppendFormat(" AND personal_phone.workhour_end >= #{0}:00#", Me.ComboBox_WorkHourFrom.SelectedItem.ToString())
        End If
        ' Ids from all four hour queries are merged, and the last two always add firms open around
        ' the clock, so those firms pass any hour filter.
        If Me.ComboBox_WorkHourFrom.SelectedIndex > 0 OrElse Me.ComboBox_WorkHourTo.SelectedIndex > 0 OrElse Me.CheckBox_AroundClock.Checked Then
            this_region_searching = False
            dt_working_days = ExecuteQuery(sw_working_days_1.ToString())
            firms_workHour = New Dictionary(Of Integer, Integer)
            For Each dr As DataRow In dt_working_days.Rows
                If Not firms_workHour.ContainsKey(CType(dr(0), Integer)) Then
                    firms_workHour.Add(CType(dr(0), Integer), 0)
                End If
            Next
            '----------
            sw_working_days_2.AppendFormat(" AND firm_main.id = personal_phone.firm_main_id ")
            ' The join condition appended just before this query turns the comma-listed tables
            ' into a join instead of every firm paired with every phone.
            dt_working_days = ExecuteQuery(sw_working_days_2.ToString())
            For Each dr As DataRow In dt_working_days.Rows
                If Not firms_workHour.ContainsKey(CType(dr(0), Integer)) Then
                    firms_workHour.Add(CType(dr(0), Integer), 0)
                End If
            Next
            '-------
            dt_working_days = ExecuteQuery( _
                String.Format(" SELECT firm_main.id FROM firm_main INNER JOIN working_days ON firm_main.id = working_days.RegNo WHERE working_days.WorkStart = #{0}:00# AND working_days.WorkEnd = #{0}:00#", _
                              _CurTime.ToString(Me.cnst_TIME_FORMAT)))
            For Each dr As DataRow In dt_working_days.Rows
                If Not firms_workHour.ContainsKey(CType(dr(0), Integer)) Then
                    firms_workHour.Add(CType(dr(0), Integer), 0)
                End If
            Next
            '----
            dt_working_days = ExecuteQuery( _
                String.Format(" SELECT firm_main.id FROM firm_main, personal_phone WHERE  personal_phone.workhour_start = #{0}:00#" & _
                              " AND personal_phone.workhour_end = #{0}:00# AND firm_main.id = personal_phone.firm_main_id", _
                              _CurTime.ToString(Me.cnst_TIME_FORMAT)))
            For Each dr As DataRow In dt_working_days.Rows
                If Not firms_workHour.ContainsKey(CType(dr(0), Integer)) Then
                    firms_workHour.Add(CType(dr(0), Integer), 0)
                End If
            Next
        End If

        '----------------------------Working days end  -------------------------------------------------------------

        Dim _FULL_NUMBER As String = Me.TextBox_Phone.Text.Trim().Replace("-", "").Replace("(", "").Replace(")", "").Replace(" ", "").TrimStart("+"c)
        ' After removing dashes, brackets, spaces and a leading "+", a number longer than 8 digits
        ' is split into its first 8 characters and the rest, and zeros are trimmed only from the
        ' front of those first 8.
        Dim _COUNTRY_CODE As String = ""
        Dim _NUMBER As String = _FULL_NUMBER
        ' For example "+00 1234 5678901" becomes "0012345678901" (13 digits); the first 8,
        ' "00123456", trim to "123456", and joined with "78901" the search text is "12345678901".
        If _FULL_NUMBER.Length > 8 Then
            _NUMBER = _FULL_NUMBER.Substring(8)
            _COUNTRY_CODE = _FULL_NUMBER.Substring(0, 8)
        End If


        If _COUNTRY_CODE.Length > 0 Then
            _COUNTRY_CODE = _COUNTRY_CODE.TrimStart("0"c)
        End If
        _FULL_NUMBER = _COUNTRY_CODE & _NUMBER

        ' The placeholder check runs on the cleaned number, not on the raw text box.
        If Not _FULL_NUMBER = "" AndAlso Not _FULL_NUMBER = Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang) Then
            this_region_searching = False
            ' Two joins are added here, so two parentheses open at the front and each join closes
            ' one.
            sw_SQL_FROM.Insert(0, "((")
            sw_SQL_FROM.Append(" LEFT JOIN personal_phone ON firm_main.id = personal_phone.firm_main_id) ")

            sw_SQL_FROM.Append(" LEFT JOIN telephone ON personal_phone.id = telephone.personal_id)")

            ' Short inputs are matched against the number alone, 7 or 8 digits against city code
            ' plus number, and longer ones against country code, city code and number joined
            ' together.
            If _FULL_NUMBER.Length <= 6 Then
                sw_SQL_Condition.Append(" AND telephone.number").Append(" LIKE '%").Append(Me.SQLTextFilter(_FULL_NUMBER)).Append("%'")
            ElseIf _FULL_NUMBER.Length <= 8 Then
                sw_SQL_Condition.Append(" AND telephone.city_code & telephone.number").Append(" LIKE '%").Append(Me.SQLTextFilter(_FULL_NUMBER)).Append("%'")

            Else
                sw_SQL_Condition.Append(" AND telephone.country_code & telephone.city_code & telephone.number").Append(" LIKE '%").Append(Me.SQLTextFilter(_FULL_NUMBER)).Append("%'")
            End If

        End If

        ' company_exec is joined once if either the name or the surname is given; the two
        ' conditions below are then added independently.
        If (Me.TextBox_CompanyExecutiveName.Text.Trim <> "" Or Me.TextBox_CompanyExecutiveSurname.Text.Trim <> "") AndAlso (Me.TextBox_CompanyExecutiveName.Text <> Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang) Or Me.TextBox_CompanyExecutiveSurname.Text <> Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang)) Then
            this_region_searching = False
            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN company_exec ON firm_main.id = company_exec.firm_main_id) ")
        End If
        If Me.TextBox_CompanyExecutiveName.Text.Trim <> "" AndAlso Me.TextBox_CompanyExecutiveName.Text <> Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang) Then
            this_region_searching = False

            ' The name must match at least one language column, and when a surname is also given
            ' both groups must match.
            sw_SQL_Condition.Append(" AND (company_exec.nameA").Append(" LIKE '%").Append(Me.SQLTextFilter(Me.TextBox_CompanyExecutiveName.Text.Trim)).Append("%' ")
            sw_SQL_Condition.Append(" OR company_exec.nameR").Append(" LIKE '%").Append(Me.SQLTextFilter(Me.TextBox_CompanyExecutiveName.Text.Trim)).Append("%' ")
            sw_SQL_Condition.Append(" OR company_exec.nameE").Append(" LIKE '%").Append(Me.SQLTextFilter(Me.TextBox_CompanyExecutiveName.Text.Trim)).Append("%') ")
        End If
        If Me.TextBox_CompanyExecutiveSurname.Text.Trim <> "" AndAlso Me.TextBox_CompanyExecutiveSurname.Text <> Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang) Then
            this_region_searching = False

            sw_SQL_Condition.Append(" AND (company_exec.surnameA").Append(" LIKE '%").Append(Me.SQLTextFilter(Me.TextBox_CompanyExecutiveSurname.Text.Trim)).Append("%' ")
            sw_SQL_Condition.Append(" OR company_exec.surnameR").Append(" LIKE '%").Append(Me.SQLTextFilter(Me.TextBox_CompanyExecutiveSurname.Text.Trim)).Append("%' ")
            sw_SQL_Condition.Append(" OR company_exec.surnameE").Append(" LIKE '%").Append(Me.SQLTextFilter(Me.TextBox_CompanyExecutiveSurname.Text.Trim)).Append("%') ")
        End If

        If Me.ComboBox_PrivacyForm.SelectedIndex > 0 Then
            this_region_searching = False
            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN property_form ON firm_main.property_form_id = property_form.id)")
            ' The condition tests firm_main.property_form_id directly, so it works with or without
            ' the joined table.
            sw_SQL_Condition.AppendLine(" AND " & "firm_main.property_form_id = ").Append(CType(ComboBox_PrivacyForm.SelectedItem, ID_Name).Prop_ID)
        End If

        If Me.ComboBox_LegalForm.SelectedIndex > 0 Then
            this_region_searching = False
            sw_SQL_FROM.Insert(0, "(")
            ' Aliased, because a name search has joined legal_form already.
            sw_SQL_FROM.Append(" LEFT JOIN legal_form AS chosen_legal_form ON firm_main.legal_form_id = chosen_legal_form.id) ")
            sw_SQL_Condition.AppendLine(" AND " & "chosen_legal_form.id = ").Append(CType(Me.ComboBox_LegalForm.SelectedItem, ID_Name).Prop_ID)
        End If

        ' The staff-count filter uses a column of firm_main and needs no join.
        If Me.ComboBox_MembersCount.SelectedIndex > 0 Then
            this_region_searching = False
            sw_SQL_Condition.Append(" AND " & "firm_main.workers_count_id = ").Append(CType(Me.ComboBox_MembersCount.SelectedItem, ID_Name).Prop_ID)
        End If

        ' One join to working_days serves all seven day checkboxes; it is independent of the
        ' working_days joins in the separate hour queries.
        If Me.CheckBox_Mon.Checked Or Me.CheckBox_Tue.Checked Or Me.CheckBox_Wed.Checked Or Me.CheckBox_Thu.Checked Or Me.CheckBox_Fri.Checked Or Me.CheckBox_Sat.Checked Or Me.CheckBox_Sun.Checked Then
            this_region_searching = False
            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN working_days ON firm_main.id = working_days.RegNo) ")
        End If

        ' Each checked day requires that day to be Working or SemiWorking, and several checked
        ' days must all hold.
        If Me.CheckBox_Mon.Checked Then
            sw_SQL_Condition.Append(" AND (working_days.Mon = ").Append(CInt(Utilities.En_WorkingDayStatus.Working))
            sw_SQL_Condition.Append(" OR working_days.Mon = ").Append(CInt(Utilities.En_WorkingDayStatus.SemiWorking)).Append(")")
        End If

        If Me.CheckBox_Tue.Checked Then
            sw_SQL_Condition.Append(" AND (working_days.Tue = ").Append(CInt(Utilities.En_WorkingDayStatus.Working))
            sw_SQL_Condition.Append(" OR working_days.Tue = ").Append(CInt(Utilities.En_WorkingDayStatus.SemiWorking)).Append(")")
        End If

        If Me.CheckBox_Wed.Checked Then
            sw_SQL_Condition.Append(" AND (working_days.Wed = ").Append(CInt(Utilities.En_WorkingDayStatus.Working))
            sw_SQL_Condition.Append(" OR working_days.Wed = ").Append(CInt(Utilities.En_WorkingDayStatus.SemiWorking)).Append(")")
        End If

        If Me.CheckBox_Thu.Checked Then
            sw_SQL_Condition.Append(" AND (working_days.Thu = ").Append(CInt(Utilities.En_WorkingDayStatus.Working))
            sw_SQL_Condition.Append(" OR working_days.Thu = ").Append(CInt(Utilities.En_WorkingDayStatus.SemiWorking)).Append(")")
        End If

        If Me.CheckBox_Fri.Checked Then
            sw_SQL_Condition.Append(" AND (working_days.Fri = ").Append(CInt(Utilities.En_WorkingDayStatus.Working))
            sw_SQL_Condition.Append(" OR working_days.Fri = ").Append(CInt(Utilities.En_WorkingDayStatus.SemiWorking)).Append(")")
        End If

        If Me.CheckBox_Sat.Checked Then
            sw_SQL_Condition.Append(" AND (working_days.Sat = ").Append(CInt(Utilities.En_WorkingDayStatus.Working))
            sw_SQL_Condition.Append(" OR working_days.Sat = ").Append(CInt(Utilities.En_WorkingDayStatus.SemiWorking)).Append(")")
        End If

        If Me.CheckBox_Sun.Checked Then
            sw_SQL_Condition.Append(" AND (working_days.Sun = ").Append(CInt(Utilities.En_WorkingDayStatus.Working))
            sw_SQL_Condition.Append(" OR working_days.Sun = ").Append(CInt(Utilities.En_WorkingDayStatus.SemiWorking)).Append(")")
        End If

        If Me.TextBox_URL.Text.Trim <> "" AndAlso Me.TextBox_URL.Text <> Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang) Then
            this_region_searching = False
            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN  personal_url ON firm_main.id = personal_url.firm_main_id) ")

            sw_SQL_FROM.Insert(0, "(")
            sw_SQL_FROM.Append(" LEFT JOIN  url ON personal_url.id = url.personal_id) ")

            ' A URL matches either the joined url text or firm_main.alter, so firms without a url
            ' row can still match on the alter column.
            sw_SQL_Condition.Append(" AND (url.text").Append(" LIKE '%").Append(Me.SQLTextFilter(Me.TextBox_URL.Text.Trim)).Append("%' OR ")
            sw_SQL_Condition.Append("firm_main.alter").Append(" LIKE '%").Append(Me.SQLTextFilter(Me.TextBox_URL.Text.Trim)).Append("%')")
        End If

        ' The FROM and WHERE parts are joined only here, after every filter has been able to wrap
        ' the FROM clause.
        sw_SQL_Command.Append(" FROM ").Append(sw_SQL_FROM.ToString).Append(sw_SQL_Condition.ToString)
        ' Joins to one-to-many tables such as phones or addresses repeat a firm once per linked
        ' row; grouping by every selected column collapses them, so any column added to the SELECT
        ' must be added here too.
        sw_SQL_Command.Append(" GROUP BY firm_main.id, firm_main.company_nameA, firm_main.company_nameR, firm_main.company_nameE, firm_main.ratingA, firm_main.ratingR, firm_main.ratingE, firm_main.privileged, firm_main.sortA, firm_main.sortR, firm_main.sortE, firm_main.status ")

        Dim dt As New DataTable()
        ' With no filter active the table stays new and empty, so the loop below adds nothing.
        If Not this_region_searching Then
            dt = ExecuteQuery(sw_SQL_Command.ToString())
        End If

        For Each dr As DataRow In dt.Rows
            ' A row is kept only if it passes both id sets; a set left as Nothing means that
            ' filter was not used.
            If firms_offers_bd Is Nothing OrElse firms_offers_bd.ContainsKey(CType(dr(0), Integer)) Then
                If firms_workHour Is Nothing OrElse firms_workHour.ContainsKey(CType(dr(0), Integer)) Then
                    ' Column positions follow the SELECT list: 1–3 names, 4–6 ratings, 8–10 sort
                    ' values and 11 status, so changing that list shifts these indices.
                    Dim _Company As New DataStructuresCS.Organization(CType(dr(0), Integer))

                    ' The A, R and E columns are stored under the arm, rus and eng languages in
                    ' that order.
                    _Company.Prop_OrganizationName.Add(En_InterfaceLanguages.arm, CType(dr(1), String))
                    _Company.Prop_OrganizationName.Add(En_InterfaceLanguages.rus, CType(dr(2), String))
                    _Company.Prop_OrganizationName.Add(En_InterfaceLanguages.eng, CType(dr(3), String))

                    _Company.Prop_RatingA = CInt(dr(4))
                    _Company.Prop_RatingR = CInt(dr(5))
                    _Company.Prop_RatingE = CInt(dr(6))

                    _Company.Prop_Sort.Add(En_InterfaceLanguages.arm, CType(dr(8), String))
                    _Company.Prop_Sort.Add(En_InterfaceLanguages.rus, CType(dr(9), String))
                    _Company.Prop_Sort.Add(En_InterfaceLanguages.eng, CType(dr(10), String))
                    _Company.Prop_Status = CInt(dr(11))

                    m_Organisations.Add(_Company)
                End If
            End If
        Next

        ' Lang and AZSort are set on the Organization type rather than on one instance, and they
        ' are set before the list is sorted.
        Organization.Lang = Me.m_SearchResultLanguage
        ' If neither sort option is chosen, rating order becomes the default.
        If Not Me.RadioButton_ByName.Checked AndAlso Not Me.RadioButton_ByRating.Checked Then
            ' The handler is detached while the radio button is changed in code, so its
            ' CheckedChanged handler does not run during the search, and it is attached again
            ' afterwards.
            RemoveHandler Me.RadioButton_ByRating.CheckedChanged, AddressOf Me.RadioButton_ByRating_CheckedChanged
            Me.RadioButton_ByRating.Checked = True
            Organization.AZSort = En_SortType.BY_JALMENO
            AddHandler Me.RadioButton_ByRating.CheckedChanged, AddressOf Me.RadioButton_ByRating_CheckedChanged
        End If

        ' With AZSort set to NONE the list keeps database row order.
        If Not Organization.AZSort = En_SortType.NONE Then
            Me.m_Organisations.Sort()
        End If

        ' The grid is bound to an array copy, so later changes to m_Organisations show only after
        ' it is bound again.
        Me.DataGridView_SearchResult.DataSource = m_Organisations.ToArray()
        ' The count is also passed through the translator, so digits can be shown in the display
        ' language's form.
        Me.Label_ResultCount.Text = Ch.g_Translator.TranslateString("Found", m_CurrentDisplayLang) & " " & _
                                    Ch.g_Translator.TranslateString(m_Organisations.Count.ToString(), m_CurrentDisplayLang) & " " & _
                                    Ch.g_Translator.TranslateString("organization", m_CurrentDisplayLang)

        ' The result label is reset to a regular-weight copy of its current font after each
        ' search.
        Me.Label_ResultCount.Font = New Font(Me.Label_ResultCount.Font, FontStyle.Regular)
    End Sub

#End Region

#End Region

End Class
