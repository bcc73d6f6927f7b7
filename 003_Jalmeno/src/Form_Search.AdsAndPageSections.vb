' Builds the list of advertising companies and the HTML sections of a company's information page.
' InitAds can first call InitLogoRegNos, which reads a logo index file and a packed image file,
' writes each logo to the temp folder and sets m_AdRegnos. InitAds then loads one Organization per
' reg number through ExecuteQuery and binds them to the result grid. The Generate functions turn
' an Organization into HTML table rows and return an empty string when there is nothing to show.
' They choose text by m_CurrentDisplayLang and m_OrgInfoDisplayingLan, and m_Factory and
' m_Connector must be set before any query runs.
Imports DataStructuresCS
Imports SmartTranslateForm
Imports System.Data.OleDb

Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 24-hour format, so the half-hour items in FillTime read 00:00 through 23:30.
    ''' </summary>
    Private Const cnst_TIME_FORMAT As String = "HH:mm"
    ''' <summary>
    ''' LogoXML and LogoImg are opened as plain relative names, so they resolve against the current
    ''' working directory.
    ''' </summary>
    Private Const LogoXML As String = "logos.xml"
    Private Const LogoImg As String = "logos.tga"
    ''' <summary>
    ''' A bare file name: GenerateHeader joins it to the temp folder to build the photo's img
    ''' source.
    ''' </summary>
    Private Const PhotoPath As String = "JalmenoPhoto.jpg"
    ''' <summary>
    ''' Shared by every Form_Search instance. It selects the translator language and the language
    ''' used for the emptiness tests in GenerateHeader.
    ''' </summary>
    Friend Shared m_CurrentDisplayLang As En_InterfaceLanguages
    ''' <summary>
    ''' Used by ExecuteQuery together with m_Factory, so both must be assigned before the first
    ''' query.
    ''' </summary>
    Private m_Connector As Common.DbConnection
    Private m_Factory As Common.DbProviderFactory

    ''' <summary>
    ''' Each Logo element needs three child nodes in this order: id, reg number and byte size. The
    ''' images sit back to back in the image file in the same order as the elements, and each one is
    ''' read from the stream's current position. Each image is written to the temp folder as its reg
    ''' number plus ".png". m_AdRegnos ends up holding the reg numbers sorted by id.
    ''' </summary>
    Private Sub InitLogoRegNos(ByVal logoXMLPath As String, ByVal logoImgPath As String)
        Dim logoDoc As New Xml.XmlDocument()
        Dim logoImgStream As IO.FileStream = Nothing
        Try
            ' If the image file cannot be opened, the error is shown and the method returns,
            ' leaving m_AdRegnos as it was.
            logoImgStream = IO.File.OpenRead(logoImgPath)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        Try
            logoDoc.Load(logoXMLPath)
        Catch
            ' An unreadable index closes the image stream and rethrows the original exception to
            ' the caller.
            logoImgStream.Close()
            Throw
        End Try
        Dim logoNodes As Xml.XmlNodeList = logoDoc.GetElementsByTagName("Logo")
        Dim dictLogoId_RegNo As New Dictionary(Of Integer, Integer)
        For Each logoNode As Xml.XmlNode In logoNodes
            ' Any node that is malformed, such as a missing child or non-numeric text, is skipped
            ' by the outer Catch without stopping the loop.
            Try
                Dim id As Integer = CInt(logoNode.ChildNodes(0).InnerText)
                Dim RegNumber As Integer = CInt(logoNode.ChildNodes(1).InnerText)
                Dim Size As Integer = CInt(logoNode.ChildNodes(2).InnerText)
                ' For duplicate ids the first reg number is kept. The image for every node is
                ' still read, so the stream keeps moving through the file.
                If Not dictLogoId_RegNo.ContainsKey(id) Then
                    dictLogoId_RegNo.Add(id, RegNumber)
                End If
                ' For example, reg number 1234 gives "<temp folder>\1234.png".
                Dim filePath As String = IO.Path.Combine(IO.Path.GetTempPath(), RegNumber.ToString() + ".png")
                Try
                    ' A failed delete is ignored, and the write below is then attempted anyway.
                    If (IO.File.Exists(filePath)) Then
                        IO.File.Delete(filePath)
                    End If
                Catch ex As Exception

                End Try

                ' The upper bound Size - 1 gives exactly Size bytes. For example, a size of 2048
                ' gives indexes 0 to 2047, and a size of 0 gives an empty array.
                Dim bytes(Size - 1) As Byte
                Try
                    ' Reads run in sequence on the same stream, so each image starts at the sum of
                    ' the earlier sizes. For example, sizes 100 and 250 put the second image at
                    ' bytes 100 to 349.
                    logoImgStream.Read(bytes, 0, Size)
                    IO.File.WriteAllBytes(filePath, bytes)

                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try
        Next
        ' The order follows ascending id, not document order. For example, ids 7 then 3 in the XML
        ' put the reg number for id 3 first.
        Dim ids As New List(Of Integer)(dictLogoId_RegNo.Keys)
        Dim regs As New List(Of Integer)()
        ids.Sort()
        For Each id As Integer In ids
            regs.Add(dictLogoId_RegNo(id))
        Next
        ' m_AdRegnos is replaced only when this point is reached; the early return above keeps the
        ' old array.
        m_AdRegnos = regs.ToArray()
        logoImgStream.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds m_Organisations from the reg numbers in m_AdRegnos and shows them in the result
    ''' grid with no row selected. When includeHTML is True, the logos and reg numbers are reloaded
    ''' from disk first and the HTML view is reset at the end.
    ''' </summary>
    Private Sub InitAds(ByVal includeHTML As Boolean)
        m_Organisations.Clear()
        If includeHTML Then
            InitLogoRegNos(LogoXML, LogoImg)
        End If
        ' When includeHTML is False, the m_AdRegnos already in memory are used.
        For Each RegNo As Int32 In m_AdRegnos
            ' The reg number is appended as an integer, so only digits reach the SQL text. The
            ' numeric column indexes used below depend on this select order.
            Dim qryInit As New Text.StringBuilder("SELECT id, company_nameA, company_nameR, company_nameE, ratingA, ratingR, ratingE, privileged, sortA, sortR, sortE, status FROM firm_main WHERE id = ")
            qryInit.Append(RegNo)
            Dim dtInit As DataTable = ExecuteQuery(qryInit.ToString())
            ' A reg number that matches no row, or more than one, is skipped silently, so the grid
            ' can show fewer companies than m_AdRegnos holds.
            If dtInit.Rows.Count = 1 Then
                Dim drInit As DataRow = dtInit.Rows(0)
                ' A DBNull in any column read here makes CInt or CStr throw, which ends the whole
                ' load.
                Dim org As New Organization(CInt(drInit(0)))
                org.Prop_OrganizationName.Add(En_InterfaceLanguages.arm, CStr(drInit(1)))
                org.Prop_OrganizationName.Add(En_InterfaceLanguages.rus, CStr(drInit(2)))
                org.Prop_OrganizationName.Add(En_InterfaceLanguages.eng, CStr(drInit(3)))
                org.Prop_RatingA = CInt(drInit(4))
                org.Prop_RatingR = CInt(drInit(5))
                org.Prop_RatingE = CInt(drInit(6))
                org.Prop_Sort.Add(En_InterfaceLanguages.arm, CStr(drInit(8)))
                org.Prop_Sort.Add(En_InterfaceLanguages.rus, CStr(drInit(9)))
                org.Prop_Sort.Add(En_InterfaceLanguages.eng, CStr(drInit(10)))
                org.Prop_Status = CInt(drInit(11))
                m_Organisations.Add(org)
            End If
        Next
        ' The shared Organization language is set before the objects are bound to the grid.
        Organization.Lang = m_SearchResultLanguage
        ' Both sort radio buttons are cleared because the list is in logo-id order, not by name or
        ' rating.
        RadioButton_ByName.Checked = False
        RadioButton_ByRating.Checked = False
        ' The SelectionChanged handler is detached while DataSource changes, so binding the new
        ' rows does not run it. It is reattached right after binding.
        RemoveHandler DataGridView_SearchResult.SelectionChanged, AddressOf DataGridView_SearchResult_SelectionChanged
        DataGridView_SearchResult.DataSource = m_Organisations.ToArray()
        AddHandler DataGridView_SearchResult.SelectionChanged, AddressOf DataGridView_SearchResult_SelectionChanged
        ' The grid selects its first row on binding; clearing it leaves no company picked.
        If DataGridView_SearchResult.SelectedCells.Count > 0 Then
            DataGridView_SearchResult.ClearSelection()
        End If
        ' Builds a new bold font from the label's current font and keeps its family and size.
        Me.Label_ResultCount.Font = New System.Drawing.Font(Me.Label_ResultCount.Font, FontStyle.Bold)
        Me.Label_ResultCount.Text = Ch.g_Translator.TranslateString("Advertisment givers")
        If includeHTML Then
            ResetHtml()
        End If
    End Sub
    ''' <summary>
    ''' Fills the combo box with a translated "&lt;any&gt;" entry followed by 48 half-hour times,
    ''' then selects "&lt;any&gt;".
    ''' </summary>
    Private Sub FillTime(ByVal cmb As ComboBox)
        cmb.Items.Clear()
        cmb.Items.Add(Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang))
        ' Nothing for a DateTime is DateTime.MinValue, midnight of 1/1/0001, which is the same
        ' date as the time-only literal. The loop therefore runs from 00:00 to 23:30 and stops
        ' when 24:00 moves to the next day.
        Dim t As DateTime = Nothing
        Do While t <= #11:30:00 PM#
            cmb.Items.Add(t.ToString(cnst_TIME_FORMAT))
            t = t.AddHours(0.5)
        Loop
        cmb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Runs a SELECT through a provider-neutral adapter and returns its rows in a new DataTable.
    ''' The table is empty when nothing matches. Fill opens the connection when it is closed and
    ''' closes it again afterwards.
    ''' </summary>
    Private Function ExecuteQuery(ByVal qry As String) As DataTable
        Dim da As Common.DbDataAdapter = m_Factory.CreateDataAdapter()
        da.SelectCommand = m_Connector.CreateCommand()
        da.SelectCommand.CommandText = qry
        Dim dt As New DataTable()
        da.Fill(dt)
        Return (dt)
    End Function
    ''' <summary>
    ''' Returns a complete HTML table with an optional logo cell, a title cell (name, legal form and
    ''' head organisation) and, outside print mode, an optional photo row. It also sets the browser
    ''' document title, so WebBrowser_General.Document must exist.
    ''' </summary>
    Private Function GenerateHeader(ByVal org As Organization, Optional ByVal show_mode As En_ShowInfoMode = En_ShowInfoMode.SHOW_BROWSE) As String
        Dim header As New System.Text.StringBuilder("<table align=""center"" style=""margin-top:10px;"" border=""0"" width=""95%"" cellpadding=""2""><tr>")
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            Dim byteArray() As Byte = Nothing
            ' The company's own logo is used first. Otherwise status 30 or higher gets the
            ' free_member image and lower status gets logo_space. For example, status 30 gives
            ' free_member and status 29 gives logo_space.
            If Not org.Prop_Logo Is Nothing Then
                byteArray = org.Prop_Logo
            ElseIf org.Prop_Status >= 30 Then
                byteArray = DirectCast(imageConverter.ConvertTo(My.Resources.free_member, GetType(Byte())), Byte())
            Else
                byteArray = DirectCast(imageConverter.ConvertTo(My.Resources.logo_space, GetType(Byte())), Byte())
            End If
            ' The file name has no extension and is unique per reg number; it is overwritten on
            ' each call. If the write fails, the message is shown and the img tag is still
            ' emitted.
            Dim tmpFileLogo As String = IO.Path.Combine(IO.Path.GetTempPath(), "TempJalmenoLogo" + org.Prop_RegNo.ToString())
            Try
                If (IO.File.Exists(tmpFileLogo)) Then
                    IO.File.Delete(tmpFileLogo)
                End If
                IO.File.WriteAllBytes(tmpFileLogo, byteArray)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            header.AppendFormat("<td style=""padding:10px 0px 10px 10px; vertical-align:middle; vertical-align:middle;""><img src=""{0}"" /></td>", tmpFileLogo)
        End If
        header.Append("<td class = ""main_header"">")

        ' The emptiness test uses the interface language, but the text written uses
        ' m_OrgInfoDisplayingLan. The same applies to the two parts below.
        If (org.Prop_OrganizationName(m_CurrentDisplayLang) <> "") Then
            header.AppendFormat("{0}", org.Prop_OrganizationName(m_OrgInfoDisplayingLan))
        End If

        If (Not org.Prop_LegalForm Is Nothing) AndAlso (org.Prop_LegalForm.Prop_Text(m_CurrentDisplayLang) <> "") Then
            header.AppendFormat(" {0}", org.Prop_LegalForm.Prop_Text(m_OrgInfoDisplayingLan))
        End If
        If (Not org.Prop_Head_Org Is Nothing) AndAlso (org.Prop_Head_Org.Prop_Text(m_CurrentDisplayLang) <> "") Then
            header.AppendFormat(" {0}", org.Prop_Head_Org.Prop_Text(m_OrgInfoDisplayingLan))
        End If

        header.Append("</td></tr>")

        ' The photo row is added only outside print mode and only when GenerateFirmImage returns
        ' True. The alt text is HTML-encoded.
        If show_mode <> En_ShowInfoMode.SHOW_PRINT Then
            If GenerateFirmImage(org.Prop_RegNo) Then
                header.AppendFormat("<tr><td colspan=""2""><img src=""{0}"" alt='{1}'/></td></tr>", IO.Path.Combine(IO.Path.GetTempPath(), PhotoPath), Net.WebUtility.HtmlEncode(org.Prop_Name))
            End If
        End If
        header.Append("</table>")

        WebBrowser_General.Document.Title = org.Prop_OrganizationName(m_OrgInfoDisplayingLan)

        Return header.ToString()
    End Function
    ''' <summary>
    ''' Returns pairs of rows, a translated sub_header label and a sub_header2 value, in a fixed
    ''' order, and leaves out any section whose value is empty. Only browse mode collects every
    ''' section; other modes produce the address alone, and print mode also drops the address label.
    ''' </summary>
    Private Function GenerateGeneral(ByVal org As Organization, Optional ByVal show_mode As En_ShowInfoMode = En_ShowInfoMode.SHOW_BROWSE) As String
        Dim gen As New System.Text.StringBuilder()
        Dim exec As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            exec = GenerateExecutive(org)
        End If
        Dim addr As String = GenerateAddress(org)
        Dim work_days As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            work_days = GenerateWorkingDay(org)
        End If
        Dim fax As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            fax = GenerateFax(org)
        End If
        Dim eml As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            eml = GenerateEMail(org)
        End If

        Dim url As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            url = GenerateURL(org)
        End If

        Dim social As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            social = GenerateOtherComms(org, En_ManagerDesc.SocialNetworks)
        End If
        Dim market As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            market = GenerateOtherComms(org, En_ManagerDesc.OnlineOrdering)
        End If
        Dim app As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            app = GenerateOtherComms(org, En_ManagerDesc.MobileApps)
        End If
        Dim alter_p As String = ""
        If show_mode = En_ShowInfoMode.SHOW_BROWSE Then
            alter_p = GenerateAlter(org)
        End If

        If exec <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_main_boss", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", exec)
        End If
        ' In print mode the address value is written without its label row.
        If addr <> "" Then
            If show_mode <> En_ShowInfoMode.SHOW_PRINT Then
                gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_main_addphone", m_OrgInfoDisplayingLan))
            End If
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", addr)
        End If
        If work_days <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("Working Days", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", work_days)
        End If
        If fax <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_main_fax", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", fax)
        End If
        If eml <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_main_mail", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", eml)
        End If
        If url <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_main_url", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", url)
        End If
        If social <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("Social Networks", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", social)
        End If
        If market <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("Online Ordering", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", market)
        End If
        If app <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("Mobile Apps", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", app)
        End If
        If alter_p <> "" Then
            gen.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_main_alter", m_OrgInfoDisplayingLan))
            gen.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", alter_p)
        End If


        Return gen.ToString()
    End Function


    ''' <summary>
    ''' Returns up to four sections: general activity, trademarks, and the two offer groups found
    ''' among the classifier tree nodes. An hr row is placed only between sections that are actually
    ''' emitted. For example, if only trademarks and YP offers exist, the output is trademarks, hr,
    ''' then YP offers.
    ''' </summary>
    Private Function GenerateActivity(ByVal org As Organization) As String
        Dim activity As New Text.StringBuilder()
        Dim nodes As System.Windows.Forms.TreeNode() = org.ClassificatorsToTreeNode(m_OrgInfoDisplayingLan, False)
        Dim mainActivity As String = GenerateGeneralActivity(org)
        Dim offers_bd As String = ""
        Dim offers_YP As String = ""
        For Each node As System.Windows.Forms.TreeNode In nodes
            ' Top-level nodes are matched by their translated label text, so the translator output
            ' must equal the node text. The flag passed on is True when the node has more than one
            ' child.
            If node.Text = Ch.g_Translator.TranslateString("offer_bd_text", m_OrgInfoDisplayingLan) Then
                offers_bd = GenerateOffersBD_or_YP(node, (node.Nodes.Count > 1))
            ElseIf node.Text = Ch.g_Translator.TranslateString("offer_YP_text", m_OrgInfoDisplayingLan) Then
                offers_YP = GenerateOffersBD_or_YP(node, (node.Nodes.Count > 1))
            End If
        Next
        ' Becomes True once any section has been written, so the next section is preceded by an hr
        ' separator.
        Dim bt As Boolean = False

        If mainActivity <> "" Then
            activity.AppendFormat("<tr><td class=""sub_header_activity"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_activity_generalactivity", m_OrgInfoDisplayingLan))
            activity.AppendFormat("<tr><td style=""color:#000000; font:normal 10pt Arian AMU; padding-left:25px; margin:0px; height:18px;"">{0}</td></tr>", mainActivity)
            bt = True
        End If

        Dim trademark As String = GenerateTradeMark(org)

        If (trademark <> "") Then
            If bt Then
                activity.Append("<tr><td class=""sub_header_activity""><hr /></td></tr>")
            End If
            activity.AppendFormat("<tr><td class=""sub_header_activity"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_other_trademarks", m_OrgInfoDisplayingLan))
            activity.AppendFormat("<tr><td style=""color:#000000; font:normal 9pt Arian AMU; padding-left:5px; margin:0px;"">{0}</td></tr>", trademark)
            bt = True
        End If

        If offers_bd <> "" Then
            If bt Then
                activity.Append("<tr><td class=""sub_header_activity""><hr /></td></tr>")
            End If
            activity.AppendFormat("<tr><td class=""sub_header_activity"">{0}</td></tr>", Ch.g_Translator.TranslateString("offer_bd_text", m_OrgInfoDisplayingLan))
            activity.AppendFormat("<tr><td class=""sub_header21"">{0}</td></tr>", offers_bd)
            bt = True
        End If

        If offers_YP <> "" Then
            If bt Then
                activity.Append("<tr><td class=""sub_header_activity""><hr /></td></tr>")
            End If
            activity.AppendFormat("<tr><td class=""sub_header_activity"">{0}</td></tr>", Ch.g_Translator.TranslateString("offer_YP_text", m_OrgInfoDisplayingLan))
            activity.AppendFormat("<tr><td class=""sub_header21"">{0}</td></tr>", offers_YP)
            bt = True
        End If


        Return activity.ToString()
    End Function


    ''' <summary>
    ''' Returns up to five label and value row pairs (worker count, property form, yearly turnover,
    ''' founding date and update date) and leaves out any that is empty.
    ''' </summary>
    Private Function GenerateOther(ByVal org As Organization) As String
        Dim other As New Text.StringBuilder()
        Dim work_count As String = GenerateWorkerCount(org)
        Dim prop_form As String = GeneratePropForm(org)
        Dim labour_sum As String = GenerateYearlyTurnover(org)
        Dim found_date As String = GenerateFoundDate(org)
        Dim update_date As String = GetUpdateDate(org)
        If work_count <> "" Then
            other.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_other_workercount", m_OrgInfoDisplayingLan))
            other.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", work_count)
        End If
        If prop_form <> "" Then
            other.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_other_propertyform", m_OrgInfoDisplayingLan))
            other.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", prop_form)
        End If
        If labour_sum <> "" Then
            other.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_other_yearlytournover", m_OrgInfoDisplayingLan))
            other.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", labour_sum)
        End If
        If found_date <> "" Then
            other.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_other_founddate", m_OrgInfoDisplayingLan))
            other.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", found_date)
        End If

        If update_date <> "" Then
            other.AppendFormat("<tr><td class=""sub_header"">{0}</td></tr>", Ch.g_Translator.TranslateString("info_other_updatedate", m_OrgInfoDisplayingLan))
            other.AppendFormat("<tr><td class=""sub_header2"">{0}</td></tr>", update_date)
        End If
        Return other.ToString()
    End Function
    ''' <summary>
    ''' Joins every executive, formatted in the display language with a fixed pattern and separator
    ''' set, in the order the dictionary returns its values.
    ''' </summary>
    Private Function GenerateExecutive(ByVal org As Organization) As String
        Dim exec As New Text.StringBuilder()
        Dim default_address_pattern As String = "<DIV>first_name father_name last_name[, description]</DIV>"
        Dim default_address_separator As String = "[, ]|[|]"
        For Each br As Executive In org.Prop_Executive.Values
            exec.Append(br.ToString(m_OrgInfoDisplayingLan, default_address_pattern, default_address_separator))
        Next
        Return exec.ToString()
    End Function
    ''' <summary>
    ''' Sorts the addresses by their ordering value for the display language and formats each one
    ''' with one of four patterns. A non-empty address name is shown in bold followed by a line
    ''' break, and a non-empty community adds its own div. The text is then cleaned up and stray
    ''' commas are removed.
    ''' </summary>
    Private Function GenerateAddress(ByVal org As Organization) As String
        Dim addr As New Text.StringBuilder()
        Dim address_pattern As String = ""
        Dim default_address_pattern As String = ""
        Dim alt_address_separator As String = ""
        default_address_pattern = "<DIV>• owner (work_hours_start-work_hours_end)::: p_h_o_n_e<DIV>"

        alt_address_separator = "(-)|(-|-)| , |,   |[, ]|[ ,]|[,]|, ][]|, ][ ]|()|[|]"

        Dim ll As New List(Of Address)(org.Prop_Address.Values)
        ' Sorts in ascending order of the per-language ordering value; List.Sort does not keep the
        ' original order of equal values.
        ll.Sort(Function(x As Address, y As Address) x.Prop_Ordering(m_OrgInfoDisplayingLan).CompareTo(y.Prop_Ordering(m_OrgInfoDisplayingLan)))
        For Each br As Address In ll
            If br.Prop_AddressName().Prop_Text(m_OrgInfoDisplayingLan).Trim() <> "" Then
                If br.Prop_Community().Prop_Text(m_OrgInfoDisplayingLan).Trim() <> "" Then
                    address_pattern = "<DIV><b>[adr_nm ]</b></br> [country, ][zip, ][marz, ][town, ][d_ist_rict, ][street, ][h_o_u_s_e, ][flat ][ (notes) ]<div>[^(c_ommu_n) ]</div> p_h_o_n_e</DIV>"
                Else
                    address_pattern = "<DIV><b>[adr_nm ]</b></br> [country, ][zip, ][marz, ][town, ][d_ist_rict, ][street, ][h_o_u_s_e, ][flat ][ (notes) ] p_h_o_n_e</DIV>"
                End If
            Else
                If br.Prop_Community().Prop_Text(m_OrgInfoDisplayingLan).Trim() <> "" Then
                    address_pattern = "<DIV>[adr_nm ] [country, ][zip, ][marz, ][town, ][d_ist_rict, ][street, ][h_o_u_s_e, ][flat ][ (notes) ]<div>[^(c_ommu_n) ]</div> p_h_o_n_e</DIV>"
                Else
                    address_pattern = "<DIV>[adr_nm ] [country, ][zip, ][marz, ][town, ][d_ist_rict, ][street, ][h_o_u_s_e, ][flat ][ (notes) ] p_h_o_n_e</DIV>"
                End If
            End If

            ' When the street's buffer id is in m_Old_Street, that entry's text is passed to
            ' ToString as an extra argument; otherwise Nothing is passed.
            If m_Old_Street.ContainsKey(br.Prop_Street.Prop_BufferID) Then
                addr.Append(br.ToString(m_OrgInfoDisplayingLan, address_pattern, default_address_pattern, alt_address_separator, False, m_Old_Street(br.Prop_Street.Prop_BufferID).Prop_Text(m_OrgInfoDisplayingLan), ","))
            Else
                addr.Append(br.ToString(m_OrgInfoDisplayingLan, address_pattern, default_address_pattern, alt_address_separator, False, Nothing, ","))
            End If
            ' These replacements run over the whole builder on every pass, including earlier
            ' addresses. They remove the space before a translated colon, drop a colon that
            ' follows a bullet directly, and delete an empty bullet block.
            addr.Replace(" " + Ch.g_Translator.TranslateString(":", m_OrgInfoDisplayingLan), Ch.g_Translator.TranslateString(":", m_OrgInfoDisplayingLan))
            addr.Replace("• " + Ch.g_Translator.TranslateString(":", m_OrgInfoDisplayingLan), "• ")
            addr.Replace("<DIV>•  <DIV>", "")
        Next
        Return Utilities.RemoveWrongCommas(addr.ToString())
    End Function
    ''' <summary>
    ''' Returns an empty string when there are no entries. Otherwise each entry is formatted,
    ''' identical strings are merged into one, and the table markup is turned into divs. For
    ''' example,
    ''' "&lt;tr&gt;&lt;td&gt;Mon&lt;/td&gt;&lt;/tr&gt;&lt;tr&gt;&lt;td&gt;Tue&lt;/td&gt;&lt;/tr&gt;"
    ''' inside the outer div becomes "&lt;div&gt;Mon&lt;/div&gt;&lt;div&gt;Tue&lt;/div&gt;".
    ''' </summary>
    Private Function GenerateWorkingDay(ByVal org As Organization) As String
        If org.WorkDaysWithTimes.Count = 0 Then
            Return String.Empty
        End If
        Dim work_day As New System.Text.StringBuilder("<div>")
        ' The shared Lang must be set before ToStringStatic is called, because the static
        ' formatter has no language parameter.
        WorkDaysWithTimes.Lang = m_OrgInfoDisplayingLan
        Dim work As New Dictionary(Of String, String)()
        For Each wd As WorkDaysWithTimes In org.WorkDaysWithTimes
            work(WorkDaysWithTimes.ToStringStatic(wd)) = String.Empty
        Next
        work_day.Append(String.Join("", (New List(Of String)(work.Keys)).ToArray()))
        work_day.Replace("</tr><tr>", "</div><div>")
        work_day.Replace("<tr>", "")
        work_day.Replace("</tr>", "")
        work_day.Replace("<td>", "")
        work_day.Replace("</td>", "")
        work_day.Append("</div>")
        Return work_day.ToString()
    End Function
    ''' <summary>
    ''' Joins the fax lines of every address. Where two links are separated by a CRLF, it is
    ''' replaced with a comma and space. The colon cleanup then matches GenerateAddress.
    ''' </summary>
    Private Function GenerateFax(ByVal org As Organization) As String
        Dim fax As New Text.StringBuilder()
        Dim default_address_pattern As String = "<DIV>• owner (work_hours_start-work_hours_end)::: f_a_x </DIV>"
        Dim alt_address_separator As String = "(-)|(-|-)| , | - |,   |[, ]|[ ,]|[,]|, ][]|[|]"

        For Each ad As Address In org.Prop_Address.Values
            fax.Append(ad.ToStringFax(m_OrgInfoDisplayingLan, default_address_pattern, alt_address_separator).Replace("</a>" & Chr(13) & Chr(10) & "<a", "</a>, <a"))
        Next
        fax.Replace(" " + Ch.g_Translator.TranslateString(":", m_OrgInfoDisplayingLan), Ch.g_Translator.TranslateString(":", m_OrgInfoDisplayingLan))
        fax.Replace("• " + Ch.g_Translator.TranslateString(":", m_OrgInfoDisplayingLan), "• ")

        Return fax.ToString()
    End Function
    ''' <summary>
    ''' For each personal e-mail entry of each address, writes a bullet div with an optional
    ''' translated job label and colon, then mailto links joined by commas. An entry with no numbers
    ''' gives a zero-length array, so only the bullet and label are written.
    ''' </summary>
    Private Function GenerateEMail(ByVal org As Organization) As String
        Dim mail As New Text.StringBuilder()
        ' The translated colon is looked up once and reused for every entry.
        Dim cln As String = Ch.g_Translator.TranslateString(":", m_OrgInfoDisplayingLan)
        For Each adr As Address In org.Prop_Address.Values
            For Each br As Personal In adr.Prop_PersonalEMail().Values
                Dim job As String = br.Prop_Job().Prop_Text(m_OrgInfoDisplayingLan)

                mail.Append("<DIV>• ")
                If Not String.IsNullOrEmpty(job) Then
                    mail.Append(job).Append(cln).Append(" ")
                End If
                Dim prsEmail(br.Prop_Phones.Count - 1) As String
                For ii As Integer = 0 To br.Prop_Phones.Count - 1
                    ' The same value is used for both the href target and the link text.
                    prsEmail(ii) = String.Format("<A href=""mailto:{0}"">{0}</A>", br.Prop_Phones(ii).Prop_Number)
                Next
                mail.Append(String.Join(", ", prsEmail))
                mail.Append("</DIV>")
            Next
        Next
        Return mail.ToString()
    End Function
End Class
