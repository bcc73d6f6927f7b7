' Fills the search form's combo boxes. There are two flat lists, worker count and property form,
' each led by an "<any>" entry, and a chain of address combos from Marz down to House.
' FillAddresses detaches the shared SelectedIndexChanged handler, lets each Fill method bind its
' m_Fill list behind a placeholder of ID -1, and then reattaches the handler. Each bound list gets
' a parallel OtherSource array of ENG-RUS-ARM strings from GetAllLangs. ChangeMarz narrows the
' lower combos to the chosen Marz's descendants, or falls back to FillAddresses for the
' placeholder or an unknown ID. House entries are also merged by displayed text through
' UniqueGeoInfo.
Imports DataStructuresCS.Serialization.Geo

Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the worker count combo with one "&lt;any&gt;" entry followed by one entry per key
    ''' of m_WorkerNumbers, with text in the current display language. The "&lt;any&gt;" add always
    ''' runs, so the item count is at least 1 and index 0, the "&lt;any&gt;" entry, always ends up
    ''' selected.
    ''' </summary>
    Private Sub FillWorkersCount()
        Me.ComboBox_MembersCount.Items.Clear()

        Dim item As ID_Name

        'Add <any> option
        Do While m_WorkerNumbers.ContainsKey(m_anyworkercountID)
            ' Raises the "<any>" ID until it is not a real key, so it can never be mistaken for
            ' one. For example, with keys 0, 1 and 2 and a starting value of 0, the ID becomes 3.
            ' The field keeps the raised value for later calls.
            m_anyworkercountID += 1
        Loop
        With m_WorkerNumbers.Keys
            Me.ComboBox_MembersCount.Items.Add(New ID_Name(m_anyworkercountID, _
                                                           SmartTranslateForm.Ch.g_Translator.TranslateString("<any>", Me.m_CurrentDisplayLang)))

            For Each key As Integer In m_WorkerNumbers.Keys
                ' Entries follow the dictionary's key enumeration order; no sorting is applied.
                item = New ID_Name(key, m_WorkerNumbers(key).Prop_Text(Me.m_CurrentDisplayLang))
                Me.ComboBox_MembersCount.Items.Add(item)
            Next
        End With

        'Set the initial index, if applicable
        If Me.ComboBox_MembersCount.Items.Count > 0 Then _
        Me.ComboBox_MembersCount.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same pattern as FillWorkersCount, applied to m_PropertyForms, its own "&lt;any&gt;" ID field
    ''' and the privacy form combo.
    ''' </summary>
    Private Sub FillPrivacyForm()
        Me.ComboBox_PrivacyForm.Items.Clear()

        Dim item As ID_Name

        'Add <any> option
        Do While m_PropertyForms.ContainsKey(m_anyprivacyformID)
            ' Keeps m_anyprivacyformID clear of every real property form key, as the worker count
            ' loop does.
            m_anyprivacyformID += 1
        Loop
        With m_PropertyForms.Keys
            Me.ComboBox_PrivacyForm.Items.Add(New ID_Name(m_anyprivacyformID, _
                                                           SmartTranslateForm.Ch.g_Translator.TranslateString("<any>", Me.m_CurrentDisplayLang)))

            For Each key As Integer In m_PropertyForms.Keys
                item = New ID_Name(key, m_PropertyForms(key).Prop_Text(Me.m_CurrentDisplayLang))
                Me.ComboBox_PrivacyForm.Items.Add(item)
            Next
        End With

        'Set the initial index, if applicable
        If Me.ComboBox_PrivacyForm.Items.Count > 0 Then _
        Me.ComboBox_PrivacyForm.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the ComboBoxes with the address listing values, to be used in searching.
    ''' </summary>
    Private Sub FillAddresses()
        'Remove the EventHandlers for the Address ComboBoxes.
        RemoveHandler ComboBox_Marz.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        ' All six address combos lose the shared handler before any DataSource or SelectedIndex is
        ' changed. This keeps the handler from running against partly rebuilt lists while the Fill
        ' methods work.
        RemoveHandler ComboBox_Town.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        RemoveHandler ComboBox_Community.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        RemoveHandler ComboBox_District.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        RemoveHandler ComboBox_Street.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        RemoveHandler ComboBox_House.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged

        'Fill the controls
        FillCountry()
        ' Each Fill method reads only its own m_Fill field, so every level is reset to its
        ' complete list regardless of what the others hold.
        FillMarz()
        FillTownVillage()
        FillCommunity()
        FillDistrict()
        FillStreet()
        FillHouse()

        'Add back the EventHandler
        AddHandler ComboBox_Marz.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        ' The handler is reattached only after every combo is filled, so selection changes made
        ' during the fill are not seen by it.
        AddHandler ComboBox_Town.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        AddHandler ComboBox_Community.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        AddHandler ComboBox_District.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        AddHandler ComboBox_Street.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
        AddHandler ComboBox_House.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Fills the ComboBoxes with the loaded address information.
    ''' </summary>
    Private Sub FillAllAddresses()

        ' Each temporary list is seeded with one entry of ID 1, built from MultiLanguageText(1,
        ' True), ahead of the collected items.
        Dim m_tempTown As New List(Of Town)()
        m_tempTown.Add(New Town(1, New DataStructuresCS.MultiLanguageText(1, True)))
        Dim m_tempCommunity As New List(Of Community)()
        m_tempCommunity.Add(New Community(1, New DataStructuresCS.MultiLanguageText(1, True)))
        Dim m_tempDistrict As New List(Of District)()
        m_tempDistrict.Add(New District(1, New DataStructuresCS.MultiLanguageText(1, True)))
        Dim m_tempStreet As New List(Of Street)()
        m_tempStreet.Add(New Street(1, New DataStructuresCS.MultiLanguageText(1, True)))
        Dim m_tempHouse As New List(Of House)()
        m_tempHouse.Add(New House(1, New DataStructuresCS.MultiLanguageText(1, True)))

        ' Walks every Marz item in the combo and each nested dictionary down to houses. An entry
        ' is collected only when its CurrentText is non-empty, but its children are visited either
        ' way.
        For Each marzItem As Marz In Me.ComboBox_Marz.Items
            For Each townItem As Town In marzItem.Town.Values
                If townItem.CurrentText <> "" Then
                    m_tempTown.Add(townItem)
                End If

                For Each communityItem As Community In townItem.Community.Values
                    If communityItem.CurrentText <> "" Then
                        m_tempCommunity.Add(communityItem)
                    End If

                    For Each districtItem As District In communityItem.District.Values
                        If districtItem.CurrentText <> "" Then
                            m_tempDistrict.Add(districtItem)
                        End If

                        For Each streetItem As Street In districtItem.Street.Values
                            If streetItem.CurrentText <> "" Then
                                m_tempStreet.Add(streetItem)
                            End If

                            For Each houseItem As House In streetItem.House.Values
                                If houseItem.CurrentText <> "" Then
                                    m_tempHouse.Add(houseItem)
                                End If
                            Next 'House
                        Next 'Street
                    Next 'District
                Next 'Community
            Next 'Town
        Next 'Marz

        ' Sorting uses each geo type's default comparison.
        m_tempTown.Sort()
        m_tempCommunity.Sort()
        m_tempDistrict.Sort()
        m_tempStreet.Sort()
        m_tempHouse.Sort()
    End Sub

    ''' <summary>
    ''' Gets the filling geo information, for Country, Marz, Towns, Communities, Districts, Streets and Houses.
    ''' </summary>
    Private Sub GetFillingAddresses()
        ' Runs the per-level GetFilling methods in hierarchy order, from country down to house.
        GetFillingCountry()
        GetFillingMarz()
        GetFillingTownVillage()
        GetFillingCommunity()

        GetFillingDistrict()
        GetFillingStreet()
        GetFillingHouse()
    End Sub

    ''' <summary>
    ''' Builds one string per item, in list order, from the item's text in the three interface
    ''' languages. For example, texts "A", "B" and "C" give "A-B-C". Index i of the result matches
    ''' item i of the list, so the array must be rebuilt whenever the bound list changes.
    ''' </summary>
    Private Function GetAllLangs(Of T As GeoInfo)(ByVal info As List(Of T)) As String()

        Dim results As New List(Of String)

        For Each item As T In info
            results.Add([String].Format("{0}-{1}-{2}", _
                                        item(SmartTranslateForm.En_InterfaceLanguages.ENG), _
                                        item(SmartTranslateForm.En_InterfaceLanguages.RUS), _
                                        item(SmartTranslateForm.En_InterfaceLanguages.ARM)))
        Next

        Return results.ToArray()
    End Function

    Private Sub FillMarz()
        ' Binding an empty list first drops the previous items before the new list is assigned.
        Me.ComboBox_Marz.DataSource = New List(Of Marz)()

        ' Copies m_FillMarz into a new list, so inserting the placeholder leaves the field
        ' unchanged. The placeholder's ID of -1 is what ChangeMarz treats as a request to reload
        ' every level.
        Dim source = New List(Of GeoInfo)(m_FillMarz)
        source.Insert(0, New Marz(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))

        Me.ComboBox_Marz.DataSource = source
        ' Built from the same list, after the insert, so OtherSource lines up with the combo's
        ' items, placeholder included.
        Me.ComboBox_Marz.OtherSource = GetAllLangs(source)

        ' The test uses m_FillMarz, not source. When the field is empty, the combo holds only
        ' "<any>" and SelectedIndex is not set here.
        If Me.m_FillMarz.Count > 0 Then
            Me.ComboBox_Marz.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Same pattern as FillMarz for towns. FillCommunity, FillDistrict and FillStreet below repeat
    ''' it for their own fields and combos.
    ''' </summary>
    Private Sub FillTownVillage()

        Me.ComboBox_Town.DataSource = New List(Of Town)()

        Dim source = New List(Of GeoInfo)(m_FillTownVillage)
        source.Insert(0, New Town(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))

        Me.ComboBox_Town.DataSource = source
        Me.ComboBox_Town.OtherSource = GetAllLangs(source)

        If Me.m_FillTownVillage.Count > 0 Then
            Me.ComboBox_Town.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Community level of the FillMarz pattern.
    ''' </summary>
    Private Sub FillCommunity()
        Me.ComboBox_Community.DataSource = New List(Of Community)()

        Dim source = New List(Of GeoInfo)(m_FillCommunity)
        source.Insert(0, New Community(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))

        Me.ComboBox_Community.DataSource = source
        Me.ComboBox_Community.OtherSource = GetAllLangs(source)

        If Me.m_FillCommunity.Count > 0 Then
            Me.ComboBox_Community.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' District level of the FillMarz pattern.
    ''' </summary>
    Private Sub FillDistrict()
        Me.ComboBox_District.DataSource = New List(Of District)()

        Dim source = New List(Of GeoInfo)(m_FillDistrict)
        source.Insert(0, New District(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))

        Me.ComboBox_District.DataSource = source
        Me.ComboBox_District.OtherSource = GetAllLangs(source)

        If Me.m_FillDistrict.Count > 0 Then
            Me.ComboBox_District.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Street level of the FillMarz pattern.
    ''' </summary>
    Private Sub FillStreet()
        Me.ComboBox_Street.DataSource = New List(Of Street)()

        Dim source = New List(Of GeoInfo)(m_FillStreet)
        source.Insert(0, New Street(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))

        Me.ComboBox_Street.DataSource = source
        Me.ComboBox_Street.OtherSource = GetAllLangs(source)

        If Me.m_FillStreet.Count > 0 Then
            Me.ComboBox_Street.SelectedIndex = 0
        End If

    End Sub

    Private Sub FillHouse()
        Me.ComboBox_House.DataSource = New List(Of House)()

        ' Unlike the other levels, houses pass through UniqueGeoInfo, so houses sharing a
        ' displayed text appear as one entry. That call also rewrites the IDs of the objects held
        ' in m_FillHouse.
        Dim source = Me.UniqueGeoInfo(m_FillHouse)
        source.Insert(0, New House(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))

        Me.ComboBox_House.DataSource = source
        Me.ComboBox_House.OtherSource = GetAllLangs(source)

        ' The count is taken from m_FillHouse before merging. Any non-empty input leaves at least
        ' one merged entry, so the test matches the merged list.
        If Me.m_FillHouse.Count > 0 Then
            Me.ComboBox_House.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Keeps the first item for each CurrentText, in input order, and makes that item's IDs hold
    ''' the ID of every item sharing the text. For example, houses (5,"12"), (9,"12") and (7,"14")
    ''' give two entries: ID 5 with IDs {5, 9}, and ID 7 with IDs {7}.
    ''' </summary>
    Private Function UniqueGeoInfo(Of T As GeoInfo)(ByVal info As List(Of T)) As List(Of T)
        Dim results As List(Of T) = New List(Of T)()
        Dim dict As Dictionary(Of String, T) = New Dictionary(Of String, T)()
        For Each x As T In info
            ' Clearing first means IDs reflect only this call, even when the same objects were
            ' merged before.
            x.IDs.Clear()
        Next

        For Each x As T In info
            If Not dict.ContainsKey(x.CurrentText) Then
                dict.Add(x.CurrentText, x)
                results.Add(x)
            End If

            ' This runs for every item, including the one just stored, so the kept item's IDs
            ' begin with its own ID.
            dict(x.CurrentText).IDs.Add(x.ID)
        Next

        Return results

    End Function

    ''' <summary>
    ''' When a Marz is changed in the ComboBox, this method fills in the other ComboBoxes on the form with
    '''   the appropriate address listings.
    ''' </summary>
    Private Sub ChangeMarz()
        ' With no selection, nothing is changed.
        If Me.ComboBox_Marz.SelectedItem IsNot Nothing Then
            ' A negative ID is the "<any>" placeholder. An ID missing from _AllAddresses also
            ' falls back to FillAddresses, which rebinds every address combo, the Marz combo
            ' included.
            If DirectCast(Me.ComboBox_Marz.SelectedItem, Marz).ID < 0 OrElse Not _AllAddresses.ContainsKey(DirectCast(Me.ComboBox_Marz.SelectedItem, Marz).ID) Then
                ' Attempt to reload the standard views ...
                Me.FillAddresses()
            Else
                ' The Marz is taken from _AllAddresses by ID, so the hierarchy walked below comes
                ' from that dictionary rather than from the combo item.
                Dim selectedMarz As Marz = _AllAddresses(DirectCast(Me.ComboBox_Marz.SelectedItem, Marz).ID)

                'Because we aren't searching for entire address chains,
                '  just Town, Community, District, Street, and House, we just have to create a flat list
                '  of the desired locations.
                Dim towns As List(Of Town) = GetMarzTowns(selectedMarz)
                ' Each level is gathered from every item of the level above through the Get
                ' helpers. A child reachable through more than one parent is added once per parent
                ' here and removed later by the ID pass.
                Dim communities As New List(Of Community)()

                For Each townItem As Town In towns
                    Dim comms = GetTownCommunities(townItem)
                    For Each comm As Community In comms
                        communities.Add(comm)
                    Next
                Next

                ' Districts come from the raw communities list, so a community listed twice
                ' contributes its districts twice until the ID pass.
                Dim districts As New List(Of District)()
                For Each communityItem As Community In communities
                    Dim dists = GetCommunityDistricts(communityItem)
                    For Each dist As District In dists
                        districts.Add(dist)
                    Next
                Next

                Dim streets As New List(Of Street)()
                For Each districtItem As District In districts
                    Dim strs = GetDistrictStreets(districtItem)
                    For Each strt As Street In strs
                        streets.Add(strt)
                    Next
                Next

                Dim houses As New List(Of House)()
                For Each streetItem As Street In streets
                    Dim hss = GetStreetHouses(streetItem)
                    For Each hse As House In hss
                        houses.Add(hse)
                    Next
                Next


                ' Removes duplicates by ID, keeping the first object seen for each ID. The order
                ' of Values does not matter because the lists are sorted afterwards.
                Dim uniqueTowns As New Dictionary(Of Integer, Town)()
                For Each townItem As Town In towns
                    If Not uniqueTowns.ContainsKey(townItem.ID) Then uniqueTowns.Add(townItem.ID, townItem)
                Next
                towns.Clear()
                towns.AddRange(uniqueTowns.Values)


                Dim uniqueCom As New Dictionary(Of Integer, Community)()
                For Each communityItem As Community In communities
                    If Not uniqueCom.ContainsKey(communityItem.ID) Then uniqueCom.Add(communityItem.ID, communityItem)
                Next
                communities.Clear()
                communities.AddRange(uniqueCom.Values)

                Dim uniqueDis As New Dictionary(Of Integer, District)()
                For Each districtItem As District In districts
                    If Not uniqueDis.ContainsKey(districtItem.ID) Then uniqueDis.Add(districtItem.ID, districtItem)
                Next
                districts.Clear()
                districts.AddRange(uniqueDis.Values)

                Dim uniqueSt As New Dictionary(Of Integer, Street)()
                For Each streetItem As Street In streets
                    If Not uniqueSt.ContainsKey(streetItem.ID) Then uniqueSt.Add(streetItem.ID, streetItem)
                Next
                streets.Clear()
                streets.AddRange(uniqueSt.Values)

                Dim uniqueHo As New Dictionary(Of Integer, House)()
                For Each houseItem As House In houses
                    If Not uniqueHo.ContainsKey(houseItem.ID) Then uniqueHo.Add(houseItem.ID, houseItem)
                Next
                houses.Clear()
                houses.AddRange(uniqueHo.Values)

                'Sort the lists alphabetically.
                towns.Sort()
                ' Sorting runs before the placeholder is inserted, so "<any>" stays at index 0 no
                ' matter how the comparison orders it.
                communities.Sort()
                districts.Sort()
                streets.Sort()
                houses.Sort()

                'Remove and add the original Event Handlers.
                RemoveHandler ComboBox_Town.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
                ' The handler is detached for each combo only while its DataSource and OtherSource
                ' are replaced, and is reattached right after.
                towns.Insert(0, New Town(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))
                Me.ComboBox_Town.DataSource = towns

                ' Built after the insert so the language strings match the bound items one to one.
                Me.ComboBox_Town.OtherSource = GetAllLangs(towns)
                AddHandler ComboBox_Town.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged

                'Remove and add the original Event Handlers.
                RemoveHandler ComboBox_Community.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
                communities.Insert(0, New Community(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))
                Me.ComboBox_Community.DataSource = communities

                Me.ComboBox_Community.OtherSource = GetAllLangs(communities)
                AddHandler ComboBox_Community.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged

                'Remove and add the original Event Handlers.
                RemoveHandler ComboBox_District.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
                districts.Insert(0, New District(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))
                Me.ComboBox_District.DataSource = districts

                Me.ComboBox_District.OtherSource = GetAllLangs(districts)
                AddHandler ComboBox_District.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged

                'Remove and add the original Event Handlers.
                RemoveHandler ComboBox_Street.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
                streets.Insert(0, New Street(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))
                Me.ComboBox_Street.DataSource = streets

                Me.ComboBox_Street.OtherSource = GetAllLangs(streets)
                AddHandler ComboBox_Street.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged

                'Remove and add the original Event Handlers.
                RemoveHandler ComboBox_House.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged
                ' After the ID pass, houses are also merged by text. UniqueGeoInfo returns a new
                ' list, which replaces the local one before the placeholder is added.
                houses = UniqueGeoInfo(houses)
                houses.Insert(0, New House(-1, New DataStructuresCS.MultiLanguageText(-1, True, "<any>")))
                Me.ComboBox_House.DataSource = houses

                Me.ComboBox_House.OtherSource = GetAllLangs(houses)
                AddHandler ComboBox_House.SelectedIndexChanged, AddressOf Me.ComboBox_SelectedIndexChanged

                'Make sure we set the combobox indexes to the first item, 
                '  if the DataSource can support that.
                If towns.Count > 0 Then
                    ' Each list contains at least the placeholder, so these tests always pass and
                    ' every lower combo is reset to "<any>". The handlers are attached again at
                    ' this point, so setting these indexes can raise
                    ' ComboBox_SelectedIndexChanged.
                    Me.ComboBox_Town.SelectedIndex = 0
                End If

                If communities.Count > 0 Then
                    Me.ComboBox_Community.SelectedIndex = 0
                End If

                If districts.Count > 0 Then
                    Me.ComboBox_District.SelectedIndex = 0
                End If

                If streets.Count > 0 Then
                    Me.ComboBox_Street.SelectedIndex = 0
                End If

                If houses.Count > 0 Then
                    Me.ComboBox_House.SelectedIndex = 0
                End If
            End If
        End If
    End Sub


End Class
