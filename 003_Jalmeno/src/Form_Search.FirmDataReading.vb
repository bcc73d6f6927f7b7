' Loads reference data and per-firm data from the database into the form's in-memory model. That
' data covers an address hierarchy, business classifiers, trade marks, contact persons with their
' numbers, yearly turnover and other communications. Each reader builds a SQL string, runs it
' through ExecuteQuery and reads columns by position. It resolves ids through lookup dictionaries
' such as m_Marzes, m_Jobs, m_PhoneTypes and m_OfferBD, which must already be filled, for example
' from GetMultilanguageTexts. Most per-firm readers clear their target collection first, so
' calling them again replaces the data rather than adding to it. Contact readers chain: GetPhones
' and GetFaxes hand each person to GetPhoneFax, and GetURL and GetMail hand each person to
' GetMailURL.
Imports SmartTranslateForm
Imports DataStructuresCS
Imports System.Text

Partial Public Class Form_Search
    Inherits Form


#Region "Data Members"

#Region "Constants"

#End Region 'Constants

#Region "Dictionaries"

#End Region '    'Dictionaries

#End Region 'Data Members

#Region "Methods"

#Region "Creation / Destroying"


#End Region 'Creation / Destroying

#Region "Helper Methods"

#Region "Member Properties"

#End Region '   Member Properties

#Region "Member Methods"
#Region "Data Reading"

    ''' <summary>
    ''' Builds the address tree in _AllAddresses: Marz, then Town, Community, District, Street and
    ''' House, each level keyed by its id. Each address row walks down the tree and creates only the
    ''' nodes not yet present, so rows that share a prefix reuse the same nodes. The name lookups
    ''' (m_Marzes, m_Towns, m_Communities, m_Districts, m_Streets, m_Houses) must be loaded before
    ''' this runs.
    ''' </summary>
    Private Sub GetAllAddresses()
        Dim sb = New Text.StringBuilder
        sb.Append("SELECT marz_id, town_id, community_id, district_id, street_id, house_id ")
        sb.Append(" FROM Address ")
        ' Only addresses whose country_id matches one of these two constants are read. The
        ' orderingA sort decides the order in which nodes are first inserted.
        sb.AppendFormat(" WHERE country_id = {0} OR country_id = {1} ", ArmeniaID, KarabaxID)
        sb.Append(" ORDER BY orderingA ")
        Dim dt = Me.ExecuteQuery(sb.ToString)


        ' Example: rows (5,12,1,1,30,7) and (5,12,1,1,31,1) share the nodes from Marz 5 down to
        ' District 1. They differ only at the street level, where Street 30 and Street 31 are
        ' added under that district.
        For Each row As DataRow In dt.Rows
            If Not _AllAddresses.ContainsKey(row(0)) Then

                ' The id must exist in the lookup even when it is 1, because the containment check
                ' runs before the id-1 check. A missing id throws, and the nodes already added
                ' from earlier rows stay in the tree.
                If Me.m_Marzes.ContainsKey(row(0)) Then
                    ' Id 1 at any level gets a new "<empty>" text instead of the looked-up name.
                    ' The same rule repeats for every level below.
                    If CInt(row(0)) <> 1 Then
                        _AllAddresses.Add(row(0), New Marz(row(0), Me.m_Marzes(row(0))))
                    Else
                        _AllAddresses.Add(row(0), New Marz(row(0), New MultiLanguageText(1, True, "<empty>")))
                    End If
                Else
                    Throw New Exception("Invalid country id " + row(0).ToString)
                End If
            End If

            ' The node is fetched again from the dictionary so the next level attaches to the
            ' existing instance, whether it was just created or already present.
            Dim cntr As Marz = _AllAddresses(row(0))


            If Not cntr.Town.ContainsKey(row(1)) Then

                If m_Towns.ContainsKey(row(1)) Then
                    If CInt(row(1)) <> 1 Then
                        cntr.Town.Add(row(1), New Town(row(1), Me.m_Towns(row(1))))
                    Else
                        cntr.Town.Add(row(1), New Town(row(1), New MultiLanguageText(1, True, "<empty>")))
                    End If

                Else
                    Throw New Exception("Invalid town id " + row(1).ToString)
                End If
            End If

            Dim tw As Town = cntr.Town(row(1))


            If Not tw.Community.ContainsKey(row(2)) Then

                If m_Communities.ContainsKey(row(2)) Then
                    If CInt(row(2)) <> 1 Then
                        tw.Community.Add(row(2), New Community(row(2), Me.m_Communities(row(2))))
                    Else
                        tw.Community.Add(row(2), New Community(row(2), New MultiLanguageText(1, True, "<empty>")))
                    End If

                Else
                    Throw New Exception("Invalid community id " + row(2).ToString)
                End If
            End If

            Dim comm As Community = tw.Community(row(2))

            If Not comm.District.ContainsKey(row(3)) Then

                If m_Districts.ContainsKey(row(3)) Then
                    If CInt(row(3)) <> 1 Then
                        comm.District.Add(row(3), New District(row(3), Me.m_Districts(row(3))))
                    Else
                        comm.District.Add(row(3), New District(row(3), New MultiLanguageText(1, True, "<empty>")))
                    End If

                Else
                    Throw New Exception("Invalid district id " + row(3).ToString)
                End If
            End If

            Dim dst As District = comm.District(row(3))

            If Not dst.Street.ContainsKey(row(4)) Then

                If Me.m_Streets.ContainsKey(row(4)) Then
                    If CInt(row(4)) <> 1 Then
                        dst.Street.Add(row(4), New Street(row(4), m_Streets(row(4))))
                    Else
                        dst.Street.Add(row(4), New Street(row(4), New MultiLanguageText(1, True, "<empty>")))
                    End If

                Else
                    Throw New Exception("Invalid street id " + row(4).ToString)
                End If

            End If

            Dim str As Street = dst.Street(row(4))

            ' House is the leaf level, so nothing is descended into after it.
            If Not str.House.ContainsKey(row(5)) Then

                If Me.m_Houses.ContainsKey(row(5)) Then
                    If CInt(row(5)) <> 1 Then
                        str.House.Add(row(5), New House(row(5), m_Houses(row(5))))
                    Else
                        str.House.Add(row(5), New House(row(5), New MultiLanguageText(1, True, "<empty>")))
                    End If

                Else
                    Throw New Exception("Invalid house id " + row(5).ToString)
                End If

            End If

        Next row
    End Sub


    ''' <summary>
    ''' Rebuilds the firm's BD classifiers from offers_bd, which is joined up to sub2 so that each
    ''' row carries the whole sub1/sub2/sub3 id path.
    ''' </summary>
    Private Sub GetOffer_BD(ByVal org As Organization)

        org.Prop_Classifier_BD.Clear()
        org.Prop_Classifier_BD_Additional.Clear()

        Dim query As New Text.StringBuilder

        query.Append(" SELECT offers_bd.offer_bd_sub3_id, offers_bd.type, offer_bd_sub3.offer_bd_sub2_id, offer_bd_sub2.offer_bd_sub1_id ")
        query.Append(" FROM offers_bd, offer_bd_sub3, offer_bd_sub2 ")
        query.Append(" WHERE offers_bd.firm_main_id = ").Append(org.Prop_RegNo)
        query.Append(" AND offers_bd.offer_bd_sub3_id = offer_bd_sub3.id ")
        query.Append(" AND offer_bd_sub3.offer_bd_sub2_id = offer_bd_sub2.id ")

        Dim dt = ExecuteQuery(query.ToString)

        For Each row As DataRow In dt.Rows
            ' The sub3 node is reached through m_OfferBD by sub1, then sub2, then sub3 id. Every
            ' one of these ids must be present there, because the lookups are not guarded.
            Dim cls As ClassifierSub3 = Me.m_OfferBD(CInt(row(3))).Prop_Sub2(CInt(row(2))).Prop_Sub3(CInt(row(0)))
            ' Rows with type 1 go into the main classifier list and every other type value goes
            ' into the additional list.
            If CInt(row(1)) = 1 Then
                org.Prop_Classifier_BD.Add(cls)
            Else
                org.Prop_Classifier_BD_Additional.Add(cls)
            End If
        Next row

    End Sub


    ''' <summary>
    ''' Works the same way as GetOffer_BD, but against the YP tables and the m_OfferYP tree, and it
    ''' fills the YP main and additional lists.
    ''' </summary>
    Private Sub GetOffer_YP(ByVal org As Organization)

        org.Prop_Classifier_YP.Clear()
        org.Prop_Classifier_YP_Additional.Clear()

        Dim query As New Text.StringBuilder

        query.Append(" SELECT offers_YP.offer_YP_sub3_id, offers_YP.type, offer_YP_sub3.offer_YP_sub2_id, offer_YP_sub2.offer_YP_sub1_id ")
        query.Append(" FROM offers_YP, offer_YP_sub3, offer_YP_sub2 ")
        query.Append(" WHERE offers_YP.firm_main_id = ").Append(org.Prop_RegNo)
        query.Append(" AND offers_YP.offer_YP_sub3_id = offer_YP_sub3.id ")
        query.Append(" AND offer_YP_sub3.offer_YP_sub2_id = offer_YP_sub2.id ")

        Dim dt = ExecuteQuery(query.ToString)

        For Each row As DataRow In dt.Rows
            Dim cls As ClassifierSub3 = m_OfferYP(CInt(row(3))).Prop_Sub2(CInt(row(2))).Prop_Sub3(CInt(row(0)))
            If CInt(row(1)) = 1 Then
                org.Prop_Classifier_YP.Add(cls)
            Else
                org.Prop_Classifier_YP_Additional.Add(cls)
            End If
        Next row

    End Sub


    ''' <summary>
    ''' Rows arrive sorted by firm_mark.ordering. The name and type dictionaries are cleared, but
    ''' the rating dictionary is not.
    ''' </summary>
    Private Sub GetOrgTradeMarks(ByVal org As Organization)

        org.Prop_Trade_Name.Clear()
        org.Prop_Trade_Type.Clear()

        Dim query As New Text.StringBuilder
        query.Append(" SELECT firm_mark.id, firm_mark.trade_marks_id, firm_mark.trade_marks_type_id, trade_marks.country_id, firm_mark.ordering ")
        query.Append(" FROM firm_mark, trade_marks ")
        query.Append(" WHERE firm_mark.firm_main_id = ").Append(org.Prop_RegNo)
        query.Append(" AND firm_mark.trade_marks_id = trade_marks.id ")
        query.Append(" ORDER BY firm_mark.ordering ")

        Dim dt As DataTable = Me.ExecuteQuery(query.ToString)
        For Each row As DataRow In dt.Rows

            ' The key combines the firm_mark id, the trade mark type id and the trade mark's
            ' country id. Name, type and rating entries for one mark therefore share the same key.
            Dim key As New Utilities.TripleKey(Of Integer)(CInt(row(0)), CInt(row(2)), CInt(row(3)))

            ' A name or type is added only when its id is found in the lookup, so a firm can end
            ' up with a rating but no name for a key.
            If Me.m_TradeMarks.ContainsKey(CInt(row(1))) Then
                org.Prop_Trade_Name.Add(key, Me.m_TradeMarks(CInt(row(1))))
            End If

            If Me.m_TradeMarkTypes.ContainsKey(CInt(row(2))) Then
                org.Prop_Trade_Type.Add(key, Me.m_TradeMarkTypes(CInt(row(2))))
            End If

            ' The stored rating is the firm_mark ordering value, and it is set whether or not the
            ' lookups matched.
            org.Prop_Trade_Rating(key) = CInt(row(4))

        Next row
    End Sub


    ''' <summary>
    ''' Loads the contact persons of one firm address from personal_phone, in ordering order. Each
    ''' person then gets their numbers from the telephone table.
    ''' </summary>
    Private Sub GetPhones(ByVal adr As Address, ByVal firm_main_id As Integer)

        Dim query As New Text.StringBuilder

        query.Append(" SELECT id, job_id, workhour_start, workhour_end ")
        query.Append(" FROM personal_phone ")
        query.Append(" WHERE firm_main_id=").Append(firm_main_id)
        ' Rows are matched to the address through its Armenian-language ordering value.
        query.Append(" AND address_ordering=").Append(adr.Prop_Ordering(En_InterfaceLanguages.ARM))
        query.Append(" ORDER BY ordering ")

        Dim dt = Me.ExecuteQuery(query.ToString)
        adr.Prop_PersonalPhone.Clear()

        For Each row As DataRow In dt.Rows
            Dim id = CInt(row(0))
            Dim pers As New Personal

            pers.Prop_Job = Me.m_Jobs(CInt(row(1)))
            ' A person gets working hours only when a start or end hour is present. When both are
            ' null, both hours become CONST_EMPTY_DATE.
            If Not (row.IsNull(2) And row.IsNull(3)) Then
                pers.Prop_BeginWork = CDate(row(2))
                pers.Prop_EndWork = CDate(row(3))
            Else
                pers.Prop_BeginWork = CONST_EMPTY_DATE
                pers.Prop_EndWork = CONST_EMPTY_DATE
            End If

            ' The row id becomes both the personal_id for the number lookup and the key in the
            ' address's dictionary.
            GetPhoneFax(id, pers, "telephone")
            adr.Prop_PersonalPhone.Add(id, pers)

        Next row

    End Sub


    ''' <summary>
    ''' Same as GetPhones, but it reads personal_fax, takes numbers from the fax table and fills
    ''' Prop_PersonalFax.
    ''' </summary>
    Private Sub GetFaxes(ByVal adr As Address, ByVal firm_main_id As Integer)

        Dim query As New Text.StringBuilder

        query.Append(" SELECT id, job_id, workhour_start, workhour_end ")
        query.Append(" FROM personal_fax ")
        query.Append(" WHERE firm_main_id=").Append(firm_main_id)
        query.Append(" AND address_ordering=").Append(adr.Prop_Ordering(En_InterfaceLanguages.ARM))
        query.Append(" ORDER BY ordering ")

        Dim dt = Me.ExecuteQuery(query.ToString)
        adr.Prop_PersonalFax.Clear()

        For Each row As DataRow In dt.Rows
            Dim id = CInt(row(0))
            Dim pers As New Personal

            pers.Prop_Job = Me.m_Jobs(CInt(row(1)))
            If Not (row.IsNull(2) And row.IsNull(3)) Then
                pers.Prop_BeginWork = CDate(row(2))
                pers.Prop_EndWork = CDate(row(3))
            Else
                pers.Prop_BeginWork = CONST_EMPTY_DATE
                pers.Prop_EndWork = CONST_EMPTY_DATE
            End If

            GetPhoneFax(id, pers, "fax")
            adr.Prop_PersonalFax.Add(id, pers)

        Next row

    End Sub


    ''' <summary>
    ''' Loads URL contacts for one address. There are no working hours here, and each person's URLs
    ''' come from GetMailURL reading the url table.
    ''' </summary>
    Private Sub GetURL(ByVal adr As Address, ByVal firm_main_id As Integer)

        Dim query As New Text.StringBuilder

        query.Append(" SELECT id, job_id ")
        query.Append(" FROM personal_url ")
        query.Append(" WHERE firm_main_id=").Append(firm_main_id)
        query.Append(" AND address_ordering=").Append(adr.Prop_Ordering(En_InterfaceLanguages.ARM))
        query.Append(" ORDER BY ordering ")

        Dim dt = Me.ExecuteQuery(query.ToString)
        adr.Prop_PersonalURL.Clear()

        For Each row As DataRow In dt.Rows
            Dim id = CInt(row(0))
            Dim pers As New Personal

            pers.Prop_Job = Me.m_Jobs(CInt(row(1)))
            GetMailURL(id, pers, "url")
            adr.Prop_PersonalURL.Add(id, pers)

        Next row

    End Sub


    ''' <summary>
    ''' Same as GetURL, but it reads personal_mail and the e_mail table and fills
    ''' Prop_PersonalEMail.
    ''' </summary>
    Private Sub GetMail(ByVal adr As Address, ByVal firm_main_id As Integer)

        Dim query As New Text.StringBuilder

        query.Append(" SELECT id, job_id ")
        query.Append(" FROM personal_mail ")
        query.Append(" WHERE firm_main_id=").Append(firm_main_id)
        query.Append(" AND address_ordering=").Append(adr.Prop_Ordering(En_InterfaceLanguages.ARM))
        query.Append(" ORDER BY ordering ")

        Dim dt = Me.ExecuteQuery(query.ToString)
        adr.Prop_PersonalEMail.Clear()

        For Each row As DataRow In dt.Rows
            Dim id = CInt(row(0))
            Dim pers As New Personal

            pers.Prop_Job = Me.m_Jobs(CInt(row(1)))
            GetMailURL(id, pers, "e_mail")
            adr.Prop_PersonalEMail.Add(id, pers)

        Next row

    End Sub


    ''' <summary>
    ''' Replaces the person's phone list with the rows of the given number table for that
    ''' personal_id, in ordering order.
    ''' </summary>
    Private Sub GetPhoneFax(ByVal personal_id As Integer, ByVal pers As Personal, ByVal tableName As String)

        Dim sb As New Text.StringBuilder
        sb.Append(" SELECT country_code, city_code, number, communication_type_id ")
        sb.Append(" FROM ").Append(tableName)
        sb.Append(" WHERE personal_id=").Append(personal_id)
        sb.Append(" ORDER BY ordering ")

        Dim dt = Me.ExecuteQuery(sb.ToString)
        pers.Prop_Phones.Clear()

        For Each row As DataRow In dt.Rows
            Dim phone As New Phone
            phone.Prop_CountryCode = row(0)
            phone.Prop_CityCode = row(1)
            phone.Prop_Number = row(2)

            ' The communication type is resolved through m_PhoneTypes, so every
            ' communication_type_id read must exist there.
            phone.Prop_Type = m_PhoneTypes(row(3))
            pers.Prop_Phones.Add(phone)
        Next row

    End Sub


    ''' <summary>
    ''' Stores each text value, such as a URL or an address, as a Phone whose Number holds the text.
    ''' Country code, city code and type are left unset.
    ''' </summary>
    Private Sub GetMailURL(ByVal personal_id As Integer, ByVal pers As Personal, ByVal tableName As String)

        Dim sb As New Text.StringBuilder
        sb.Append(" SELECT [text] ")
        sb.Append(" FROM ").Append(tableName)
        sb.Append(" WHERE personal_id=").Append(personal_id)
        sb.Append(" ORDER BY ordering ")

        Dim dt = Me.ExecuteQuery(sb.ToString)
        pers.Prop_Phones.Clear()

        For Each row As DataRow In dt.Rows
            Dim phone As New Phone
            phone.Prop_Number = row(0)
            pers.Prop_Phones.Add(phone)
        Next row

    End Sub


    ''' <summary>
    ''' Reads the firm's turnover joined with its currency names and codes. When several rows match,
    ''' only the first one is used.
    ''' </summary>
    Private Sub GetYearlyTurnover(ByVal org As Organization)

        Dim query As New Text.StringBuilder
        query.AppendLine(" SELECT yearly_turnover.year, yearly_turnover.turnover, [currency].nameA, [currency].nameR, [currency].nameE, ")
        query.Append(" [currency].codeA, [currency].codeR, [currency].codeE ")
        query.AppendLine(" FROM yearly_turnover, [currency] ")
        query.AppendLine(" WHERE yearly_turnover.currency_id = [currency].id ")
        query.AppendLine(" AND yearly_turnover.firm_main_id = ").Append(org.Prop_RegNo)
        Dim dt = Me.ExecuteQuery(query.ToString)

        ' When the firm has no turnover row, Prop_Turnover is set to Nothing instead of keeping an
        ' old value.
        If dt.Rows.Count <= 0 Then
            org.Prop_Turnover = Nothing
            Exit Sub
        End If

        ' The currency is built directly from the joined columns: columns 2 to 4 hold the names
        ' and columns 5 to 7 hold the codes, in ARM, RUS, ENG order.
        Dim curr As New Currency(0, True)
        curr.Prop_Text(En_InterfaceLanguages.ARM) = dt.Rows(0)(2)
        curr.Prop_Text(En_InterfaceLanguages.RUS) = dt.Rows(0)(3)
        curr.Prop_Text(En_InterfaceLanguages.ENG) = dt.Rows(0)(4)
        curr.Prop_Code(En_InterfaceLanguages.ARM) = dt.Rows(0)(5)
        curr.Prop_Code(En_InterfaceLanguages.RUS) = dt.Rows(0)(6)
        curr.Prop_Code(En_InterfaceLanguages.ENG) = dt.Rows(0)(7)

        Dim tur As New AnnualTurnover(curr)
        tur.Prop_Turnover = dt.Rows(0)(1)
        tur.Prop_Year = dt.Rows(0)(0)
        org.Prop_Turnover = tur

    End Sub

    ''' <summary>
    ''' Adds the firm's other communications, such as links or extra contacts, to the address that
    ''' GetFirst returns from the firm's addresses.
    ''' </summary>
    Private Sub GetOtherComms(ByVal org As Organization)

        ' Without at least one address there is nowhere to attach the entries, so the method
        ' returns before querying.
        If org.Prop_Address.Count = 0 Then Exit Sub


        Dim q As New Text.StringBuilder
        q.AppendLine(" SELECT textA, textE, textR, url, type ")
        q.AppendLine(" FROM other_comm ")
        q.AppendLine(" WHERE firm_main_id = ").Append(org.Prop_RegNo)
        q.AppendLine(" ORDER BY ordering ")
        Dim dt = Me.ExecuteQuery(q.ToString)

        For Each row As DataRow In dt.Rows
            ' The type column selects which communication collection of the address receives the
            ' entry.
            Dim [Type] = CType(CInt(row(4)), En_ManagerDesc)
            ' This collection is not cleared, so each call appends to what is already there.
            Dim personals = Me.GetFirst(org.Prop_Address.Values).GetPersonalComm([Type])
            Dim pers As New Personal
            Dim phone As New Phone
            phone.Prop_Number = row(3)
            ' The three text columns become the entry's type label, keyed by language. Note the
            ' column order textA, textE, textR.
            phone.Prop_Type = New MultiLanguageText(0, False)
            phone.Prop_Type.Prop_Text(En_InterfaceLanguages.ARM) = row(0)
            phone.Prop_Type.Prop_Text(En_InterfaceLanguages.ENG) = row(1)
            phone.Prop_Type.Prop_Text(En_InterfaceLanguages.RUS) = row(2)
            pers.Prop_Phones.Add(phone)
            ' The key is the current count, so entries get consecutive keys in the order of the
            ' rows.
            personals.Add(personals.Count, pers)

        Next row


    End Sub

#End Region ' Data Reading

#End Region ' Member Methods

#Region "Inner Methods"


    ''' <summary>
    ''' Loads a whole id-to-text table into a new dictionary, with one MultiLanguageText per row. A
    ''' repeated id throws on Add.
    ''' </summary>
    Private Function GetMultilanguageTexts(ByVal i_TableName As String, Optional ByVal i_WithSort As Boolean = False) As Dictionary(Of Integer, MultiLanguageText)

        Dim dic As New Dictionary(Of Integer, MultiLanguageText)

        Dim sb As New Text.StringBuilder
        Dim sorts As String = ""
        ' When i_WithSort is set, the per-language sort columns are also selected and read from
        ' positions 4 to 6.
        If i_WithSort Then sorts = ", sortA, sortR, sortE "

        sb.Append(" SELECT id, textA, textR, textE " & sorts & " FROM " & i_TableName)
        Dim dt As DataTable = ExecuteQuery(sb.ToString)

        For Each row As DataRow In dt.Rows

            Dim id As Integer = CInt(row(0))
            dic.Add(id, New MultiLanguageText(id, True))

            ' Columns 1 to 3 follow the SELECT order textA, textR, textE and map to ARM, RUS and
            ' ENG.
            dic(id).Prop_Text(En_InterfaceLanguages.ARM) = row(1)
            dic(id).Prop_Text(En_InterfaceLanguages.RUS) = row(2)
            dic(id).Prop_Text(En_InterfaceLanguages.ENG) = row(3)
            If i_WithSort Then
                dic(id).Prop_Sort(En_InterfaceLanguages.ARM) = row(4)
                dic(id).Prop_Sort(En_InterfaceLanguages.RUS) = row(5)
                dic(id).Prop_Sort(En_InterfaceLanguages.ENG) = row(6)
            End If

        Next row

        Return dic

    End Function

#End Region 'Inner Methods

#End Region 'Helper Methods


#End Region 'Methods

End Class
