' Shows two three-level classifier dictionaries, BD and YP, as a checkable tree filtered by search
' terms, and collects the level-3 IDs the user ticks. FillTree rebuilds the whole tree from the
' dictionaries on every call: it sorts each level, keeps entries whose text contains every search
' term, appends firm counts and "see too" references taken from the four see-too maps, and sets
' each root's Tag to the selection list for that directory. FillSelectedOffers walks the checked
' nodes into those lists; it runs on every check change through DrawLabel and again on OK, and the
' Prop_ properties expose the results. m_SkipCollapse stops the AfterCheck handler from reacting
' while the code itself changes check states through ChangeNodeState.
#Region "Imports"
Imports SmartTranslateForm
Imports DataStructuresCS
Imports DataStructuresCS.Utilities
Imports System.Windows.Forms
#End Region

''' <summary>
''' After OK the selection is read through the three Prop_ properties, which Button_OK_Click has
''' just refreshed through FillSelectedOffers.
''' </summary>
Public Class Form_Classificator
#Region "Members"
    ''' <summary>
    ''' Level-1 entries keyed by integer; the see-too lookups test these keys against Prop_Value1 of
    ''' a DoubleKey or TripleKey, and the Prop_Sub2 and Prop_Sub3 keys against Prop_Value2 and
    ''' Prop_Value3, so the dictionary keys and the see-too key values must use the same IDs.
    ''' </summary>
    Private m_OfferBD As Dictionary(Of Integer, ClassifierSub1)
    Private m_OfferYP As Dictionary(Of Integer, ClassifierSub1)

    ''' <summary>
    ''' These two list objects are never replaced; FillTree stores them in the root nodes' Tag and
    ''' FillSelectedOffers clears and refills them through that Tag, so the same instances serve
    ''' both.
    ''' </summary>
    Private m_SelectedOffersBD As New List(Of Integer)
    Private m_SelectedOffersYP As New List(Of Integer)
    ''' <summary>
    ''' Starts True, and FillSelectedOffers sets it True again whenever both lists end up empty,
    ''' that is when nothing is ticked.
    ''' </summary>
    Private m_SelectedOffersALL As Boolean = True

    Private m_CurrentLanguage As En_InterfaceLanguages
    ''' <summary>
    ''' Set True around calls that change check states programmatically, so that AfterCheck events
    ''' raised during them skip the collapse, the cascade and the label redraw.
    ''' </summary>
    Private m_SkipCollapse As Boolean = False

    ''' <summary>
    ''' The New instances are replaced in the constructor by the caller's dictionaries, which are
    ''' then shared by reference rather than copied.
    ''' </summary>
    Dim m_SeeToo2BD As New Dictionary(Of DoubleKey(Of Integer), List(Of DoubleKey(Of Integer)))
    Dim m_SeeToo3BD As New Dictionary(Of TripleKey(Of Integer), List(Of TripleKey(Of Integer)))
    Dim m_SeeToo2YP As New Dictionary(Of DoubleKey(Of Integer), List(Of DoubleKey(Of Integer)))
    Dim m_SeeToo3YP As New Dictionary(Of TripleKey(Of Integer), List(Of TripleKey(Of Integer)))
#End Region

    ''' <summary>
    ''' Stores the data and language, then builds the tree once with no filter; InitializeComponent
    ''' must run first because FillTree uses TreeView_Offers, Button_OK and Button_Clear.
    ''' </summary>
    Public Sub New(ByVal i_OfferBD As Dictionary(Of Integer, ClassifierSub1), _
                   ByVal i_OfferYP As Dictionary(Of Integer, ClassifierSub1), _
                   ByVal i_CurrLang As En_InterfaceLanguages, _
                   ByVal seeToo2BD As Dictionary(Of DoubleKey(Of Integer), List(Of DoubleKey(Of Integer))), _
                   ByVal seeToo3BD As Dictionary(Of TripleKey(Of Integer), List(Of TripleKey(Of Integer))), _
                   ByVal seeToo2YP As Dictionary(Of DoubleKey(Of Integer), List(Of DoubleKey(Of Integer))), _
                   ByVal seeToo3YP As Dictionary(Of TripleKey(Of Integer), List(Of TripleKey(Of Integer))))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_OfferBD = i_OfferBD
        m_OfferYP = i_OfferYP
        m_SeeToo2BD = seeToo2BD
        m_SeeToo2YP = seeToo2YP
        m_SeeToo3BD = seeToo3BD
        m_SeeToo3YP = seeToo3YP
        m_CurrentLanguage = i_CurrLang
        ' Add any initialization after the InitializeComponent() call.
        FillTree(New String() {""})
        Label_Status.Text = ""
    End Sub

    ''' <summary>
    ''' True only when every term occurs somewhere in str, ignoring case; order and overlap don't
    ''' matter. For "Bakery Goods", {"bak", "GO"} gives True and {"bak", "fish"} gives False; an
    ''' empty array also gives True because the loop never runs.
    ''' </summary>
    Private Function ContainsText(ByVal str As String, ByVal criterias() As String) As Boolean
        For Each crit In criterias
            If str.ToLower.IndexOf(crit.ToLower) = -1 Then
                Return False
            End If
        Next
        Return True
    End Function

#Region "Tree View Filling"
    ''' <summary>
    ''' Rebuilds the tree from scratch for the given terms and can be called again after
    ''' construction. Level-2 and level-3 nodes are kept by text match, level-1 nodes by having a
    ''' kept child, and each node's Tag holds its classifier object, which GetSub3IDs later casts by
    ''' level.
    ''' </summary>
    Friend Sub FillTree(ByVal searchCriterias() As String)
        TreeView_Offers.Prop_SearchArray = searchCriterias

        ' BD
        Dim treeRootBD As New TreeNode(Ch.g_Translator.TranslateString(En_Classificator.Firms.ToString) & Space(11))
        ' Name takes the integer value converted to a string, as do the BufferID names below; Tag
        ' on the root is set only later, when it is attached.
        treeRootBD.Name = CInt(En_Classificator.Firms)
        treeRootBD.NodeFont = New System.Drawing.Font(TreeView_Offers.Font, System.Drawing.FontStyle.Bold)
        ' SortedList.Add throws on a repeated key, so each Prop_Ordering value must be distinct
        ' within a level for the current language; the same holds for the level-2 list below.
        Dim sltSub1 As New SortedList(Of String, ClassifierSub1)
        For Each Classif As ClassifierSub1 In m_OfferBD.Values
            sltSub1.Add(Classif.Prop_Ordering(m_CurrentLanguage), Classif)
        Next
        For Each subclassif1 As ClassifierSub1 In sltSub1.Values
            Dim treeSub1 As New TreeNode(String.Format("{0} ({1})", subclassif1.Prop_Text(m_CurrentLanguage), subclassif1.Prop_FirmCount))
            treeSub1.Tag = subclassif1
            treeSub1.Name = subclassif1.Prop_BufferID
            Dim addparentNode As Boolean = ContainsText(subclassif1.Prop_Text(m_CurrentLanguage), searchCriterias)
            Dim sltSub2 As New SortedList(Of String, ClassifierSub2)
            For Each subclassif2 As ClassifierSub2 In subclassif1.Prop_Sub2.Values
                sltSub2.Add(subclassif2.Prop_Ordering(m_CurrentLanguage), subclassif2)
            Next
            For Each subclassif2 As ClassifierSub2 In sltSub2.Values
                Dim treeSub2 As New TreeNode(subclassif2.Prop_Text(m_CurrentLanguage))
                treeSub2.Tag = subclassif2
                treeSub2.Name = subclassif2.Prop_BufferID
                treeSub2.Text &= String.Format(" ({0})", subclassif2.Prop_FirmCount)
                ' The see-too map is keyed by the pair (level-1 ID, level-2 ID) of this node.
                Dim doublekey As New DoubleKey(Of Integer)(subclassif1.Prop_BufferID, subclassif2.Prop_BufferID)
                If m_SeeToo2BD.ContainsKey(doublekey) Then
                    ' Targets are listed comma-separated and only when they exist in the current
                    ' BD data. With targets (3,7) and (4,9) and no entry 4 in m_OfferBD, only the
                    ' text and count of (3,7) are appended; if no target exists, the node text is
                    ' left unchanged.
                    Dim strSeeToo As New Text.StringBuilder(Ch.g_Translator.TranslateString(" see too "))
                    Dim wasAdded As Boolean = False
                    For i As Integer = 0 To m_SeeToo2BD(doublekey).Count - 1
                        Dim additionalkey As DoubleKey(Of Integer) = m_SeeToo2BD(doublekey)(i)
                        If m_OfferBD.ContainsKey(additionalkey.Prop_Value1) AndAlso m_OfferBD(additionalkey.Prop_Value1).Prop_Sub2.ContainsKey(additionalkey.Prop_Value2) Then
                            If wasAdded Then
                                strSeeToo.Append(", ")
                            End If
                            strSeeToo.Append(m_OfferBD(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_Text(m_CurrentLanguage))
                            strSeeToo.AppendFormat(" ({0})", m_OfferBD(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_FirmCount)
                            wasAdded = True
                        End If
                    Next
                    If wasAdded Then
                        treeSub2.Text &= strSeeToo.ToString
                    End If
                End If
                addparentNode = addparentNode Or ContainsText(subclassif2.Prop_Text(m_CurrentLanguage), searchCriterias)

                Dim sltSub3 As New SortedList(Of String, ClassifierSub3)
                ' Tracks exact level-3 texts already taken, so a second entry with the same text
                ' under this level-2 node is dropped.
                Dim dict As New Dictionary(Of String, Boolean)
                For Each subclassif3 As ClassifierSub3 In subclassif2.Prop_Sub3.Values
                    ' A level-3 entry is kept only when its own text matches every term; a match
                    ' on a parent's text does not pull in its children.
                    If ContainsText(subclassif3.Prop_Text(m_CurrentLanguage), searchCriterias) AndAlso Not dict.ContainsKey(subclassif3.Prop_Text(m_CurrentLanguage)) Then
                        If subclassif3.Prop_Text(m_CurrentLanguage).Contains(" => ") Then
                            Dim parts() As String = subclassif3.Prop_Text(m_CurrentLanguage).Split(New String() {" => "}, StringSplitOptions.None)
                            ' Drops entries pointing to themselves: "Bread => Bread<-|" splits
                            ' into "Bread" and "Bread<-|", and removing the three-character marker
                            ' leaves "Bread" equal to the first part, so the entry is skipped.
                            If parts(1).EndsWith("<-|") AndAlso parts(0) = parts(1).Substring(0, parts(1).Length - 3) Then
                                Continue For
                            End If
                        End If
                        ' Keys are the SweepCharacters form of the text, so different texts can
                        ' produce the same key even after the exact-text check above.
                        If Not sltSub3.ContainsKey(Organization.SweepCharacters(subclassif3.Prop_Text(m_CurrentLanguage))) Then
                            sltSub3.Add(Organization.SweepCharacters(subclassif3.Prop_Text(m_CurrentLanguage)), subclassif3)
                        Else
                            ' On such a collision a number based on the current count is appended
                            ' before sweeping; with four entries present 0.25 is appended, giving
                            ' a different key so Add does not throw.
                            sltSub3.Add(Organization.SweepCharacters(subclassif3.Prop_Text(m_CurrentLanguage) & (1.0 / sltSub3.Count)), subclassif3)
                        End If
                        dict.Add(subclassif3.Prop_Text(m_CurrentLanguage), True)
                    End If
                Next
                For Each subclassif3 As ClassifierSub3 In sltSub3.Values
                    ' The " => " marker is shown as the translated "- see" text and the "<-|"
                    ' marker is removed from the displayed text.
                    Dim treeSub3 As TreeNode = treeSub2.Nodes.Add(subclassif3.Prop_Text(m_CurrentLanguage).Replace(" => ", Ch.g_Translator.TranslateString("- see", m_CurrentLanguage)).Replace("<-|", ""))
                    treeSub3.Tag = subclassif3
                    treeSub3.Name = subclassif3.Prop_BufferID
                    treeSub3.Text &= String.Format(" ({0})", subclassif3.Prop_FirmCount)
                    ' see too's
                    Dim tripleKey As New TripleKey(Of Integer)(subclassif1.Prop_BufferID, subclassif2.Prop_BufferID, subclassif3.Prop_BufferID)
                    If m_SeeToo3BD.ContainsKey(tripleKey) Then
                        Dim strSeeToo As New Text.StringBuilder(Ch.g_Translator.TranslateString(" see too "))
                        Dim wasAdded As Boolean = False
                        For i As Integer = 0 To m_SeeToo3BD(tripleKey).Count - 1
                            Dim additionalkey As TripleKey(Of Integer) = m_SeeToo3BD(tripleKey)(i)
                            ' A target is listed only if all three levels of its path exist in the
                            ' current BD data; any missing level skips it.
                            If m_OfferBD.ContainsKey(additionalkey.Prop_Value1) AndAlso m_OfferBD(additionalkey.Prop_Value1).Prop_Sub2.ContainsKey(additionalkey.Prop_Value2) AndAlso m_OfferBD(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_Sub3.ContainsKey(additionalkey.Prop_Value3) Then
                                If wasAdded Then
                                    strSeeToo.Append(", ")
                                End If
                                strSeeToo.Append(m_OfferBD(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_Sub3(additionalkey.Prop_Value3).Prop_Text(m_CurrentLanguage).Replace(" => ", Ch.g_Translator.TranslateString("- see", m_CurrentLanguage)))
                                strSeeToo.AppendFormat(" ({0})", m_OfferBD(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_Sub3(additionalkey.Prop_Value3).Prop_FirmCount)
                                wasAdded = True
                            End If
                        Next
                        If wasAdded Then
                            treeSub3.Text &= strSeeToo.ToString
                        End If
                    End If
                Next
                ' A level-2 node is shown if any of its level-3 children survived the filter or
                ' its own text matches.
                If treeSub2.Nodes.Count > 0 OrElse ContainsText(subclassif2.Prop_Text(m_CurrentLanguage), searchCriterias) Then
                    treeSub1.Nodes.Add(treeSub2)
                End If
            Next
            ' A level-1 node is shown only when it has a shown child; a match on its own text
            ' alone does not add it.
            If treeSub1.Nodes.Count > 0 Then
                treeRootBD.Nodes.Add(treeSub1)
            End If
        Next
        ' When searching, every level is expanded so matches are visible; with no terms only the
        ' root's first level is opened.
        If searchCriterias.Length > 0 AndAlso searchCriterias(0) <> "" Then
            treeRootBD.ExpandAll()
        Else
            treeRootBD.Expand()
        End If

        ' YP
        Dim treeRootYP As New TreeNode(Ch.g_Translator.TranslateString(En_Classificator.Offers.ToString) & Space(11))
        treeRootYP.Name = CInt(En_Classificator.Offers)
        treeRootYP.NodeFont = New System.Drawing.Font(TreeView_Offers.Font, System.Drawing.FontStyle.Bold)
        sltSub1 = New SortedList(Of String, ClassifierSub1)
        For Each Classif As ClassifierSub1 In m_OfferYP.Values
            sltSub1.Add(Classif.Prop_Ordering(m_CurrentLanguage), Classif)
        Next
        For Each subclassif1 As ClassifierSub1 In sltSub1.Values
            Dim treeSub1 As New TreeNode(String.Format("{0} ({1})", subclassif1.Prop_Text(m_CurrentLanguage), subclassif1.Prop_FirmCount))
            treeSub1.Tag = subclassif1
            treeSub1.Name = subclassif1.Prop_BufferID
            Dim addparentNode As Boolean = ContainsText(subclassif1.Prop_Text(m_CurrentLanguage), searchCriterias)
            Dim sltSub2 As New SortedList(Of String, ClassifierSub2)
            For Each subclassif2 As ClassifierSub2 In subclassif1.Prop_Sub2.Values
                sltSub2.Add(subclassif2.Prop_Ordering(m_CurrentLanguage), subclassif2)
            Next
            For Each subclassif2 As ClassifierSub2 In sltSub2.Values
                Dim treeSub2 As New TreeNode(subclassif2.Prop_Text(m_CurrentLanguage))
                treeSub2.Tag = subclassif2
                treeSub2.Name = subclassif2.Prop_BufferID
                treeSub2.Text &= String.Format(" ({0})", subclassif2.Prop_FirmCount)
                ' The YP level-2 see-also map is looked up with the level-1 ID first, as GetSeeToo2
                ' builds its keys and as the BD lookup does.
                Dim doublekey As New DoubleKey(Of Integer)(subclassif1.Prop_BufferID, subclassif2.Prop_BufferID)
                If m_SeeToo2YP.ContainsKey(doublekey) Then
                    Dim strSeeToo As New Text.StringBuilder(Ch.g_Translator.TranslateString(" see too "))
                    Dim wasAdded As Boolean = False
                    For i As Integer = 0 To m_SeeToo2YP(doublekey).Count - 1
                        Dim additionalkey As DoubleKey(Of Integer) = m_SeeToo2YP(doublekey)(i)
                        If m_OfferYP.ContainsKey(additionalkey.Prop_Value1) AndAlso m_OfferYP(additionalkey.Prop_Value1).Prop_Sub2.ContainsKey(additionalkey.Prop_Value2) Then
                            If wasAdded Then
                                strSeeToo.Append(", ")
                            End If
                            strSeeToo.Append(m_OfferYP(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_Text(m_CurrentLanguage))
                            strSeeToo.AppendFormat(" ({0})", m_OfferYP(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_FirmCount)
                            wasAdded = True
                        End If
                    Next
                    If wasAdded Then
                        treeSub2.Text &= strSeeToo.ToString
                    End If
                End If

                addparentNode = addparentNode Or ContainsText(subclassif2.Prop_Text(m_CurrentLanguage), searchCriterias)

                ' RatingText keys sort by rating string first and then by swept text ignoring
                ' case, so entries keep their Prop_Ordering order with ties broken alphabetically.
                Dim sltSub3 As New SortedList(Of RatingText, ClassifierSub3)
                Dim dict As New Dictionary(Of String, Boolean)
                For Each subclassif3 As ClassifierSub3 In subclassif2.Prop_Sub3.Values
                    If ContainsText(subclassif3.Prop_Text(m_CurrentLanguage), searchCriterias) AndAlso Not dict.ContainsKey(subclassif3.Prop_Text(m_CurrentLanguage)) Then
                        If subclassif3.Prop_Text(m_CurrentLanguage).Contains(" => ") Then
                            Dim parts() As String = subclassif3.Prop_Text(m_CurrentLanguage).Split(New String() {" => "}, StringSplitOptions.None)
                            If parts(1).EndsWith("<-|") AndAlso parts(0) = parts(1).Substring(0, parts(1).Length - 3) Then
                                Continue For
                            End If
                        End If
                        Dim rt2 As RatingText
                        ' Under level-1 ID 5 every entry gets the same rating "0", so its level-3
                        ' entries fall back to purely alphabetical order by swept text.
                        If subclassif1.Prop_BufferID = 5 Then
                            rt2 = New RatingText("0", subclassif3.Prop_Text(m_CurrentLanguage))
                        Else
                            rt2 = New RatingText(subclassif3.Prop_Ordering(m_CurrentLanguage), subclassif3.Prop_Text(m_CurrentLanguage))
                        End If
                        If sltSub3.ContainsKey(rt2) Then
                            ' RatingText keys that compare equal, such as texts equal but for case,
                            ' would make Add throw, so the current count is appended to the text. A
                            ' second "Bread" arriving when three entries are present becomes "Bread3".
                            rt2.m_Text &= sltSub3.Count
                        End If
                        sltSub3.Add(rt2, subclassif3)
                        dict.Add(subclassif3.Prop_Text(m_CurrentLanguage), True)
                    End If
                Next
                For Each subclassif3 As ClassifierSub3 In sltSub3.Values
                    Dim treeSub3 As TreeNode = treeSub2.Nodes.Add(subclassif3.Prop_Text(m_CurrentLanguage).Replace(" => ", Ch.g_Translator.TranslateString("- see", m_CurrentLanguage)).Replace("<-|", ""))
                    treeSub3.Tag = subclassif3
                    treeSub3.Name = subclassif3.Prop_BufferID
                    treeSub3.Text &= String.Format(" ({0})", subclassif3.Prop_FirmCount)
                    ' see too's
                    Dim tripleKey As New TripleKey(Of Integer)(subclassif1.Prop_BufferID, subclassif2.Prop_BufferID, subclassif3.Prop_BufferID)
                    If m_SeeToo3YP.ContainsKey(tripleKey) Then
                        Dim strSeeToo As New Text.StringBuilder(Ch.g_Translator.TranslateString(" see too "))
                        Dim wasAdded As Boolean = False
                        For i As Integer = 0 To m_SeeToo3YP(tripleKey).Count - 1
                            Dim additionalkey As TripleKey(Of Integer) = m_SeeToo3YP(tripleKey)(i)
                            If m_OfferYP.ContainsKey(additionalkey.Prop_Value1) AndAlso m_OfferYP(additionalkey.Prop_Value1).Prop_Sub2.ContainsKey(additionalkey.Prop_Value2) AndAlso m_OfferYP(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_Sub3.ContainsKey(additionalkey.Prop_Value3) Then
                                If wasAdded Then
                                    strSeeToo.Append(", ")
                                End If
                                strSeeToo.Append(m_OfferYP(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_Sub3(additionalkey.Prop_Value3).Prop_Text(m_CurrentLanguage).Replace(" => ", Ch.g_Translator.TranslateString("- see", m_CurrentLanguage)))
                                strSeeToo.AppendFormat(" ({0})", m_OfferYP(additionalkey.Prop_Value1).Prop_Sub2(additionalkey.Prop_Value2).Prop_Sub3(additionalkey.Prop_Value3).Prop_FirmCount)
                                wasAdded = True
                            End If
                        Next
                        If wasAdded Then
                            treeSub3.Text &= strSeeToo.ToString
                        End If
                    End If
                Next
                If treeSub2.Nodes.Count > 0 OrElse ContainsText(subclassif2.Prop_Text(m_CurrentLanguage), searchCriterias) Then
                    treeSub1.Nodes.Add(treeSub2)
                End If
            Next
            If treeSub1.Nodes.Count > 0 Then
                treeRootYP.Nodes.Add(treeSub1)
            End If
        Next
        If searchCriterias.Length > 0 AndAlso searchCriterias(0) <> "" Then
            treeRootYP.ExpandAll()
        Else
            treeRootYP.Expand()
        End If

        ' The tree is enabled before it is cleared and refilled; a later empty result disables it
        ' again below.
        TreeView_Offers.Enabled = True
        TreeView_Offers.Nodes.Clear()
        ' Only roots with content are attached, BD before YP, so position 0 holds YP when BD is
        ' empty. Each root's Tag points at its selection list, which FillSelectedOffers fills
        ' through that Tag.
        If treeRootBD.Nodes.Count > 0 Then
            treeRootBD.Tag = m_SelectedOffersBD
            TreeView_Offers.Nodes.Add(treeRootBD)
            TreeView_Offers.SelectedNode = treeRootBD
        End If
        If treeRootYP.Nodes.Count > 0 Then
            treeRootYP.Tag = m_SelectedOffersYP
            TreeView_Offers.Nodes.Add(treeRootYP)
            If treeRootBD.Nodes.Count = 0 Then
                TreeView_Offers.SelectedNode = treeRootYP
            End If
        End If
        ' When neither directory has anything to show, a placeholder node stands in for the tree,
        ' and checking, OK and Clear are turned off; a later fill with data turns them on again.
        If treeRootBD.Nodes.Count = 0 AndAlso treeRootYP.Nodes.Count = 0 Then
            TreeView_Offers.Nodes.Add(New TreeNode(Ch.g_Translator.TranslateString("<no data>")))
            TreeView_Offers.Enabled = False
            TreeView_Offers.CheckBoxes = False
            Button_OK.Enabled = False
            Button_Clear.Enabled = False
        Else
            TreeView_Offers.CheckBoxes = True
            Button_OK.Enabled = True
            Button_Clear.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Maps a checked node to level-3 IDs through the object in its Tag, taken from the full data
    ''' rather than the shown nodes, so IDs filtered out of view or skipped as self-references are
    ''' included. Level 0 or any other level returns an empty list.
    ''' </summary>
    Private Function GetSub3IDs(ByVal i_Node As TreeNode) As List(Of Integer)
        Dim listSub3 As New List(Of Integer)
        Select Case i_Node.Level
            Case 3 ' Subclassif3
                listSub3.Add(CType(i_Node.Tag, ClassifierSub3).Prop_BufferID)
                Return listSub3
            Case 2
                listSub3.AddRange(Sub2ToList(CType(i_Node.Tag, ClassifierSub2)))
            Case 1
                listSub3.AddRange(Sub1ToList(CType(i_Node.Tag, ClassifierSub1)))
        End Select
        Return listSub3
    End Function

    ''' <summary>
    ''' IDs come in dictionary enumeration order; no sorting or duplicate removal is done here or in
    ''' the two helpers below.
    ''' </summary>
    Private Function Sub2ToList(ByVal sub2 As ClassifierSub2) As List(Of Integer)
        Dim lst As New List(Of Integer)
        For Each sub3 As ClassifierSub3 In sub2.Prop_Sub3.Values
            lst.Add(sub3.Prop_BufferID)
        Next
        Return lst
    End Function

    Private Function Sub1ToList(ByVal sub1 As ClassifierSub1) As List(Of Integer)
        Dim lst As New List(Of Integer)
        For Each sub2 As ClassifierSub2 In sub1.Prop_Sub2.Values
            lst.AddRange(Sub2ToList(sub2))
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Gathers every level-3 ID under all given level-1 entries and is used when a whole root is
    ''' checked.
    ''' </summary>
    Private Function AllToList(ByVal root As IEnumerable(Of ClassifierSub1)) As List(Of Integer)
        Dim lst As New List(Of Integer)
        For Each sub1 As ClassifierSub1 In root
            lst.AddRange(Sub1ToList(sub1))
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Rebuilds both lists from the check states. A checked node contributes all its IDs through
    ''' GetSub3IDs and its children are not visited, so a ticked parent and its ticked children do
    ''' not add the same IDs twice; only unchecked nodes are descended into.
    ''' </summary>
    Private Sub FillSelectedOffers()
        m_SelectedOffersBD.Clear()
        m_SelectedOffersYP.Clear()

        ' Nodes(0) and Nodes(1) are read by position. The IDs go into the list held in each root's
        ' Tag, which FillTree sets; Nodes(0) is the Yellow Pages root when no BD node is shown.
        If TreeView_Offers.Nodes.Count > 0 Then
            If TreeView_Offers.Nodes(0).Checked Then
                ' A checked root returns every level-3 ID of its own directory, whether shown or not.
                CType(TreeView_Offers.Nodes(0).Tag, List(Of Integer)).AddRange(AllToList(If(TreeView_Offers.Nodes(0).Tag Is m_SelectedOffersBD, m_OfferBD, m_OfferYP).Values))
            Else
                For Each subNode1 As TreeNode In TreeView_Offers.Nodes(0).Nodes
                    If subNode1.Checked Then
                        CType(TreeView_Offers.Nodes(0).Tag, List(Of Integer)).AddRange(GetSub3IDs(subNode1))
                    Else
                        For Each subNode2 As TreeNode In subNode1.Nodes
                            If subNode2.Checked Then
                                CType(TreeView_Offers.Nodes(0).Tag, List(Of Integer)).AddRange(GetSub3IDs(subNode2))
                            Else
                                For Each subNode3 As TreeNode In subNode2.Nodes
                                    If subNode3.Checked Then
                                        CType(TreeView_Offers.Nodes(0).Tag, List(Of Integer)).AddRange(GetSub3IDs(subNode3))
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If

            ' A second root exists only when both directories have content, so Nodes(1) is always
            ' the YP root and m_OfferYP is used directly.
            If TreeView_Offers.Nodes.Count > 1 Then
                If TreeView_Offers.Nodes(1).Checked Then
                    CType(TreeView_Offers.Nodes(1).Tag, List(Of Integer)).AddRange(AllToList(m_OfferYP.Values))
                Else
                    For Each subNode1 As TreeNode In TreeView_Offers.Nodes(1).Nodes
                        If subNode1.Checked Then
                            CType(TreeView_Offers.Nodes(1).Tag, List(Of Integer)).AddRange(GetSub3IDs(subNode1))
                        Else
                            For Each subNode2 As TreeNode In subNode1.Nodes
                                If subNode2.Checked Then
                                    CType(TreeView_Offers.Nodes(1).Tag, List(Of Integer)).AddRange(GetSub3IDs(subNode2))
                                Else
                                    For Each subNode3 As TreeNode In subNode2.Nodes
                                        If subNode3.Checked Then
                                            CType(TreeView_Offers.Nodes(1).Tag, List(Of Integer)).AddRange(GetSub3IDs(subNode3))
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            End If
            ' ALL is True when nothing is ticked and False when at least one ID was collected.
            If m_SelectedOffersBD.Count <= 0 AndAlso m_SelectedOffersYP.Count <= 0 Then
                m_SelectedOffersALL = True
            Else
                m_SelectedOffersALL = False
            End If
        Else
            ' With no root nodes at all, ALL is set False even though both lists are empty.
            m_SelectedOffersALL = False
        End If
    End Sub
#End Region

#Region "UI"
    ''' <summary>
    ''' Recomputes the selection and shows per-directory counts; the prefix is built first and then
    ''' replaced with an empty text when nothing is selected. With 3 BD and 0 YP IDs, the label ends
    ''' with the BD choice text and 3, then the YP choice text and 0.
    ''' </summary>
    Private Sub DrawLabel()
        FillSelectedOffers()
        Label_Status.Text = Ch.g_Translator.TranslateString("Choosen classificators quantity", Form_Search.m_CurrentDisplayLang) & " "
        If m_SelectedOffersALL Then
            Label_Status.Text = ""
        Else
            Label_Status.Text &= Ch.g_Translator.TranslateString(En_Classificator.Firms.ToString & "_choise") & m_SelectedOffersBD.Count.ToString
            Label_Status.Text &= Ch.g_Translator.TranslateString(En_Classificator.Offers.ToString & "_choise") & m_SelectedOffersYP.Count.ToString
        End If
    End Sub

    ''' <summary>
    ''' TranslateMe is called with the form on load; the tree texts were already built in the
    ''' constructor with m_CurrentLanguage.
    ''' </summary>
    Private Sub Form_Classificator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ch.g_Translator.TranslateMe(Me)
    End Sub

    ''' <summary>
    ''' Refreshes the lists before setting DialogResult, so the properties match the final check
    ''' states when the dialog closes.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        FillSelectedOffers()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Both roots are passed to ChangeNodeState with False under the m_SkipCollapse guard, so
    ''' AfterCheck does not redraw for each node; the label is cleared directly. The selection lists
    ''' keep their old contents until FillSelectedOffers runs again.
    ''' </summary>
    Private Sub Button_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Clear.Click
        m_SkipCollapse = True
        If TreeView_Offers.Nodes.Count > 0 Then
            TreeView_Offers.ChangeNodeState(TreeView_Offers.Nodes(0), False)
        End If
        If TreeView_Offers.Nodes.Count > 1 Then
            TreeView_Offers.ChangeNodeState(TreeView_Offers.Nodes(1), False)
        End If
        m_SkipCollapse = False
        Label_Status.Text = ""
        TreeView_Offers.Focus()
    End Sub

    ''' <summary>
    ''' For user check changes: the node and its children are collapsed (Collapse with False also
    ''' collapses children), an unchecked node is passed to ChangeNodeState with False under the
    ''' guard, and the status label is recomputed.
    ''' </summary>
    Private Sub TreeView_Offers_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_Offers.AfterCheck
        If Not m_SkipCollapse Then
            e.Node.Collapse(False)
            If Not e.Node.Checked Then
                m_SkipCollapse = True
                TreeView_Offers.ChangeNodeState(e.Node, False)
                m_SkipCollapse = False
            End If
            DrawLabel()
        End If
    End Sub

    ''' <summary>
    ''' Stops expansion of a checked node; together with the collapse on check, a ticked node stays
    ''' closed, and its children are covered by the parent in FillSelectedOffers anyway.
    ''' </summary>
    Private Sub TreeView_Offers_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView_Offers.BeforeExpand
        If e.Node.Checked Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Sort key for YP level-3 entries; m_Text is public so FillTree can append a number to it on a
    ''' key collision.
    ''' </summary>
    Private Class RatingText
        Implements IComparable(Of RatingText)

        Private m_Rating As String
        Public m_Text As String
        Public Sub New(ByVal i_Rating As String, ByVal i_Text As String)
            m_Rating = i_Rating
            m_Text = i_Text
        End Sub

        ''' <summary>
        ''' Compares ratings as strings with String.CompareTo, so "10" sorts before "9"; on equal
        ''' ratings the swept texts are compared ignoring case, so "bread" and "Bread" give 0 and
        ''' count as the same key.
        ''' </summary>
        Public Function CompareTo(ByVal other As RatingText) As Integer Implements System.IComparable(Of RatingText).CompareTo
            Dim x As Integer = m_Rating.CompareTo(other.m_Rating)
            If x <> 0 Then
                Return x
            Else
                Return String.Compare(Organization.SweepCharacters(m_Text), Organization.SweepCharacters(other.m_Text), True)
            End If
        End Function
    End Class
#End Region

#Region "Props"
    ''' <summary>
    ''' Returns the live list rather than a copy; since FillSelectedOffers clears and refills this
    ''' same instance, a caller holding it sees later changes.
    ''' </summary>
    Public ReadOnly Property Prop_SelectedOffersBD() As List(Of Integer)
        Get
            Return m_SelectedOffersBD
        End Get
    End Property

    Public ReadOnly Property Prop_SelectedOffersYP() As List(Of Integer)
        Get
            Return m_SelectedOffersYP
        End Get
    End Property

    ''' <summary>
    ''' True when no level-3 ID is selected in either directory, as set by the last
    ''' FillSelectedOffers run.
    ''' </summary>
    Public ReadOnly Property Prop_SelectedOffersALL() As Boolean
        Get
            Return m_SelectedOffersALL
        End Get
    End Property
#End Region

    Private Sub TreeView_Offers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TreeView_Offers_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)

    End Sub

    Private Sub TreeView_Offers_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

    End Sub

    Private Sub TreeView_Offers_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub
End Class
