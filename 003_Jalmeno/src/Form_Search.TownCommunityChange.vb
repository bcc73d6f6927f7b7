' Narrows the search form's cascading address pickers after the town or community selection
' changes. Each method reads the current marz, town and community selections and finds the chosen
' item in the shared _AllAddresses tree (marz, then town, then community). It gathers the lower
' levels through the GetCommunityDistricts, GetDistrictStreets and GetStreetHouses helpers,
' removes duplicates by ID, sorts, and rebinds the lower combo boxes with an "<any>" entry on top.
' Picking an "<any>" entry (ID below zero) calls FillAddresses instead and then restores the
' higher selections that were real choices. The shared SelectedIndexChanged handler is detached
' around every rebinding.
Imports DataStructuresCS

Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebinds the community, district, street and house lists to what lies under the selected
    ''' town. It does nothing when no town is selected. It leaves every list as it was when the town
    ''' ID is not found in any scanned marz.
    ''' </summary>
    Private Sub ChangeTown()
        If ComboBox_Town.SelectedItem IsNot Nothing Then
            ' A negative ID marks the "<any>" placeholder inserted at index 0 of each list. The
            ' marz is captured before FillAddresses so a real marz choice can be reselected
            ' afterwards, while the town filter is dropped.
            If CType(ComboBox_Town.SelectedItem, Town).ID < 0 Then
                Dim tmpMarz As Marz = CType(ComboBox_Marz.SelectedItem, Marz)
                FillAddresses()
                If tmpMarz.ID >= 0 Then
                    ComboBox_Marz.SelectedItem = tmpMarz
                End If
            Else
                ' catchAll stays True when the marz is "<any>" (ID not above zero) or when a
                ' positive marz ID is absent from _AllAddresses; only a marz that is found narrows
                ' the scan. Example: marz 5 present gives alMarzes = [marz 5] and catchAll False;
                ' marz -1 gives every marz with catchAll True.
                Dim catchAll As Boolean = True
                Dim alMarzes As New List(Of Marz)
                If CType(ComboBox_Marz.SelectedItem, Marz).ID > 0 Then
                    If _AllAddresses.ContainsKey(CType(ComboBox_Marz.SelectedItem, Marz).ID) Then
                        alMarzes.Add(_AllAddresses.Item(CType(ComboBox_Marz.SelectedItem, Marz).ID))
                        catchAll = False
                    End If
                Else
                    alMarzes.AddRange(_AllAddresses.Values)
                End If

                Dim selTown As Town = Nothing
                Dim alCommunities As New List(Of Community)
                ' In the catch-all case every marz in _AllAddresses is searched for the town ID.
                ' The same town ID under several marzes therefore contributes communities from
                ' each of them, and selTown ends as the last match.
                If catchAll Then
                    For Each alM As Marz In _AllAddresses.Values
                        If alM.Town.ContainsKey(CType(ComboBox_Town.SelectedItem, Town).ID) Then
                            selTown = CType(alM.Town(CType(ComboBox_Town.SelectedItem, Town).ID), Town)
                            ' Town ID 1 is treated apart: communities of town 1 are gathered from
                            ' every marz in alMarzes, not just this one. In the catch-all path
                            ' this repeats once per marz holding town 1, and the ID dedupe below
                            ' collapses the repeats.
                            If selTown.ID <> 1 Then
                                alCommunities.AddRange(GetTownCommunities(selTown))
                            Else
                                For Each alM2 As Marz In alMarzes
                                    If alM2.Town.ContainsKey(CType(ComboBox_Town.SelectedItem, Town).ID) Then
                                        alCommunities.AddRange(GetTownCommunities(CType(alM2.Town(CType(ComboBox_Town.SelectedItem, Town).ID), Town)))
                                    End If
                                Next
                            End If
                        End If
                    Next
                Else
                    ' With one found marz, alMarzes has a single entry, so the inner loop for town
                    ' 1 reads that same marz again.
                    For Each alM As Marz In alMarzes
                        If alM.Town.ContainsKey(CType(ComboBox_Town.SelectedItem, Town).ID) Then
                            selTown = CType(alM.Town(CType(ComboBox_Town.SelectedItem, Town).ID), Town)
                            If selTown.ID <> 1 Then
                                alCommunities.AddRange(GetTownCommunities(selTown))
                            Else
                                For Each alM2 As Marz In alMarzes
                                    If alM2.Town.ContainsKey(CType(ComboBox_Town.SelectedItem, Town).ID) Then
                                        alCommunities.AddRange(GetTownCommunities(CType(alM2.Town(CType(ComboBox_Town.SelectedItem, Town).ID), Town)))
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
                ' Districts, streets and houses are collected level by level from the gathered
                ' communities. Until the dedupe step, any list may hold the same ID several times.
                If selTown IsNot Nothing Then
                    'fill the districts
                    Dim alDistricts As New List(Of District)
                    For Each selC As Community In alCommunities
                        Dim alD As List(Of District) = GetCommunityDistricts(selC)
                        For Each selD As District In alD
                            alDistricts.Add(selD)
                        Next
                    Next
                    'fill the streets
                    Dim alStreets As New List(Of Street)
                    For Each selD As District In alDistricts
                        Dim alS As List(Of Street) = GetDistrictStreets(selD)
                        For Each selS As Street In alS
                            alStreets.Add(selS)
                        Next
                    Next
                    'fill the houses
                    Dim alHouses As New List(Of House)
                    For Each selS As Street In alStreets
                        Dim alH As List(Of House) = GetStreetHouses(selS)
                        For Each selH As House In alH
                            alHouses.Add(selH)
                        Next
                    Next

                    ' Each dictionary keeps the first object seen for an ID and skips later ones.
                    ' The order of Values does not matter because every list is sorted right
                    ' after.
                    Dim uniqueC As New Dictionary(Of Integer, Community)
                    For Each selC As Community In alCommunities
                        If Not uniqueC.ContainsKey(selC.ID) Then
                            uniqueC.Add(selC.ID, selC)
                        End If
                    Next
                    alCommunities.Clear()
                    alCommunities.AddRange(uniqueC.Values)
                    Dim uniqueD As New Dictionary(Of Integer, District)
                    For Each selD As District In alDistricts
                        If Not uniqueD.ContainsKey(selD.ID) Then
                            uniqueD.Add(selD.ID, selD)
                        End If
                    Next
                    alDistricts.Clear()
                    alDistricts.AddRange(uniqueD.Values)
                    Dim uniqueS As New Dictionary(Of Integer, Street)
                    For Each selS As Street In alStreets
                        If Not uniqueS.ContainsKey(selS.ID) Then
                            uniqueS.Add(selS.ID, selS)
                        End If
                    Next
                    alStreets.Clear()
                    alStreets.AddRange(uniqueS.Values)
                    Dim uniqueH As New Dictionary(Of Integer, House)
                    For Each selH As House In alHouses
                        If Not uniqueH.ContainsKey(selH.ID) Then
                            uniqueH.Add(selH.ID, selH)
                        End If
                    Next
                    alHouses.Clear()
                    alHouses.AddRange(uniqueH.Values)
                    ' List.Sort uses each element type's default comparer, so these four types
                    ' must be comparable. The placeholder is inserted only after sorting so it
                    ' stays at index 0.
                    alCommunities.Sort()
                    alDistricts.Sort()
                    alStreets.Sort()
                    alHouses.Sort()
                    ' The handler is removed before DataSource is replaced so rebinding does not
                    ' invoke ComboBox_SelectedIndexChanged while the lists are being rebuilt. It
                    ' is added back once DataSource and OtherSource are set.
                    RemoveHandler ComboBox_Community.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                    ' The ID -1 is what the ID < 0 checks recognize as "<any>"; choosing this
                    ' entry sends ChangeCommunity into its FillAddresses reset branch.
                    alCommunities.Insert(0, New Community(-1, New MultiLanguageText(-1, True, "<any>")))
                    ComboBox_Community.DataSource = alCommunities
                    ' GetAllLangs receives the list after the placeholder is inserted, so the
                    ' placeholder is part of what OtherSource is built from.
                    ComboBox_Community.OtherSource = GetAllLangs(alCommunities)
                    AddHandler ComboBox_Community.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                    RemoveHandler ComboBox_District.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                    alDistricts.Insert(0, New District(-1, New MultiLanguageText(-1, True, "<any>")))
                    ComboBox_District.DataSource = alDistricts
                    ComboBox_District.OtherSource = GetAllLangs(alDistricts)
                    AddHandler ComboBox_District.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                    RemoveHandler ComboBox_Street.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                    alStreets.Insert(0, New Street(-1, New MultiLanguageText(-1, True, "<any>")))
                    ComboBox_Street.DataSource = alStreets
                    ComboBox_Street.OtherSource = GetAllLangs(alStreets)
                    AddHandler ComboBox_Street.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                    RemoveHandler ComboBox_House.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                    ' Houses, already deduplicated by ID and sorted, also pass through
                    ' UniqueGeoInfo before the placeholder is added, so the placeholder never
                    ' reaches that call.
                    alHouses = UniqueGeoInfo(Of House)(alHouses)
                    alHouses.Insert(0, New House(-1, New MultiLanguageText(-1, True, "<any>")))
                    ComboBox_House.DataSource = alHouses
                    ComboBox_House.OtherSource = GetAllLangs(alHouses)
                    AddHandler ComboBox_House.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                    ' Each list holds at least its placeholder, so these assignments select the
                    ' "<any>" entry. They run with the handlers attached again.
                    If alCommunities.Count > 0 Then
                        ComboBox_Community.SelectedIndex = 0
                    End If

                    If alDistricts.Count > 0 Then
                        ComboBox_District.SelectedIndex = 0
                    End If

                    If alStreets.Count > 0 Then
                        ComboBox_Street.SelectedIndex = 0
                    End If

                    If alHouses.Count > 0 Then
                        ComboBox_House.SelectedIndex = 0
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same narrowing one level lower. The selected community's districts, streets and
    ''' houses are rebound, while the marz, town and community lists keep their items.
    ''' </summary>
    Private Sub ChangeCommunity()
        If ComboBox_Community.SelectedItem IsNot Nothing Then
            ' For the "<any>" community, both the marz and the town are captured before
            ' FillAddresses. Each is restored afterwards only if it was a real choice (ID zero or
            ' above), the marz first and then the town.
            If CType(ComboBox_Community.SelectedItem, Community).ID < 0 Then
                Dim tmpMarz As Marz = CType(ComboBox_Marz.SelectedItem, Marz)
                Dim tmpTown As Town = CType(ComboBox_Town.SelectedItem, Town)
                FillAddresses()
                If tmpMarz.ID >= 0 Then
                    ComboBox_Marz.SelectedItem = tmpMarz
                End If
                If tmpTown.ID >= 0 Then
                    ComboBox_Town.SelectedItem = tmpTown
                End If
            Else
                Dim catchAll As Boolean = False
                Dim alMarzes As New List(Of Marz)
                ' The marz scope is chosen as in ChangeTown. A positive ID found in _AllAddresses
                ' gives one marz, "<any>" gives every marz, and a positive ID that is missing
                ' gives an empty scope.
                If CType(ComboBox_Marz.SelectedItem, Marz).ID > 0 Then
                    If _AllAddresses.ContainsKey(CType(ComboBox_Marz.SelectedItem, Marz).ID) Then
                        alMarzes.Add(_AllAddresses.Item(CType(ComboBox_Marz.SelectedItem, Marz).ID))
                        catchAll = False
                    End If
                Else
                    alMarzes.AddRange(_AllAddresses.Values)
                End If

                ' alTowns narrows the scope by the town selection. A positive town ID adds that
                ' town from each scoped marz that has it; any other ID adds every town of every
                ' scoped marz. Example: marz "<any>" and town 7 present under two marzes gives
                ' alTowns both town objects.
                Dim alTowns As New List(Of GeoInfo)
                For Each alM As Marz In alMarzes
                    If CType(ComboBox_Town.SelectedItem, Town).ID > 0 Then
                        If alM.Town.ContainsKey(CType(ComboBox_Town.SelectedItem, Town).ID) Then
                            alTowns.Add(alM.Town(CType(ComboBox_Town.SelectedItem, Town).ID))
                            catchAll = False
                        End If
                    Else
                        alTowns.AddRange(alM.Town.Values)
                    End If
                Next

                Dim selCom As Community = Nothing
                Dim alDistricts As New List(Of District)
                If catchAll Then
                    For Each alM As Marz In _AllAddresses.Values
                        For Each alT As Town In alM.Town.Values
                            If alT.Community.ContainsKey(CType(ComboBox_Community.SelectedItem, Community).ID) Then
                                selCom = CType(alT.Community(CType(ComboBox_Community.SelectedItem, Community).ID), Community)
                                If selCom.ID <> 1 Then
                                    alDistricts.AddRange(GetCommunityDistricts(selCom))
                                Else
                                    For Each alT2 As Town In alTowns
                                        If alT2.Community.ContainsKey(CType(ComboBox_Community.SelectedItem, Community).ID) Then
                                            alDistricts.AddRange(GetCommunityDistricts(CType(alT2.Community(CType(ComboBox_Community.SelectedItem, Community).ID), Community)))
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    Next
                Else
                    ' Each town in scope that holds the community ID contributes that community's
                    ' districts, and selCom ends as the last match. If no town holds the ID,
                    ' selCom stays Nothing and no list is rebound.
                    For Each alT As Town In alTowns
                        If alT.Community.ContainsKey(CType(ComboBox_Community.SelectedItem, Community).ID) Then
                            selCom = CType(alT.Community(CType(ComboBox_Community.SelectedItem, Community).ID), Community)
                            ' Community ID 1 pulls the districts of community 1 from every town in
                            ' alTowns. The outer loop repeats this for each such town, so the same
                            ' districts are added several times until the dedupe.
                            If selCom.ID <> 1 Then
                                alDistricts.AddRange(GetCommunityDistricts(selCom))
                            Else
                                For Each alT2 As Town In alTowns
                                    If alT2.Community.ContainsKey(CType(ComboBox_Community.SelectedItem, Community).ID) Then
                                        alDistricts.AddRange(GetCommunityDistricts(CType(alT2.Community(CType(ComboBox_Community.SelectedItem, Community).ID), Community)))
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
                ' Streets and houses are gathered from the districts as in ChangeTown. All three
                ' levels are then deduplicated by ID, keeping the first object, and sorted before
                ' the placeholders go in.
                If selCom IsNot Nothing Then
                    'fill the streets
                    Dim alStreets As New List(Of Street)
                    For Each selD As District In alDistricts
                        Dim alS As List(Of Street) = GetDistrictStreets(selD)
                        For Each selS As Street In alS
                            alStreets.Add(selS)
                        Next
                    Next
                    'fill the houses
                    Dim alHouses As New List(Of House)
                    For Each selS As Street In alStreets
                        Dim alH As List(Of House) = GetStreetHouses(selS)
                        For Each selH As House In alH
                            alHouses.Add(selH)
                        Next
                    Next

                    Dim uniqueD As New Dictionary(Of Integer, District)
                    For Each selD As District In alDistricts
                        If Not uniqueD.ContainsKey(selD.ID) Then
                            uniqueD.Add(selD.ID, selD)
                        End If
                    Next
                    alDistricts.Clear()
                    alDistricts.AddRange(uniqueD.Values)
                    Dim uniqueS As New Dictionary(Of Integer, Street)
                    For Each selS As Street In alStreets
                        If Not uniqueS.ContainsKey(selS.ID) Then
                            uniqueS.Add(selS.ID, selS)
                        End If
                    Next
                    alStreets.Clear()
                    alStreets.AddRange(uniqueS.Values)
                    Dim uniqueH As New Dictionary(Of Integer, House)
                    For Each selH As House In alHouses
                        If Not uniqueH.ContainsKey(selH.ID) Then
                            uniqueH.Add(selH.ID, selH)
                        End If
                    Next
                    alHouses.Clear()
                    alHouses.AddRange(uniqueH.Values)
                    alDistricts.Sort()
                    alStreets.Sort()
                    alHouses.Sort()
                    ' Only the district, street and house boxes are rebound here, with the same
                    ' detach, bind and reattach pattern. The community box keeps its items and
                    ' current selection.
                    RemoveHandler ComboBox_District.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                    alDistricts.Insert(0, New District(-1, New MultiLanguageText(-1, True, "<any>")))
                    ComboBox_District.DataSource = alDistricts
                    ComboBox_District.OtherSource = GetAllLangs(alDistricts)
                    AddHandler ComboBox_District.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                    RemoveHandler ComboBox_Street.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                    alStreets.Insert(0, New Street(-1, New MultiLanguageText(-1, True, "<any>")))
                    ComboBox_Street.DataSource = alStreets
                    ComboBox_Street.OtherSource = GetAllLangs(alStreets)
                    AddHandler ComboBox_Street.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                    RemoveHandler ComboBox_House.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                    ' As in ChangeTown, houses go through UniqueGeoInfo before the "<any>" house
                    ' is inserted at index 0.
                    alHouses = UniqueGeoInfo(Of House)(alHouses)
                    alHouses.Insert(0, New House(-1, New MultiLanguageText(-1, True, "<any>")))
                    ComboBox_House.DataSource = alHouses
                    ComboBox_House.OtherSource = GetAllLangs(alHouses)
                    AddHandler ComboBox_House.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged

                    ' The placeholders keep every count at one or more, so each rebound box ends
                    ' on its "<any>" entry.
                    If alDistricts.Count > 0 Then
                        ComboBox_District.SelectedIndex = 0
                    End If

                    If alStreets.Count > 0 Then
                        ComboBox_Street.SelectedIndex = 0
                    End If

                    If alHouses.Count > 0 Then
                        ComboBox_House.SelectedIndex = 0
                    End If
                End If
            End If
        End If
    End Sub
End Class
