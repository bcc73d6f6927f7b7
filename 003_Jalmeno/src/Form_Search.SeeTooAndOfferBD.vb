' Loads lookup data for the search form from the database through ExecuteQuery and turns the
' returned DataTables into in-memory structures: working-day schedules for one registration
' number, "see too" cross-reference maps at the second and third classifier levels, and the
' three-level bd offer tree with firm counts. Each see-too loader runs two queries over the same
' link table. The first query resolves every source id to its full key path, and the second
' resolves every target, so targets can be grouped under their source's key. GetOfferBD fills
' levels strictly top-down, because sub2 and sub3 rows look up their parents in nodes built by
' earlier loops. Firm counts are added last and only to nodes that already exist.
Imports System.Text
Imports DataStructuresCS.Utilities
Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one WorkDaysWithTimes per working_days row for regNo, or an empty list when there
    ''' are none. The four time columns go through CDate, so they must hold non-null date values.
    ''' </summary>
    Private Function GetWorkingDays(ByVal regNo As Integer) As List(Of DataStructuresCS.WorkDaysWithTimes)
        Dim lst As New List(Of DataStructuresCS.WorkDaysWithTimes)
        Dim sbSql As New System.Text.StringBuilder
        sbSql.Append(" SELECT Mon, Tue, Wed, Thu, Fri, Sat, Sun, WorkStart, WorkEnd, BeginBreak, EndBreak FROM working_days WHERE RegNo = ").Append(regNo)
        Dim dt As DataTable = ExecuteQuery(sbSql.ToString)
        Dim wd As DataStructuresCS.WorkDaysWithTimes

        For Each dr As DataRow In dt.Rows

            wd = New DataStructuresCS.WorkDaysWithTimes
            wd.StartTime = CDate(dr.Item("WorkStart"))
            wd.EndTime = CDate(dr.Item("WorkEnd"))
            wd.BeginBreak = CDate(dr.Item("BeginBreak"))
            wd.EndBreak = CDate(dr.Item("EndBreak"))

            ' Each En_WeekDays member's name is used both as a column name and as a property name
            ' on WorkDaysWithTimes. For example, member Mon reads dr("Mon") and sets wd.Mon
            ' through reflection. Renaming an enum member, a column or a property independently
            ' breaks the lookup at run time.
            For Each wdEnum As En_WeekDays In [Enum].GetValues(GetType(En_WeekDays))

                wd.GetType.GetProperty(wdEnum.ToString()).SetValue(wd, DataStructuresCS.WorkDaysWithTimes.StatusToWorkDay(CType(dr.Item(wdEnum.ToString()), En_WorkingDayStatus)), Nothing)
            Next
            lst.Add(wd)

        Next

        Return lst
    End Function

    ''' <summary>
    ''' offerType is spliced into every table and column name. For example, "bd" gives bd_see_too2,
    ''' offer_bd_sub2 and offer_bd_sub1. The result maps a source key (sub1 id, sub2 id) to the keys
    ''' of its see-too targets.
    ''' </summary>
    Private Function GetSeeToo2(ByVal offerType As String) As Dictionary(Of DoubleKey(Of Integer), List(Of DoubleKey(Of Integer)))
        '                              offer                                 see too list
        Dim bd_see_too2 As New Dictionary(Of DoubleKey(Of Integer), List(Of DoubleKey(Of Integer)))
        ' Maps a raw source sub2 id to its full DoubleKey(sub1 id, sub2 id), so the second query
        ' can find the dictionary key for each link row.
        Dim see_too_dict As New Dictionary(Of Integer, DoubleKey(Of Integer))
        Dim sbSql As New System.Text.StringBuilder

        sbSql.AppendFormat("SELECT {0}_see_too2.offer_{0}_sub2_id, offer_{0}_sub1.id FROM ({0}_see_too2 LEFT JOIN offer_{0}_sub2 ON {0}_see_too2.offer_{0}_sub2_id = offer_{0}_sub2.id) LEFT JOIN offer_{0}_sub1 ON offer_{0}_sub2.offer_{0}_sub1_id = offer_{0}_sub1.id;", offerType)
        Dim dt As DataTable = ExecuteQuery(sbSql.ToString)
        For Each row As DataRow In dt.Rows
            ' Key order is parent first. Source sub2 12 under sub1 3 is stored as 12 -> (3, 12).
            ' Repeated source ids assign the same value again rather than failing, because the
            ' indexer is used instead of Add.
            see_too_dict(CType(row(0), Integer)) = New DoubleKey(Of Integer)(CType(row(1), Integer), CType(row(0), Integer))
        Next

        ' Empties the builder so it can be reused for the second query.
        sbSql.Remove(0, sbSql.Length)
        ' This join follows the _to column instead, so column 2 is the sub1 that owns the target
        ' sub2.
        sbSql.AppendFormat("SELECT {0}_see_too2.offer_{0}_sub2_id, {0}_see_too2.offer_{0}_sub2_id_to, offer_{0}_sub1.id FROM ({0}_see_too2 LEFT JOIN offer_{0}_sub2 ON {0}_see_too2.offer_{0}_sub2_id_to = offer_{0}_sub2.id) LEFT JOIN offer_{0}_sub1 ON offer_{0}_sub2.offer_{0}_sub1_id = offer_{0}_sub1.id;", offerType)
        dt = ExecuteQuery(sbSql.ToString)
        For Each row As DataRow In dt.Rows
            ' Targets whose sub2 found no sub1 through the joins have no full key and are dropped.
            If row.IsNull(2) Then
                Continue For
            End If

            ' The target list is created on the first link for a source. Links 12->40 and 12->41,
            ' with both targets under sub1 5, give (3, 12) -> [(5, 40), (5, 41)]. Duplicate link
            ' rows add duplicate entries.
            If see_too_dict.ContainsKey(CType(row(0), Integer)) Then
                If Not bd_see_too2.ContainsKey(see_too_dict.Item(CType(row(0), Integer))) Then
                    bd_see_too2.Add(see_too_dict.Item(CType(row(0), Integer)), New List(Of DoubleKey(Of Integer)))
                End If
                bd_see_too2.Item(see_too_dict.Item(CType(row(0), Integer))).Add(New DoubleKey(Of Integer)(CType(row(2), Integer), CType(row(1), Integer)))
            End If
        Next

        Return bd_see_too2
    End Function

    ''' <summary>
    ''' Same two-pass scheme as GetSeeToo2, one level deeper. Keys are TripleKey(sub1 id, sub2 id,
    ''' sub3 id).
    ''' </summary>
    Private Function GetSeeToo3(ByVal offerType As String) As Dictionary(Of TripleKey(Of Integer), List(Of TripleKey(Of Integer)))
        '                              offer                                 see too list
        Dim bd_see_too3 As New Dictionary(Of TripleKey(Of Integer), List(Of TripleKey(Of Integer)))
        Dim see_too_dict As New Dictionary(Of Integer, TripleKey(Of Integer))
        Dim sbSql As New System.Text.StringBuilder

        sbSql.AppendFormat("SELECT {0}_see_too3.offer_{0}_sub3_id, offer_{0}_sub2.id, offer_{0}_sub1.id FROM (({0}_see_too3 LEFT JOIN offer_{0}_sub3 ON {0}_see_too3.offer_{0}_sub3_id = offer_{0}_sub3.id) LEFT JOIN offer_{0}_sub2 ON offer_{0}_sub3.offer_{0}_sub2_id = offer_{0}_sub2.id) LEFT JOIN offer_{0}_sub1 ON offer_{0}_sub2.offer_{0}_sub1_id = offer_{0}_sub1.id;", offerType)
        Dim dt As DataTable = ExecuteQuery(sbSql.ToString)
        For Each row As DataRow In dt.Rows
            ' Columns come back child first, so they are reversed. Row (30, 8, 2) becomes 30 ->
            ' (2, 8, 30).
            see_too_dict(CType(row(0), Integer)) = New TripleKey(Of Integer)(CType(row(2), Integer), CType(row(1), Integer), CType(row(0), Integer))
        Next

        sbSql.Remove(0, sbSql.Length)
        sbSql.AppendFormat("SELECT {0}_see_too3.offer_{0}_sub3_id, {0}_see_too3.offer_{0}_sub3_id_to, offer_{0}_sub2.id, offer_{0}_sub1.id FROM (({0}_see_too3 LEFT JOIN offer_{0}_sub3 ON {0}_see_too3.offer_{0}_sub3_id_to = offer_{0}_sub3.id) LEFT JOIN offer_{0}_sub2 ON offer_{0}_sub3.offer_{0}_sub2_id = offer_{0}_sub2.id) LEFT JOIN offer_{0}_sub1 ON offer_{0}_sub2.offer_{0}_sub1_id = offer_{0}_sub1.id;", offerType)
        dt = ExecuteQuery(sbSql.ToString)
        For Each row As DataRow In dt.Rows
            ' Skips targets whose sub3 did not resolve to a sub2 through the joins.
            If row.IsNull(2) Then
                Continue For
            End If

            If see_too_dict.ContainsKey(CType(row(0), Integer)) Then
                If Not bd_see_too3.ContainsKey(see_too_dict.Item(CType(row(0), Integer))) Then
                    bd_see_too3.Add(see_too_dict.Item(CType(row(0), Integer)), New List(Of TripleKey(Of Integer)))
                End If
                ' Builds the target key from column 3 (sub1), column 2 (sub2) and column 1 (target
                ' sub3 id).
                bd_see_too3.Item(see_too_dict.Item(CType(row(0), Integer))).Add(New TripleKey(Of Integer)(CType(row(3), Integer), CType(row(2), Integer), CType(row(1), Integer)))
            End If
        Next

        Return bd_see_too3
    End Function

    ''' <summary>
    ''' Checks only the first entry of seeTooSeparator, while RemoveSeeToo splits on every entry.
    ''' </summary>
    Private Function IsSeeToo(ByVal str As String) As Boolean
        Return str.Contains(seeTooSeparator(0))
    End Function

    ''' <summary>
    ''' Returns the first non-empty piece. Text that starts with a separator therefore yields the
    ''' part after it, not an empty string.
    ''' </summary>
    Private Function RemoveSeeToo(ByVal str As String) As String
        If IsSeeToo(str) Then
            Return str.Split(seeTooSeparator, StringSplitOptions.RemoveEmptyEntries)(0)
        End If
        Return str
    End Function

    Private Function IsSee(ByVal str As String) As Boolean
        Return str.Contains(seeSeparator(0))
    End Function

    ''' <summary>
    ''' Same rule as RemoveSeeToo, applied to seeSeparator.
    ''' </summary>
    Private Function RemoveSee(ByVal str As String) As String
        If IsSee(str) Then
            Return str.Split(seeSeparator, StringSplitOptions.RemoveEmptyEntries)(0)
        End If
        Return str
    End Function

    ''' <summary>
    ''' Builds the bd offer classifier as a dictionary of sub1 nodes keyed by id. Each sub1 holds
    ''' its sub2 nodes and each sub2 its sub3 nodes, with per-language text, ordering and firm
    ''' counts.
    ''' </summary>
    Private Function GetOfferBD() As Dictionary(Of Integer, DataStructuresCS.ClassifierSub1)
        Dim retval As New Dictionary(Of Integer, DataStructuresCS.ClassifierSub1)
        Dim sbSql As New System.Text.StringBuilder

        sbSql.Append(" SELECT id, textA, textR, textE, orderingA, orderingR, orderingE ")
        sbSql.Append(" FROM offer_bd_sub1 ")
        Dim dt As DataTable = ExecuteQuery(sbSql.ToString)

        For Each dr As DataRow In dt.Rows

            Dim so As New DataStructuresCS.ClassifierSub1(CType(dr(0), Integer), True)
            so.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = CType(dr(1), String)
            so.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = CType(dr(2), String)
            so.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = CType(dr(3), String)
            so.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = CType(dr(4), String)
            so.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = CType(dr(5), String)
            so.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = CType(dr(6), String)

            ' Sort starts as a copy of the ordering values for each language.
            so.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = CType(dr(4), String)
            so.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = CType(dr(5), String)
            so.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = CType(dr(6), String)

            ' Add needs distinct sub1 ids.
            retval.Add(CType(dr(0), Integer), so)

        Next

        sbSql = New System.Text.StringBuilder
        sbSql.Append(" SELECT id, textA, textR, textE, orderingA, orderingR, orderingE, offer_bd_sub1_id ")
        sbSql.Append(" FROM offer_bd_sub2 ")
        dt = ExecuteQuery(sbSql.ToString)

        For Each dr As DataRow In dt.Rows

            ' The parent sub1 must already be in retval, which is why sub1 rows are loaded first.
            ' A sub2 that points to a missing sub1 makes Item throw.
            Dim s2 As New DataStructuresCS.ClassifierSub2(CType(dr(0), Integer), retval.Item(CType(dr(7), Integer)), True)

            ' Only the ARM text (column 1) is checked for the "see" marker. A marked node gets an
            ' entry under key (0, 0) in Prop_SeeToo that refers to itself.
            If IsSee(CType(dr(1), String)) Then
                s2.Prop_SeeToo(New DoubleKey(Of Integer)(0, 0)) = s2
            End If

            ' The see-too marker is cut first, then the see marker. Only the text before either
            ' marker is kept, in every language.
            s2.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = RemoveSee(RemoveSeeToo(CType(dr(1), String)))
            s2.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = RemoveSee(RemoveSeeToo(CType(dr(2), String)))
            s2.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = RemoveSee(RemoveSeeToo(CType(dr(3), String)))

            s2.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = CType(dr(4), String)
            s2.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = CType(dr(5), String)
            s2.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = CType(dr(6), String)

            s2.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = CType(dr(4), String)
            s2.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = CType(dr(5), String)
            s2.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = CType(dr(6), String)

            retval.Item(CType(dr(7), Integer)).Prop_Sub2.Add(CType(dr(0), Integer), s2)

        Next

        sbSql = New System.Text.StringBuilder
        ' Joining with offer_bd_sub2 supplies the sub1 id needed to walk down from retval. The
        ' inner join also drops any sub3 whose sub2 row does not exist.
        sbSql.Append(" SELECT offer_bd_sub3.id, offer_bd_sub3.textA, offer_bd_sub3.textR, offer_bd_sub3.textE, offer_bd_sub3.orderingA, offer_bd_sub3.orderingR, offer_bd_sub3.orderingE, offer_bd_sub2_id, offer_bd_sub2.offer_bd_sub1_id ")
        sbSql.Append(" FROM offer_bd_sub3, offer_bd_sub2 ")
        sbSql.Append(" WHERE offer_bd_sub3.offer_bd_sub2_id=offer_bd_sub2.id ")
        dt = ExecuteQuery(sbSql.ToString)

        For Each dr As DataRow In dt.Rows

            ' Both the sub1 and the sub2 must already be loaded, so this loop has to follow the
            ' sub2 loop.
            Dim s3 As New DataStructuresCS.ClassifierSub3(CType(dr(0), Integer), retval.Item(CType(dr(8), Integer)).Prop_Sub2.Item(CType(dr(7), Integer)), True)

            If IsSee(CType(dr(1), String)) Then
                s3.Prop_SeeToo(New TripleKey(Of Integer)(0, 0, 0)) = s3
            End If

            s3.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = RemoveSee(RemoveSeeToo(CType(dr(1), String)))
            s3.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = RemoveSee(RemoveSeeToo(CType(dr(2), String)))
            s3.Prop_Text.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = RemoveSee(RemoveSeeToo(CType(dr(3), String)))

            s3.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = CType(dr(4), String)
            s3.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = CType(dr(5), String)
            s3.Prop_Ordering.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = CType(dr(6), String)

            s3.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.ARM) = CType(dr(4), String)
            s3.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.RUS) = CType(dr(5), String)
            s3.Prop_Sort.Item(SmartTranslateForm.En_InterfaceLanguages.ENG) = CType(dr(6), String)

            retval.Item(CType(dr(8), Integer)).Prop_Sub2.Item(CType(dr(7), Integer)).Prop_Sub3.Add(CType(dr(0), Integer), s3)

        Next

        sbSql = New System.Text.StringBuilder
        ' The inner query groups by firm and sub1, so the outer COUNT gives distinct firms. A firm
        ' with offers in two sub3 nodes under sub1 2 adds only 1 to sub1 2.
        sbSql.Append(" SELECT count(offers_bd.firm_main_id) , offer_bd_sub1.id FROM ( ")
        sbSql.Append(" SELECT offers_bd.firm_main_id, offer_bd_sub1.id FROM offers_bd, offer_bd_sub3, offer_bd_sub2, offer_bd_sub1 ")
        sbSql.Append(" WHERE offer_bd_sub3.id = offers_bd.offer_bd_sub3_id AND offer_bd_sub3.offer_bd_sub2_id = offer_bd_sub2.id AND offer_bd_sub2.offer_bd_sub1_id = offer_bd_sub1.id ")
        sbSql.Append(" GROUP BY offers_bd.firm_main_id, offer_bd_sub1.id) GROUP BY offer_bd_sub1.id ")
        dt = ExecuteQuery(sbSql.ToString)
        For Each r As DataRow In dt.Rows
            Dim id As Integer = CInt(r(1))
            ' Counts for ids not in the tree are ignored. Nodes with no offers keep whatever
            ' FirmCount they were constructed with.
            If retval.ContainsKey(id) Then
                retval.Item(id).Prop_FirmCount = CInt(r(0))
            End If
        Next


        sbSql = New System.Text.StringBuilder
        ' Distinct firms per (sub1, sub2), using the same inner grouping as the sub1 count.
        sbSql.Append(" SELECT count(offers_bd.firm_main_id) , offer_bd_sub1.id, offer_bd_sub2.id FROM ( ")
        sbSql.Append(" SELECT offers_bd.firm_main_id, offer_bd_sub1.id, offer_bd_sub2.id FROM offers_bd, offer_bd_sub3, offer_bd_sub2, offer_bd_sub1 ")
        sbSql.Append(" WHERE offer_bd_sub3.id = offers_bd.offer_bd_sub3_id AND offer_bd_sub3.offer_bd_sub2_id = offer_bd_sub2.id AND offer_bd_sub2.offer_bd_sub1_id = offer_bd_sub1.id ")
        sbSql.Append(" GROUP BY offer_bd_sub1.id, offer_bd_sub2.id, offers_bd.firm_main_id) GROUP BY offer_bd_sub1.id, offer_bd_sub2.id ")
        dt = ExecuteQuery(sbSql.ToString)
        For Each r As DataRow In dt.Rows
            Dim id As Integer = CInt(r(1))
            Dim sub2 As Integer = CInt(r(2))
            If retval.ContainsKey(id) AndAlso retval.Item(id).Prop_Sub2.ContainsKey(sub2) Then
                retval.Item(id).Prop_Sub2.Item(sub2).Prop_FirmCount = CInt(r(0))
            End If
        Next

        sbSql = New System.Text.StringBuilder
        ' This count has no inner grouping, so it counts offers_bd rows per sub3. A firm listed
        ' twice for the same sub3 counts twice.
        sbSql.Append(" SELECT COUNT(offers_bd.firm_main_id), offer_bd_sub1.id, offer_bd_sub2.id, offer_bd_sub3.id ")
        sbSql.Append(" FROM offers_bd, offer_bd_sub3, offer_bd_sub2, offer_bd_sub1 ")
        sbSql.Append(" WHERE offer_bd_sub3.id = offers_bd.offer_bd_sub3_id AND ")
        sbSql.Append(" offer_bd_sub3.offer_bd_sub2_id = offer_bd_sub2.id AND ")
        sbSql.Append(" offer_bd_sub2.offer_bd_sub1_id = offer_bd_sub1.id ")
        sbSql.Append(" GROUP BY offer_bd_sub1.id, offer_bd_sub2.id, offer_bd_sub3.id ")
        dt = ExecuteQuery(sbSql.ToString)
        For Each r As DataRow In dt.Rows
            Dim id As Integer = CInt(r(1))
            Dim sub2 As Integer = CInt(r(2))
            Dim sub3 As Integer = CInt(r(3))
            ' Each level is checked before indexing, so a count for a node missing from the tree
            ' is skipped instead of throwing.
            If retval.ContainsKey(id) AndAlso retval.Item(id).Prop_Sub2.ContainsKey(sub2) AndAlso retval.Item(id).Prop_Sub2.Item(sub2).Prop_Sub3.ContainsKey(sub3) Then
                retval.Item(id).Prop_Sub2.Item(sub2).Prop_Sub3.Item(sub3).Prop_FirmCount = CInt(r(0))
            End If
        Next

        ' Callers get the whole tree with text, ordering, sort keys, see markers and firm counts
        ' already filled in.
        Return retval
    End Function

End Class
