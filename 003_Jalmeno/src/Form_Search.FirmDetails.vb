' Loads a firm's record from the database into an Organization object and renders it as HTML
' inside the WebBrowser_General control. GetOrganizationInfo fills the Organization from
' firm_main, then calls loaders for executives, addresses, offers, trade marks, turnover and other
' comms; GetAddresses attaches phones, faxes, mail and URLs to each address. ShowOrganizationInfo
' replaces the browser body with a header, then appends sections built from GenerateGeneral,
' GenerateActivity and GenerateOther, skipping any section whose fragment is empty. Text is picked
' with m_OrgInfoDisplayingLan, and classifier ids are resolved through lookup dictionaries held on
' the form.
Imports DataStructuresCS
Imports System.Data.OleDb

Imports System.Xml
Imports System.Resources
Imports System.Windows.Forms
Imports SmartTranslateForm

Imports System.IO
Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base address that GenerateAlter prefixes to an organization's alternative path to build its
    ''' directory link.
    ''' </summary>
    Private Const JalmenoUrl As String = "http://www.directory.example/"
    ''' <summary>
    ''' GenerateFirmImage uses this XML index and the image archive below as a pair. Both are
    ''' relative paths, so File.OpenRead and XmlDocument.Load resolve them against the process's
    ''' current directory.
    ''' </summary>
    Private Const PhotoXML As String = "photos.xml"
    Private Const PhotoImg As String = "photos.tga"

    'Address classifiers
    'Values

    'Org Info
    Private Function GenerateURL(ByVal org As Organization) As String
        ' Accumulates one link block per address, in whatever order org.Prop_Address enumerates
        ' its values.
        Dim MyBuilder As New System.Text.StringBuilder
        Dim separator As String = " , "

        For Each t_Address As Address In org.Prop_Address.Values
            ' The literal "number" and "text" inside the template are the tokens that ToStringUrl
            ' is given to substitute. The separator is passed along for joining several URLs of
            ' one address.
            MyBuilder.Append(t_Address.ToStringUrl(m_OrgInfoDisplayingLan, "number", "<div><a class=""urlclass"" href=""number"" title="""">text</a></div>", separator, En_ManagerDesc.URL))
        Next

        Return MyBuilder.ToString
    End Function

    Private Function GenerateOtherComms(ByVal org As Organization, ByVal desc As En_ManagerDesc) As String
        Dim MyBuilder As New System.Text.StringBuilder
        ' Only the first address is used. Its personal comms for the given descriptor are walked,
        ' and every phone of every entry becomes one link line.
        For Each t_Personal As Personal In GetFirst(Of Address)(org.Prop_Address.Values).GetPersonalComm(desc).Values
            For Each t_Phone As Phone In t_Personal.Prop_Phones
                ' The phone's number becomes the href and its type's text in the display language
                ' becomes the visible label.
                MyBuilder.AppendFormat("<div><a href=""{0}"">{1}</a></div>", t_Phone.Prop_Number, t_Phone.Prop_Type.Prop_Text(Me.m_OrgInfoDisplayingLan))
                MyBuilder.AppendLine()
            Next
        Next
        Return MyBuilder.ToString
    End Function

    Private Function GenerateAlter(ByVal org As Organization) As String
        Dim MyBuilder As New System.Text.StringBuilder
        ' An empty alternative path yields an empty string, so the caller can leave the link out.
        If Not org.Prop_Alter_for_URL = "" Then
            MyBuilder.AppendFormat("<a href={0}>{0}</a>", JalmenoUrl + org.Prop_Alter_for_URL + "")
        End If
        Return MyBuilder.ToString
    End Function

    Private Function GenerateGeneralActivity(ByVal org As Organization) As String
        Dim MyBuilder As New System.Text.StringBuilder
        ' The Count check keeps the indexer from being reached on an empty text dictionary.
        If org.Prop_General_Activity.Prop_Text.Count > 0 AndAlso org.Prop_General_Activity.Prop_Text(Me.m_OrgInfoDisplayingLan) <> "" Then
            'General Activy
            MyBuilder.Append(org.Prop_General_Activity.Prop_Text(Me.m_OrgInfoDisplayingLan))
            ' Only carriage returns are converted. A CRLF pair becomes "<br/>" followed by a line
            ' feed, which HTML renders as a single break.
            MyBuilder.Replace(vbCr, "<br/>")
        End If
        Return MyBuilder.ToString
    End Function

    ''' <summary>
    ''' Walks a four-level tree: top nodes, then sub_header4 groups, then sub_header5 items, each
    ''' followed by a sub_header6 list of their children. When showGeneralText is False, the top
    ''' node titles are left out but their subtrees are still rendered.
    ''' </summary>
    Private Function GenerateOffersBD_or_YP(ByVal trNode As TreeNode, ByVal showGeneralText As Boolean) As String
        Dim MyBuilder As New System.Text.StringBuilder
        For Each trGenNode As TreeNode In trNode.Nodes
            If showGeneralText Then MyBuilder.AppendFormat("<div class=""sub_header3"">{0}</div>", trGenNode.Text)
            For Each tr_Node As TreeNode In trGenNode.Nodes
                MyBuilder.AppendFormat("<div class=""sub_header4"">{0}</div>", tr_Node.Text, 3 - CInt(showGeneralText))
                For Each tr_child_Node As TreeNode In tr_Node.Nodes
                    MyBuilder.AppendFormat("<ul class=""sub_header5"" style=""margin:0px; list-style-type: square;""><li>{0}</li></ul>", tr_child_Node.Text, 4 - CInt(showGeneralText))

                    ' Opens the list that the loop below fills. The closing tag is appended after
                    ' the loop even when no child qualifies, which leaves an empty list.
                    MyBuilder.AppendFormat("<ul class=""sub_header6"">", 5 - CInt(showGeneralText))

                    For Each tr_child2_Node As TreeNode In tr_child_Node.Nodes
                        ' When the Tag is not a ClassifierSub3, TryCast yields Nothing and
                        ' GetValueOrDefault returns False, so the node is listed. Only
                        ' ClassifierSub3 nodes with at least one SeeToo entry are skipped.
                        If Not (TryCast(tr_child2_Node.Tag, ClassifierSub3)?.Prop_SeeToo.Count > 0).GetValueOrDefault() Then
                            MyBuilder.AppendFormat("<li>{0}</li>", tr_child2_Node.Text)
                        End If
                    Next
                    MyBuilder.Append("</ul>")
                Next
            Next
        Next
        Return MyBuilder.ToString
    End Function

    Private Function GenerateTradeMark(ByVal org As Organization) As String
        ' An organization without trade names contributes nothing, not even the empty list tags.
        If org.Prop_Trade_Name.Count = 0 Then
            Return ""
        End If

        Dim MyBuilder As New System.Text.StringBuilder
        MyBuilder.Append("<ul style=""margin-bottom: 0px;"">")
        Dim lst As New List(Of String)
        ' Keys are ordered by a sort key computed in m_CurrentDisplayLang, while the text is shown
        ' in m_OrgInfoDisplayingLan. Sort keys must be distinct, because SortedDictionary.Add
        ' throws on a duplicate.
        Dim sortingd As New SortedDictionary(Of String, Utilities.TripleKey(Of Integer))
        For Each trkey As Utilities.TripleKey(Of Integer) In org.Prop_Trade_Name.Keys
            sortingd.Add(org.GetTradeMarkSortKey(trkey, m_CurrentDisplayLang), trkey)
        Next

        For Each t_key As Utilities.TripleKey(Of Integer) In sortingd.Values
            Dim line As String = "<li>"

            line &= org.Prop_Trade_Name(t_key).Prop_Text(Me.m_OrgInfoDisplayingLan)

            ' The main-language name is added in parentheses only when it differs from the
            ' displayed text. Otherwise just the opening parenthesis is written.
            If (org.Prop_Trade_Name(t_key).Prop_NameMainLang <> org.Prop_Trade_Name(t_key).Prop_Text(Me.m_OrgInfoDisplayingLan)) Then
                line &= String.Format(" ({0}, ", org.Prop_Trade_Name(t_key).Prop_NameMainLang)
            Else
                line &= " ("
            End If

            ' Closes the parenthesis with the country text, which may be empty.
            line &= String.Format("{0})", org.Prop_Trade_Name(t_key).Prop_Country.Prop_Text(Me.m_OrgInfoDisplayingLan))

            If org.Prop_Trade_Type(t_key).Prop_Text(Me.m_OrgInfoDisplayingLan) <> "" Then
                line &= ", " & org.Prop_Trade_Type(t_key).Prop_Text(Me.m_OrgInfoDisplayingLan)
            End If

            ' These cleanups remove gaps left by empty parts. For example, "Acme (Acme Main, )"
            ' with an empty country becomes "Acme (Acme Main)". When the name matches and the
            ' country is empty, "Acme ()" becomes "Acme".
            line = line.Replace(", )", ")")
            line = line.Replace(" ()", "")
            line &= "</li>"

            lst.Add(line)
        Next

        MyBuilder.Append(String.Join("", lst.ToArray()))
        MyBuilder.Append("</ul>")

        Return MyBuilder.ToString
    End Function

    Private Function GenerateWorkerCount(ByVal org As Organization) As String
        Dim MyBuilder As New System.Text.StringBuilder
        Dim workerCount As String = org.Prop_WorkerNumber.Prop_Text(Me.m_OrgInfoDisplayingLan)

        ' A worker-count classifier with BufferID 0 or 1 is not shown, even if it has text.
        If workerCount <> "" AndAlso org.Prop_WorkerNumber.Prop_BufferID > 1 Then
            MyBuilder.Append(workerCount)
        End If
        Return MyBuilder.ToString
    End Function

    Private Function GeneratePropForm(ByVal org As Organization) As String
        Dim MyBuilder As New System.Text.StringBuilder
        Dim propform As String = org.Prop_Property_Form.Prop_Text(Me.m_OrgInfoDisplayingLan)

        If org.Prop_Property_Form.Prop_BufferID <> 1 AndAlso propform <> "" Then
            'the first one is unknow so do not take it
            MyBuilder.Append(propform)
        End If

        Return MyBuilder.ToString
    End Function

    Private Function GenerateYearlyTurnover(ByVal org As Organization) As String
        Dim MyBuilder As New System.Text.StringBuilder
        ' The words in this template are tokens that ToStringTurnover replaces. An empty result
        ' means the organization has no turnover to show.
        Dim formatStr As String = "sum currency (_year_ _YearText_)"

        Dim MyBuilderNext As String = org.ToStringTurnover(Me.m_OrgInfoDisplayingLan, formatStr)
        If MyBuilderNext <> "" Then
            MyBuilder.Append(MyBuilderNext)
        Else
            MyBuilder.Append("")
        End If

        Return MyBuilder.ToString
    End Function

    Private Function GenerateFoundDate(ByVal org As Organization) As String
        Dim MyBuilder As New System.Text.StringBuilder
        ' Zero or a negative founding year produces an empty string, so the field is hidden.
        If org.Prop_Found_Date > 0 Then
            MyBuilder.Append(org.Prop_Found_Date.ToString)
        Else
            MyBuilder.Append("")
        End If
        Return MyBuilder.ToString
    End Function

    Private Function GetUpdateDate(ByVal org As Organization) As String
        Dim MyBuilder As New System.Text.StringBuilder

        ' The date is compared as formatted text. Either of the two fixed strings below is treated
        ' as having no update date and renders as empty.
        Dim organUpdateDate As String = org.Prop_Update_Date.ToString("dd.MM.yyyy")
        If organUpdateDate = "01.01.1900" OrElse organUpdateDate = "01.01.2001" Then
            MyBuilder.Append("")
        Else
            MyBuilder.Append(organUpdateDate)
        End If
        Return MyBuilder.ToString
    End Function

    ''' <summary>
    ''' Returns True only when the firm's entry is found in the index and its bytes are written to a
    ''' temp file. Any exception, including a missing file or a non-numeric field, returns False.
    ''' </summary>
    Private Function GenerateFirmImage(ByVal firmRegNo As Integer) As Boolean
        Dim result As Boolean = False
        Dim doc As New XmlDocument
        ' With no resolver, loading the index does not fetch external DTDs or entities.
        doc.XmlResolver = Nothing
        Dim photoFs As FileStream = Nothing
        Try
            'Open Image file
            photoFs = File.OpenRead(PhotoImg)
            'Open XML file and read all "Photo" elements
            doc.Load(PhotoXML)
            Dim l_XmlNodeList As XmlNodeList = doc.GetElementsByTagName("Photo")
            For Each xmlNode As XmlNode In l_XmlNodeList
                ' Each Photo element must list its child elements in the order ID, offset, size.
                ' They are read by position, not by name.
                If CInt(xmlNode.ChildNodes(0).InnerText) = firmRegNo Then
                    'ID was found. Extract data. (ID, Offset, Size)
                    Dim photoStart As Integer = CInt(xmlNode.ChildNodes(1).InnerText)
                    Dim photoSize As Integer = CInt(xmlNode.ChildNodes(2).InnerText)
                    Dim photoTempPath As String = Path.Combine(Path.GetTempPath(), PhotoPath)
                    ' Any file left from an earlier firm is removed so the new bytes replace it.
                    If File.Exists(photoTempPath) Then File.Delete(photoTempPath)
                    'Now extract  log into new file.
                    Dim buffer(photoSize - 1) As Byte
                    ' Copies photoSize bytes starting at the byte offset photoStart in the
                    ' archive. For example, offset 1000 and size 500 copy bytes 1000 to 1499.
                    photoFs.Seek(photoStart, SeekOrigin.Begin)
                    photoFs.Read(buffer, 0, photoSize)
                    File.WriteAllBytes(photoTempPath, buffer)
                    result = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            result = False
        Finally
            'Close Image file
            If photoFs IsNot Nothing Then
                ' Runs on success, on a miss and on failure, so the archive is never left open by
                ' this method.
                photoFs.Close()
            End If
        End Try
        Return result
    End Function


    Private Sub ShowOrganizationInfo(ByVal org As Organization, Optional ByVal show_mode As En_ShowInfoMode = En_ShowInfoMode.SHOW_BROWSE)
        ' When the info panel is turned off, nothing is rendered and the browser keeps its
        ' previous content.
        If m_ShowOrganizationInformation = False Then Return

        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            HideInfoLanguageChoice(False)
        End If

        ' Assigning rather than appending clears the previous organization. Every section below is
        ' appended after this header, so this line must run first.
        WebBrowser_General.Document.Body.InnerHtml = Me.GenerateHeader(org, show_mode)

        'General things
        Dim additionalInfo As String = org.Prop_AdditionalInfo.Prop_Text(Me.m_OrgInfoDisplayingLan)
        If additionalInfo <> "" Then
            Dim additionalInfoSB As New System.Text.StringBuilder
            additionalInfoSB.Append("<fieldset style=""font-size: 12px; font-family: Arian AMU; padding:12px; margin-left:2px; margin-right:3px;"">")
            ' Adds an onerror handler to every image tag so a broken image in the stored HTML is
            ' hidden instead of shown as a broken picture.
            additionalInfoSB.Append(additionalInfo.Replace("<img ", "<img onerror=""this.style.display='none'"""))
            additionalInfoSB.Append("</fieldset>")
            WebBrowser_General.Document.Body.InnerHtml &= additionalInfoSB.ToString
        End If

        'Main info
        If CheckBox_InfoMain.Checked OrElse show_mode = En_ShowInfoMode.SHOW_PRINT Then
            ShowOrganizationMainInfo(org, show_mode)
        End If

        If show_mode <> En_ShowInfoMode.SHOW_PRINT Then
            'All activity info
            If CheckBox_InfoActivity.Checked Then
                ShowOrganizationActivityInfo(org)
            End If

            'Other comms info
            If CheckBox_InfoOther.Checked Then
                ShowOrganizationOtherInfo(org)
            End If
        End If
    End Sub

    Private Sub ShowOrganizationMainInfo(ByVal org As Organization, Optional ByVal show_mode As En_ShowInfoMode = En_ShowInfoMode.SHOW_BROWSE)
        Dim MyBuilder As New System.Text.StringBuilder
        ' An empty fragment means there is nothing to show, so the whole section, including its
        ' legend, is omitted.
        Dim MyBuilder2 As String = GenerateGeneral(org, show_mode)
        If MyBuilder2 <> "" Then
            ' The legend-framed fieldset is added only in browse mode. Print mode gets the bare
            ' table.
            If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
                MyBuilder.Append("<fieldset id=""MainInfo"" style=""padding:12px; margin-left:2px; margin-right:3px;""><legend class=""header"">")
                MyBuilder.Append(Ch.g_Translator.TranslateString("info_main_text", Me.m_OrgInfoDisplayingLan))
                MyBuilder.Append("</legend>")
            End If
            MyBuilder.Append("<table cellpadding=""0"" cellspacing=""0"" border=""0"" align = ""left"">")
            MyBuilder.Append(MyBuilder2)
            MyBuilder.Append("</table>")
            If Not String.IsNullOrEmpty(org.Comment) Then
                ' org.Comment holds a key of the form "Comment N", set by GetOrganizationInfo. It
                ' is translated here into the display language.
                MyBuilder.Append(String.Format("<br style='clear:both;'><br><fieldset style='font-size: 12px; font-family: ""Arian AMU""; font-weight: bold; padding-left: 8px; padding-right: 10px; padding-top: 8px; margin-bottom: 2px; margin-left: 2px; margin-right: 3px; padding-bottom: 9px; border:1px solid #838383;'>{0}</fieldset>", Ch.g_Translator.TranslateString(org.Comment, Me.m_OrgInfoDisplayingLan)))
            End If
            If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
                MyBuilder.Append("</fieldset>")
            End If
            WebBrowser_General.Document.Body.InnerHtml &= MyBuilder.ToString
        End If
    End Sub

    Private Sub ShowOrganizationActivityInfo(ByVal org As Organization)
        Dim MyBuilder As New System.Text.StringBuilder
        ' Follows the same pattern as the main section: an empty fragment suppresses the whole
        ' fieldset.
        Dim MyBuilder2 As String = GenerateActivity(org)

        If MyBuilder2 <> "" Then
            MyBuilder.Append("<fieldset id=""ActivityInfo"" style=""padding:12px; margin-left:2px; margin-right:3px;""><legend class=""header"">")
            MyBuilder.Append(Ch.g_Translator.TranslateString("info_activity_text", Me.m_OrgInfoDisplayingLan))
            MyBuilder.Append("</legend>")
            MyBuilder.Append("<table cellpadding=""0"" cellspacing=""0"" border=""0"" align = ""left"">")
            MyBuilder.Append(MyBuilder2)
            MyBuilder.Append("</table>")
            MyBuilder.Append("</fieldset>")

            WebBrowser_General.Document.Body.InnerHtml &= MyBuilder.ToString
        End If
    End Sub

    Private Sub ShowOrganizationOtherInfo(ByVal org As Organization)
        Dim MyBuilder As New System.Text.StringBuilder
        ' Follows the same pattern as the activity section, with its own fieldset id and legend
        ' key.
        Dim MyBuilder2 As String = GenerateOther(org)

        If MyBuilder2 <> "" Then
            MyBuilder.Append("<fieldset id=""OtherInfo"" style=""padding:12px; margin-left:2px; margin-right:3px;""><legend class=""header"">")
            MyBuilder.Append(Ch.g_Translator.TranslateString("info_other_text", Me.m_OrgInfoDisplayingLan))
            MyBuilder.Append("</legend>")
            MyBuilder.Append("<table cellpadding=""0"" cellspacing=""0"" border=""0"" align = ""left"">")
            MyBuilder.Append(MyBuilder2)
            MyBuilder.Append("</table>")
            MyBuilder.Append("</fieldset>")

            WebBrowser_General.Document.Body.InnerHtml &= MyBuilder.ToString
        End If
    End Sub

    Private Sub GetOrganizationInfo(ByVal org As Organization)
        Dim MyBuilder As New System.Text.StringBuilder

        'Main info
        MyBuilder.Append(" SELECT property_form_id, legal_form_id, head_org_id, workers_count_id, other_infoA, other_infoR, other_infoE, ")
        MyBuilder.Append(" general_activity_id, year_estable, logo, `alter`, last_update_date, comment ")
        ' Assumes the firm exists. If the query returns no row, Rows(0) throws.
        MyBuilder.Append(" FROM firm_main WHERE id = ").Append(org.Prop_RegNo)
        Dim t_firmRow As System.Data.DataRow = ExecuteQuery(MyBuilder.ToString).Rows(0)

        'Property form
        org.Prop_Property_Form = m_PropertyForms(CType(t_firmRow(0), Integer))
        org.Prop_LegalForm = m_LegalForms(CType(t_firmRow(1), Integer))
        org.Prop_Head_Org = m_HeadOrgs(CType(t_firmRow(2), Integer))
        org.Prop_WorkerNumber = m_WorkerNumbers(CType(t_firmRow(3), Integer))

        'Additional info
        org.Prop_AdditionalInfo.Prop_Text.Clear()
        org.Prop_AdditionalInfo.Prop_Text.Add(En_InterfaceLanguages.ARM, CType(t_firmRow(4), String))
        org.Prop_AdditionalInfo.Prop_Text.Add(En_InterfaceLanguages.RUS, CType(t_firmRow(5), String))
        org.Prop_AdditionalInfo.Prop_Text.Add(En_InterfaceLanguages.ENG, CType(t_firmRow(6), String))

        'General activity
        org.Prop_General_Activity = m_GeneralActivity(CType(t_firmRow(7), Integer))

        org.Prop_Found_Date = CType(t_firmRow(8), Integer)

        ' Working days come from a separate lookup keyed by the registration number.
        org.WorkDaysWithTimes = GetWorkingDays(org.Prop_RegNo)

        ' A null logo column maps to Nothing. The CType cast would fail on DBNull.
        If t_firmRow.IsNull("logo") = False Then
            org.Prop_Logo = CType(t_firmRow.Item("logo"), Byte())
        Else
            org.Prop_Logo = Nothing
        End If

        If CType(t_firmRow.Item("alter"), String) <> "" Then
            org.Prop_Alter_for_URL = CType(t_firmRow.Item("alter"), String)
        Else
            org.Prop_Alter_for_URL = ""
        End If
        org.Prop_Update_Date = CType(t_firmRow.Item("last_update_date"), Date)

        ' A comment id of -1 means no comment. Any other id becomes a "Comment N" key that
        ' ShowOrganizationMainInfo translates.
        If CType(t_firmRow.Item("comment"), Integer) <> -1 Then org.Comment = String.Format("Comment {0}", CType(t_firmRow.Item("comment"), Integer))

        'Executives
        GetExecutives(org)
        'Address info
        GetAddresses(org)
        'Offer_BD info
        GetOffer_BD(org)
        'Offer_YP info
        GetOffer_YP(org)
        'TradeMarks info
        GetOrgTradeMarks(org)
        'Yearly turnover info
        GetYearlyTurnover(org)
        'Other Comms
        GetOtherComms(org)
    End Sub


    Private Sub GetExecutives(ByVal org As Organization)
        Dim MyBuilder As New System.Text.StringBuilder
        ' Executives are rebuilt from scratch on each load.
        org.Prop_Executive.Clear()

        MyBuilder.Append(" SELECT nameA, nameR, nameE, surnameA, surnameR, surnameE, fathernameA, fathernameR, fathernameE, ")
        MyBuilder.Append(" exec_descriptionA, exec_descriptionR, exec_descriptionE, id FROM company_exec")
        MyBuilder.Append(" WHERE firm_main_id=").Append(org.Prop_RegNo)
        ' The ordering column decides the insertion order into Prop_Executive.
        MyBuilder.Append(" ORDER BY ordering ")

        Dim l_DataTable As System.Data.DataTable = ExecuteQuery(MyBuilder.ToString)
        For Each t_row As System.Data.DataRow In l_DataTable.Rows
            Dim t_executive As New Executive(True)
            t_executive.Prop_FirstName(En_InterfaceLanguages.ARM) = CType(t_row.Item(0), String)
            t_executive.Prop_FirstName(En_InterfaceLanguages.RUS) = CType(t_row.Item(1), String)
            t_executive.Prop_FirstName(En_InterfaceLanguages.ENG) = CType(t_row.Item(2), String)

            t_executive.Prop_LastName(En_InterfaceLanguages.ARM) = CType(t_row.Item(3), String)
            t_executive.Prop_LastName(En_InterfaceLanguages.RUS) = CType(t_row.Item(4), String)
            t_executive.Prop_LastName(En_InterfaceLanguages.ENG) = CType(t_row.Item(5), String)

            t_executive.Prop_FatherName(En_InterfaceLanguages.ARM) = CType(t_row.Item(6), String)
            t_executive.Prop_FatherName(En_InterfaceLanguages.RUS) = CType(t_row.Item(7), String)
            t_executive.Prop_FatherName(En_InterfaceLanguages.ENG) = CType(t_row.Item(8), String)

            t_executive.Prop_Description(En_InterfaceLanguages.ARM) = CType(t_row.Item(9), String)
            t_executive.Prop_Description(En_InterfaceLanguages.RUS) = CType(t_row.Item(10), String)
            t_executive.Prop_Description(En_InterfaceLanguages.ENG) = CType(t_row.Item(11), String)

            Dim t_id As Integer = CType(t_row.Item(12), Integer)
            ' The row id is used for both parts of the double key, so each executive gets a unique
            ' key.
            org.Prop_Executive.Add(New Utilities.DoubleKey(Of Integer)(t_id, t_id), t_executive)
        Next
    End Sub

    Private Sub GetAddresses(ByVal org As Organization)
        Dim MyBuilder As New System.Text.StringBuilder


        ' Each address row carries classifier ids, which are resolved below through the form's
        ' lookup dictionaries, and one ordering value per language.
        MyBuilder.Append("SELECT flat_id, house_id, address_name_id, address_notes_id, street_id, community_id, town_id, marz_id, country_id, district_id, zipcode, orderingA, orderingR, orderingE ")
        MyBuilder.Append(" FROM Address WHERE firm_main_id = ").Append(org.Prop_RegNo)
        Dim l_DataTable As System.Data.DataTable = ExecuteQuery(MyBuilder.ToString)
        ' The collection is cleared only after the query succeeds, so a failing query leaves the
        ' previous addresses in place.
        org.Prop_Address.Clear()

        For Each t_row As System.Data.DataRow In l_DataTable.Rows
            Dim l_Address As New Address
            l_Address.Prop_Flat = m_Flats(CType(t_row.Item("flat_id"), Integer))
            l_Address.Prop_House = m_Houses(CType(t_row.Item("house_id"), Integer))
            l_Address.Prop_AddressName = m_Address_Names(CType(t_row.Item("address_name_id"), Integer))
            l_Address.Prop_AddressNote = m_Address_Notes(CType(t_row.Item("address_notes_id"), Integer))
            l_Address.Prop_Street = m_Streets(CType(t_row.Item("street_id"), Integer))
            l_Address.Prop_Community = m_Communities(CType(t_row.Item("community_id"), Integer))
            l_Address.Prop_Town = m_Towns(CType(t_row.Item("town_id"), Integer))
            l_Address.Prop_Marz = m_Marzes(CType(t_row.Item("marz_id"), Integer))
            l_Address.Prop_Country = m_Countries(CType(t_row.Item("country_id"), Integer))
            l_Address.Prop_District = m_Districts(CType(t_row.Item("district_id"), Integer))
            l_Address.Prop_ZIPCode = CType(t_row.Item("zipcode"), String)

            l_Address.Prop_Ordering(En_InterfaceLanguages.ARM) = CType(t_row.Item("orderingA"), Integer)
            l_Address.Prop_Ordering(En_InterfaceLanguages.RUS) = CType(t_row.Item("orderingR"), Integer)
            l_Address.Prop_Ordering(En_InterfaceLanguages.ENG) = CType(t_row.Item("orderingE"), Integer)

            'connectivity
            GetPhones(l_Address, org.Prop_RegNo)
            ' Each connectivity loader is given the address and the firm's registration number and
            ' attaches its items to that address.
            GetFaxes(l_Address, org.Prop_RegNo)
            GetMail(l_Address, org.Prop_RegNo)
            GetURL(l_Address, org.Prop_RegNo)

            ' Addresses are keyed by the ARM ordering value, so two rows of one firm that share
            ' that value cannot both be added.
            org.Prop_Address.Add(CType(t_row.Item("orderingA"), Integer), l_Address)
        Next
    End Sub
End Class
