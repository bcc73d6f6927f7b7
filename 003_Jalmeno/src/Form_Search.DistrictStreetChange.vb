' Drives the cascading address filter on the search form. When the district or street selection
' changes, the code walks the in-memory _AllAddresses tree (marz, town, community, district,
' street, house), narrowed by each upper combo box whose selected ID is positive, and rebinds the
' lower combo boxes. Each rebuilt list is deduplicated by ID, sorted and headed by an "<any>"
' entry with ID -1. Picking an entry with a negative ID instead calls FillAddresses and then puts
' back the upper selections that had a non-negative ID. The small Get helpers copy one node's
' child dictionary into a list, and the GetFilling routines build cached, sorted lists of the
' distinct IDs stored in the address table.
Imports System.Text
Imports DataStructuresCS
Imports WinForms.AutoComplete.Controls
Partial Public Class Form_Search
    Inherits Form

    ''' <summary>
    ''' Rebuilds the street and house combo boxes after a district is picked, or resets the filters
    ''' when "&lt;any&gt;" is picked. Every later line casts the marz, town and community selections
    ''' without a null check, so those boxes must already be bound.
    ''' </summary>
    Private Sub ChangeDistrict()
        If ComboBox_District.SelectedItem Is Nothing Then Exit Sub
        ' A negative ID is the "<any>" entry. The upper selections are captured before
        ' FillAddresses runs so they can be re-selected afterwards; entries with a negative ID are
        ' not restored.
        If CType(ComboBox_District.SelectedItem, District).ID < 0 Then
            Dim marz As Marz = CType(ComboBox_Marz.SelectedItem, Marz)
            Dim town As Town = CType(ComboBox_Town.SelectedItem, Town)
            Dim comm As Community = CType(ComboBox_Community.SelectedItem, Community)
            FillAddresses()

            If marz.ID >= 0 Then ComboBox_Marz.SelectedItem = marz
            If town.ID >= 0 Then ComboBox_Town.SelectedItem = town
            If comm.ID >= 0 Then ComboBox_Community.SelectedItem = comm
        Else
            ' isAll stays True unless at least one upper filter both has a positive ID and is
            ' found in the tree. A selected marz whose ID is missing from _AllAddresses leaves
            ' marzList empty and isAll True.
            Dim isAll As Boolean = True
            Dim marzList As New List(Of Marz)
            ' Only IDs above zero filter; 0 or a negative ID means every marz is taken.
            If CType(ComboBox_Marz.SelectedItem, Marz).ID > 0 Then
                If _AllAddresses.ContainsKey(CType(ComboBox_Marz.SelectedItem, Marz).ID) Then
                    marzList.Add(_AllAddresses(CType(ComboBox_Marz.SelectedItem, Marz).ID))
                    isAll = False
                End If
            Else
                marzList.AddRange(_AllAddresses.Values)
            End If
            ' Example: marz 3 selected and town "<any>" gives marzList = {marz 3}, townList =
            ' every town of marz 3 and, with community "<any>", communityList = all their
            ' communities, with isAll set to False.
            Dim townList As New List(Of GeoInfo)
            For Each region As Marz In marzList
                If CType(ComboBox_Town.SelectedItem, Town).ID > 0 Then
                    If region.Town.ContainsKey(CType(ComboBox_Town.SelectedItem, Town).ID) Then
                        townList.Add(region.Town(CType(ComboBox_Town.SelectedItem, Town).ID))
                        isAll = False
                    End If
                Else
                    townList.AddRange(region.Town.Values)
                End If
            Next
            Dim communityList As New List(Of GeoInfo)
            For Each town As Town In townList
                If CType(ComboBox_Community.SelectedItem, Community).ID > 0 Then
                    If town.Community.ContainsKey(CType(ComboBox_Community.SelectedItem, Community).ID) Then
                        communityList.Add(town.Community(CType(ComboBox_Community.SelectedItem, Community).ID))
                        isAll = False
                    End If
                Else
                    communityList.AddRange(town.Community.Values)
                End If
            Next

            Dim streetList As New List(Of Street)
            Dim dis As District = Nothing
            Dim streetList2 As New List(Of Street)
            Dim housList1 As New List(Of House)
            ' With no effective upper filter, the whole tree is scanned for communities holding
            ' the selected district ID. dis ends up as the last match found.
            If isAll Then
                For Each region As Marz In _AllAddresses.Values
                    For Each town As Town In region.Town.Values
                        For Each community As Community In town.Community.Values
                            If community.District.ContainsKey(CType(ComboBox_District.SelectedItem, District).ID) Then
                                dis = CType(community.District(CType(ComboBox_District.SelectedItem, District).ID), District)
                                ' A matched district whose ID is 1 is not used alone. Instead, the
                                ' streets under that district ID are gathered from every community
                                ' in communityList. In the isAll branch this inner loop repeats
                                ' once per matching community, and the duplicates it adds are
                                ' removed further down.
                                If dis.ID <> 1 Then
                                    streetList2.AddRange(GetDistrictStreets(dis))
                                Else
                                    For Each _community As Community In communityList
                                        If _community.District.ContainsKey(CType(ComboBox_District.SelectedItem, District).ID) Then
                                            streetList2.AddRange(GetDistrictStreets(CType(_community.District(CType(ComboBox_District.SelectedItem, District).ID), District)))
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    Next
                Next
            Else
                ' Same as the full scan, but only communities that passed the upper filters are
                ' searched.
                For Each community As Community In communityList
                    If community.District.ContainsKey(CType(ComboBox_District.SelectedItem, District).ID) Then
                        dis = CType(community.District(CType(ComboBox_District.SelectedItem, District).ID), District)
                        If dis.ID <> 1 Then
                            streetList2.AddRange(GetDistrictStreets(dis))
                        Else
                            For Each _community As Community In communityList
                                If _community.District.ContainsKey(CType(ComboBox_District.SelectedItem, District).ID) Then
                                    streetList2.AddRange(GetDistrictStreets(CType(_community.District(CType(ComboBox_District.SelectedItem, District).ID), District)))
                                End If
                            Next
                        End If
                    End If
                Next
            End If
            ' dis is set only when some searched community holds the selected district. If none
            ' does, the street and house boxes keep their current contents.
            If dis IsNot Nothing Then
                For Each street As Street In streetList2
                    ' Houses are collected from the street list before it is deduplicated, so one
                    ' street found twice adds its houses twice; houseDict below removes those
                    ' repeats.
                    Dim tmpList As List(Of House) = GetStreetHouses(street)
                    For Each house As House In tmpList
                        housList1.Add(house)
                    Next
                Next

                ' Keeps the first street seen for each ID, so a street reached through several
                ' communities or districts appears once.
                Dim streetDict As New Dictionary(Of Integer, Street)
                For Each street As Street In streetList2
                    If Not streetDict.ContainsKey(street.ID) Then
                        streetDict.Add(street.ID, street)
                    End If
                Next
                streetList2.Clear()
                streetList2.AddRange(streetDict.Values)

                Dim houseDict As New Dictionary(Of Integer, House)
                For Each house As House In housList1
                    If Not houseDict.ContainsKey(house.ID) Then
                        houseDict.Add(house.ID, house)
                    End If
                Next

                housList1.Clear()
                housList1.AddRange(houseDict.Values)
                ' Sorting uses the element types' default comparison and happens before "<any>" is
                ' inserted, so the placeholder always stays at index 0.
                streetList2.Sort()
                housList1.Sort()


                ' The shared handler is detached while DataSource and OtherSource are replaced, so
                ' rebinding does not raise ComboBox_SelectedIndexChanged part-way through the
                ' update.
                RemoveHandler ComboBox_Street.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                ' The "<any>" placeholder has ID -1. Choosing it later sends ChangeStreet down its
                ' reset branch.
                streetList2.Insert(0, New Street(-1, New MultiLanguageText(-1, True, "<any>")))
                ComboBox_Street.DataSource = streetList2
                ComboBox_Street.OtherSource = GetAllLangs(Of Street)(streetList2)
                AddHandler ComboBox_Street.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                RemoveHandler ComboBox_House.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                ' Houses, unlike streets, also pass through UniqueGeoInfo after the ID-based dedup
                ' and sort.
                housList1 = UniqueGeoInfo(Of House)(housList1)
                housList1.Insert(0, New House(-1, New MultiLanguageText(-1, True, "<any>")))
                ComboBox_House.DataSource = housList1
                ComboBox_House.OtherSource = GetAllLangs(Of House)(housList1)
                AddHandler ComboBox_House.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                ' Each box is set back to its first entry, the "<any>" placeholder, once the
                ' handlers are attached again.
                If streetList2.Count > 0 Then
                    ComboBox_Street.SelectedIndex = 0
                End If
                If housList1.Count > 0 Then
                    ComboBox_House.SelectedIndex = 0
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors ChangeDistrict one level down. The district selection joins the filters, and only
    ''' the house combo box is rebuilt.
    ''' </summary>
    Private Sub ChangeStreet()
        If ComboBox_Street.SelectedItem Is Nothing Then Exit Sub
        If CType(ComboBox_Street.SelectedItem, Street).ID < 0 Then
            Dim marz As Marz = CType(ComboBox_Marz.SelectedItem, Marz)
            Dim town As Town = CType(ComboBox_Town.SelectedItem, Town)
            Dim comm As Community = CType(ComboBox_Community.SelectedItem, Community)
            ' The district selection is also captured, so all four upper choices survive
            ' FillAddresses.
            Dim dis As District = CType(ComboBox_District.SelectedItem, District)
            FillAddresses()

            If marz.ID >= 0 Then ComboBox_Marz.SelectedItem = marz
            If town.ID >= 0 Then ComboBox_Town.SelectedItem = town
            If comm.ID >= 0 Then ComboBox_Community.SelectedItem = comm
            If dis.ID >= 0 Then ComboBox_District.SelectedItem = dis
        Else
            Dim isAll As Boolean = True
            Dim marzList As New List(Of Marz)
            If CType(ComboBox_Marz.SelectedItem, Marz).ID > 0 Then
                If _AllAddresses.ContainsKey(CType(ComboBox_Marz.SelectedItem, Marz).ID) Then
                    marzList.Add(_AllAddresses(CType(ComboBox_Marz.SelectedItem, Marz).ID))
                    isAll = False
                End If
            Else
                marzList.AddRange(_AllAddresses.Values)
            End If
            Dim townList As New List(Of GeoInfo)
            For Each region As Marz In marzList
                If CType(ComboBox_Town.SelectedItem, Town).ID > 0 Then
                    If region.Town.ContainsKey(CType(ComboBox_Town.SelectedItem, Town).ID) Then
                        townList.Add(region.Town(CType(ComboBox_Town.SelectedItem, Town).ID))
                        isAll = False
                    End If
                Else
                    townList.AddRange(region.Town.Values)
                End If
            Next
            Dim communityList As New List(Of GeoInfo)
            For Each town As Town In townList
                If CType(ComboBox_Community.SelectedItem, Community).ID > 0 Then
                    If town.Community.ContainsKey(CType(ComboBox_Community.SelectedItem, Community).ID) Then
                        communityList.Add(town.Community(CType(ComboBox_Community.SelectedItem, Community).ID))
                        isAll = False
                    End If
                Else
                    communityList.AddRange(town.Community.Values)
                End If
            Next
            ' Adds the district filter. As above, a positive district ID that is found anywhere
            ' sets isAll to False.
            Dim districtList As New List(Of GeoInfo)
            For Each community As Community In communityList
                If CType(ComboBox_District.SelectedItem, District).ID > 0 Then
                    If community.District.ContainsKey(CType(ComboBox_District.SelectedItem, District).ID) Then
                        districtList.Add(community.District(CType(ComboBox_District.SelectedItem, District).ID))
                        isAll = False
                    End If
                Else
                    districtList.AddRange(community.District.Values)
                End If
            Next

            Dim street As Street = Nothing
            Dim housList1 As New List(Of House)
            ' Without an effective filter, every district in the tree is searched for the selected
            ' street ID; street ends as the last match.
            If isAll Then
                For Each region As Marz In _AllAddresses.Values
                    For Each town As Town In region.Town.Values
                        For Each community As Community In town.Community.Values
                            For Each district As District In community.District.Values
                                If district.Street.ContainsKey(CType(ComboBox_Street.SelectedItem, Street).ID) Then
                                    street = CType(district.Street(CType(ComboBox_Street.SelectedItem, Street).ID), Street)
                                    ' A matched street whose ID is 1 is not used alone. Houses are
                                    ' merged from that street ID in every district of
                                    ' districtList. Under isAll with district "<any>",
                                    ' districtList covers every district.
                                    If street.ID <> 1 Then
                                        housList1.AddRange(GetStreetHouses(street))
                                    Else
                                        For Each dis As District In districtList
                                            If dis.Street.ContainsKey(CType(ComboBox_Street.SelectedItem, Street).ID) Then
                                                housList1.AddRange(GetStreetHouses(CType(dis.Street(CType(ComboBox_Street.SelectedItem, Street).ID), Street)))
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        Next
                    Next
                Next
            Else
                ' Only districts that passed the upper filters are searched for the street.
                For Each dis As District In districtList
                    If dis.Street.ContainsKey(CType(ComboBox_Street.SelectedItem, Street).ID) Then
                        street = CType(dis.Street(CType(ComboBox_Street.SelectedItem, Street).ID), Street)
                        If street.ID <> 1 Then
                            housList1.AddRange(GetStreetHouses(street))
                        Else
                            For Each dis1 As District In districtList
                                If dis1.Street.ContainsKey(CType(ComboBox_Street.SelectedItem, Street).ID) Then
                                    housList1.AddRange(GetStreetHouses(CType(dis1.Street(CType(ComboBox_Street.SelectedItem, Street).ID), Street)))
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            ' street stays Nothing when no searched district holds the selected street, and then
            ' the house box is left as it is.
            If street IsNot Nothing Then
                Dim houseDict As New Dictionary(Of Integer, House)
                For Each house As House In housList1
                    If Not houseDict.ContainsKey(house.ID) Then
                        houseDict.Add(house.ID, house)
                    End If
                Next

                housList1.Clear()
                housList1.AddRange(houseDict.Values)
                housList1.Sort()
                ' Dedup by ID and sorting run first, then UniqueGeoInfo, then the "<any>" row goes
                ' to the front.
                housList1 = UniqueGeoInfo(Of House)(housList1)
                housList1.Insert(0, New House(-1, New MultiLanguageText(-1, True, "<any>")))
                ComboBox_House.DataSource = housList1
                ComboBox_House.OtherSource = GetAllLangs(Of House)(housList1)
                If housList1.Count > 0 Then
                    ComboBox_House.SelectedIndex = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each of these helpers returns a new list holding one node's child dictionary values, in the
    ''' dictionary's enumeration order. The caller may change the list without touching the tree.
    ''' </summary>
    Private Function GetMarzTowns(ByVal m As Marz) As List(Of Town)
        Dim townList As New List(Of Town)
        For Each item As Town In m.Town.Values
            townList.Add(item)
        Next
        Return townList
    End Function
    Private Function GetTownCommunities(ByVal t As Town) As List(Of Community)
        Dim communityList As New List(Of Community)
        For Each item As Community In t.Community.Values
            communityList.Add(item)
        Next
        Return communityList
    End Function
    Private Function GetCommunityDistricts(ByVal c As Community) As List(Of District)
        Dim districtList As New List(Of District)
        For Each item As District In c.District.Values
            districtList.Add(item)
        Next
        Return districtList
    End Function
    Private Function GetDistrictStreets(ByVal d As District) As List(Of Street)
        Dim streetList As New List(Of Street)
        For Each item As Street In d.Street.Values
            streetList.Add(item)
        Next
        Return streetList
    End Function
    Private Function GetStreetHouses(ByVal s As Street) As List(Of House)
        Dim houseList As New List(Of House)
        For Each item As House In s.House.Values
            houseList.Add(item)
        Next
        Return houseList
    End Function

    ''' <summary>
    ''' Fills m_FillMarz with the distinct marz IDs of addresses whose country_id equals ArmeniaID
    ''' or KarabaxID. The query runs only while the list is empty, so later calls reuse the cached
    ''' entries.
    ''' </summary>
    Private Sub GetFillingMarz()
        If m_FillMarz.Count = 0 Then

            Dim query As New StringBuilder
            ' AppendFormat adds no line break, so the leading and trailing spaces inside each
            ' fragment keep the SQL keywords separated.
            query.AppendLine(" SELECT marz_id ")
            query.AppendLine(" FROM address ")
            query.AppendFormat(" WHERE country_id = {0} OR country_id = {1} ", ArmeniaID, KarabaxID)
            query.AppendLine(" GROUP BY marz_id ")
            Dim table As DataTable = ExecuteQuery(query.ToString())

            For Each row As DataRow In table.Rows
                ' IDs above 1 take their names from m_Marzes, so each such ID must already be a
                ' key there. An ID of 1 or lower gets an "<empty>" label with text ID 1 instead.
                If CInt(row(0)) > 1 Then
                    m_FillMarz.Add(New Marz(CInt(row(0)), m_Marzes(CInt(row(0)))))
                Else
                    m_FillMarz.Add(New Marz(CInt(row(0)), New MultiLanguageText(1, True, "<empty>")))
                End If
            Next
        End If

        ' Sorting runs on every call, including when the cached list was kept.
        m_FillMarz.Sort()
    End Sub
    ''' <summary>
    ''' Collects every distinct country_id with no country filter. The entries are built as Marz
    ''' objects, named from m_Countries for IDs above 1, and sorted with GeoInfo.CompareSort rather
    ''' than the default comparison.
    ''' </summary>
    Private Sub GetFillingCountry()
        If m_FillCountry.Count = 0 Then

            Dim query As New StringBuilder
            query.AppendLine(" SELECT country_id ")
            query.AppendLine(" FROM address ")
            query.AppendLine(" GROUP BY country_id ")
            Dim table As DataTable = ExecuteQuery(query.ToString())

            For Each row As DataRow In table.Rows
                If CInt(row(0)) > 1 Then
                    m_FillCountry.Add(New Marz(CInt(row(0)), m_Countries(CInt(row(0)))))
                Else
                    m_FillCountry.Add(New Marz(CInt(row(0)), New MultiLanguageText(1, True, "<empty>")))
                End If
            Next
        End If

        m_FillCountry.Sort(AddressOf GeoInfo.CompareSort)
    End Sub
    ''' <summary>
    ''' Same caching pattern for town IDs within the two countries, with names taken from m_Towns.
    ''' </summary>
    Private Sub GetFillingTownVillage()
        If m_FillTownVillage.Count = 0 Then

            Dim query As New StringBuilder
            query.AppendLine(" SELECT town_id ")
            query.AppendLine(" FROM address ")
            query.AppendFormat(" WHERE country_id = {0} OR country_id = {1} ", ArmeniaID, KarabaxID)
            query.AppendLine(" GROUP BY town_id ")
            Dim table As DataTable = ExecuteQuery(query.ToString())

            For Each row As DataRow In table.Rows
                If CInt(row(0)) > 1 Then
                    m_FillTownVillage.Add(New Town(CInt(row(0)), m_Towns(CInt(row(0)))))
                Else
                    m_FillTownVillage.Add(New Town(CInt(row(0)), New MultiLanguageText(1, True, "<empty>")))
                End If
            Next
        End If

        m_FillTownVillage.Sort()
    End Sub
    ''' <summary>
    ''' Same caching pattern for community IDs, with names taken from m_Communities.
    ''' </summary>
    Private Sub GetFillingCommunity()
        If m_FillCommunity.Count = 0 Then

            Dim query As New StringBuilder
            query.AppendLine(" SELECT community_id ")
            query.AppendLine(" FROM address ")
            query.AppendFormat(" WHERE country_id = {0} OR country_id = {1} ", ArmeniaID, KarabaxID)
            query.AppendLine(" GROUP BY community_id ")
            Dim table As DataTable = ExecuteQuery(query.ToString())

            For Each row As DataRow In table.Rows
                If CInt(row(0)) > 1 Then
                    m_FillCommunity.Add(New Community(CInt(row(0)), m_Communities(CInt(row(0)))))
                Else
                    m_FillCommunity.Add(New Community(CInt(row(0)), New MultiLanguageText(1, True, "<empty>")))
                End If
            Next
        End If

        m_FillCommunity.Sort()
    End Sub
    ''' <summary>
    ''' Same caching pattern for district IDs, with names taken from m_Districts.
    ''' </summary>
    Private Sub GetFillingDistrict()
        If m_FillDistrict.Count = 0 Then

            Dim query As New StringBuilder
            query.AppendLine(" SELECT district_id ")
            query.AppendLine(" FROM address ")
            query.AppendFormat(" WHERE country_id = {0} OR country_id = {1} ", ArmeniaID, KarabaxID)
            query.AppendLine(" GROUP BY district_id ")
            Dim table As DataTable = ExecuteQuery(query.ToString())

            For Each row As DataRow In table.Rows
                If CInt(row(0)) > 1 Then
                    m_FillDistrict.Add(New District(CInt(row(0)), m_Districts(CInt(row(0)))))
                Else
                    m_FillDistrict.Add(New District(CInt(row(0)), New MultiLanguageText(1, True, "<empty>")))
                End If
            Next
        End If

        m_FillDistrict.Sort()
    End Sub
End Class
