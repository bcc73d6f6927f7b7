' Event handlers for the search form: Load pushes the display language to the translator and
' shared language settings, then fills the search criteria, and Filter runs the classifier dialog
' to choose offers. Find rebuilds m_SearchParams from the company name and calls SearchFirms. The
' grid is bound to an array copy of m_Organisations, so a grid row index is also the list index,
' which every handler relies on. The static Organization.AZSort and Organization.Lang control how
' the list sorts and how rows display. The SelectionChanged handler loads and shows company
' details, and it is detached whenever the grid is rebound. Empty text boxes hold a translated
' "<any>" placeholder.
Imports DataStructuresCS.MultiLanguageText
Imports SmartTranslateForm.Ch
Imports DataStructuresCS
Imports System.Data.SqlClient
Imports System.Math
Imports SmartTranslateForm

Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' A null input fails at the first Replace. Escaping brackets matters only where the result is
    ''' used inside a SQL Server LIKE pattern, where brackets form a character class.
    ''' </summary>
    Private Function SQLTextFilter(ByVal i_Str As String) As String
        ' Single quotes are doubled so the value can sit inside a quoted SQL literal. For example,
        ' O'Neil becomes O''Neil.
        ' Brackets are escaped in one pass as [[] and []], so the "]" of one escape is not escaped again.
        Return System.Text.RegularExpressions.Regex.Replace(i_Str.Replace("'", "''"), "[\[\]]", "[$0]")

    End Function


#End Region

#Region "For interface"

    ''' <summary>
    ''' The value is copied into the translator and the shared language settings only in
    ''' Form_Search_Load, so it must be set before the form loads. Setting it later changes only the
    ''' field.
    ''' </summary>
    Public Property Prop_CurrentDisplayLang() As En_InterfaceLanguages
        Get
            Return m_CurrentDisplayLang
        End Get
        Set(ByVal value As En_InterfaceLanguages)
            m_CurrentDisplayLang = value
        End Set
    End Property

    Private Sub Form_Search_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' An error while closing the connector is ignored so that it cannot stop the form from
        ' closing.
        Try
            m_Connector.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form_Search_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The banner resource is written to the path in m_tmpBannerFile before anything else runs.
        My.Resources.Banner.Save(m_tmpBannerFile)

        DataGridView_SearchResult.DefaultCellStyle.Font = New Font("Arian AMU", 8.25F, FontStyle.Regular)
        ' The language goes to the translator, MultiLanguageText and GeoInfo before TranslateMe
        ' and before the criteria are filled, so captions and list entries come out in that
        ' language.
        g_Translator.Current_Language = m_CurrentDisplayLang
        MultiLanguageText.Prop_CurrentLanguage = m_CurrentDisplayLang
        GeoInfo.Language = g_Translator.Current_Language

        g_Translator.TranslateMe(Me)

        GetSearchCharacteristics()
        FillTime(ComboBox_WorkHourFrom)
        FillTime(ComboBox_WorkHourTo)
        FillSearchCharacteristics()

        ' Checking a radio button runs its CheckedChanged handler, which sets
        ' m_SearchResultLanguage, Organization.Lang and m_OrgInfoDisplayingLan, so these lines
        ' also initialise those fields. The Select below then switches both groups to the display
        ' language.
        RadioButton_Armenian.Checked = True
        RadioButton_AM.Checked = True

        CheckedMenuLanguage()

        Select Case m_CurrentDisplayLang
            Case En_InterfaceLanguages.ARM
                RadioButton_AM.Checked = True
                RadioButton_Armenian.Checked = True
            Case En_InterfaceLanguages.ENG
                RadioButton_EN.Checked = True
                RadioButton_English.Checked = True
            Case En_InterfaceLanguages.RUS
                RadioButton_RU.Checked = True
                RadioButton_Russian.Checked = True
        End Select
        m_ShowOrganizationInformation = False
        ResetSearchForm()
    End Sub
#End Region

#Region "Offers"

    Private Sub Button_Filter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Filter.Click
        ' The cursor in use is saved here and put back once the dialog is closed.
        Dim prevCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        ' The dialog gets the offer sources and the see-also data. The Using block disposes it
        ' after its results have been read.
        Using m_FormClassificator As New Form_Classificator(m_OfferBD, m_OfferYP, m_CurrentDisplayLang, m_SeeToo2BD, m_SeeToo3BD, m_SeeToo2YP, m_SeeToo3YP)
            ' A filter box that still shows the "<any>" placeholder does not pre-fill the tree.
            If TextBox_OffersFilter.Text.Trim() <> g_Translator.TranslateString("<any>") Then
                ' "=>" is swapped for a fixed marker token, and the text is then split into
                ' space-separated words with empty entries dropped. FillTree receives the marker
                ' wherever the arrow was typed.
                m_FormClassificator.FillTree(TextBox_OffersFilter.Text.Replace("=>", "mY^546%%&veRy%$##uniQue++_Str!ng").Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries))

            End If

            If m_FormClassificator.ShowDialog() = DialogResult.OK Then

                ' Both selections are cleared first, so an "all offers" result leaves the two
                ' lists empty.
                m_SelectedOffersBD.Clear()
                m_SelectedOffersYP.Clear()

                ' With "all offers" the count labels show a translated "any". Otherwise each label
                ' shows how many offers were picked from each source.
                If m_FormClassificator.Prop_SelectedOffersALL Then
                    m_SelectedOffersALL = True

                    Label_OfferBDCount.Text = g_Translator.TranslateString("any", m_CurrentDisplayLang)
                    Label_OfferYPCount.Text = g_Translator.TranslateString("any", m_CurrentDisplayLang)

                    Label_OfferBDCount.ForeColor = SystemColors.WindowText
                    Label_OfferYPCount.ForeColor = SystemColors.WindowText
                Else
                    m_SelectedOffersALL = False
                    m_SelectedOffersBD = m_FormClassificator.Prop_SelectedOffersBD
                    m_SelectedOffersYP = m_FormClassificator.Prop_SelectedOffersYP

                    Label_OfferBDCount.Text = m_FormClassificator.Prop_SelectedOffersBD.Count.ToString()
                    Label_OfferYPCount.Text = m_FormClassificator.Prop_SelectedOffersYP.Count.ToString()

                    Label_OfferBDCount.ForeColor = SystemColors.ControlText
                    Label_OfferYPCount.ForeColor = SystemColors.ControlText
                End If

                ' Focus moves to Find so that the next Enter runs the search.
                Button_Find.Focus()
            End If
        End Using
        Me.Cursor = prevCursor
    End Sub

    Private Sub Button_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Find.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            If m_SelectedOffersALL Then
                ' When every offer is selected, the offers filter text is reset to its
                ' placeholder.
                ResetTextBox(Me.TextBox_OffersFilter)
            End If

            ' Moving focus off a text box raises its LostFocus handler, which resets a blank box
            ' to "<any>". This happens before the search reads the fields, even when the search
            ' was started with Enter from a text box.
            Button_Find.Focus()

            m_SearchParams.Clear()
            ' Each space-separated word of the company name becomes one search parameter. Repeated
            ' spaces give no empty entries.
            m_SearchParams.AddRange(TextBox_CompanyName.Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))

            ' Rebinding the results would raise SelectionChanged and load details for rows
            ' mid-refresh, so the handler is off until SearchFirms is done, or has failed.
            RemoveHandler DataGridView_SearchResult.SelectionChanged, AddressOf DataGridView_SearchResult_SelectionChanged
            Try
                SearchFirms()
                m_ShowOrganizationInformation = False
            Finally
                AddHandler DataGridView_SearchResult.SelectionChanged, AddressOf DataGridView_SearchResult_SelectionChanged
            End Try
            ' The check-all box is cleared with its handler detached, so clearing it does not
            ' uncheck the rows itself.
            RemoveHandler CheckBox_CheckAll.CheckedChanged, AddressOf CheckBox_CheckAll_CheckedChanged
            CheckBox_CheckAll.Checked = False
            AddHandler CheckBox_CheckAll.CheckedChanged, AddressOf CheckBox_CheckAll_CheckedChanged
            ' After rebinding, the grid may select a cell on its own. Clearing it leaves no row
            ' selected and no details shown.
            If DataGridView_SearchResult.SelectedCells.Count > 0 Then
                DataGridView_SearchResult.SelectedCells(0).Selected = False
            End If

        Catch ex As Exception
            ' Any search error is shown in a message box, and the cursor is then set to the arrow.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
        Me.Cursor = Cursors.Arrow

    End Sub

#Region "Business result"

    Private Sub RadioButton_ByRating_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The selected company is remembered and its row deselected before sorting. It is found
        ' again afterwards by registration number, because sorting changes its row index.
        If RadioButton_ByRating.Checked Then
            Dim m_Org As Organization = Nothing
            If DataGridView_SearchResult.SelectedRows.Count > 0 Then
                m_Org = m_Organisations(DataGridView_SearchResult.SelectedRows(0).Index)
                DataGridView_SearchResult.SelectedRows(0).Selected = False
            End If

            ' The shared sort mode is read when the list sorts, so it has to be set before
            ' SortOrganizations.
            Organization.AZSort = En_SortType.BY_JALMENO
            SortOrganizations()

            If DataGridView_SearchResult.SelectedCells.Count > 0 Then
                DataGridView_SearchResult.SelectedCells(0).Selected = False
            End If

            ' Selecting the row here runs SelectionChanged with its handler attached, so the
            ' details panel reloads for the same company.
            If m_Org IsNot Nothing Then
                For i As Integer = 0 To m_Organisations.Count - 1
                    If m_Org.Prop_RegNo <> m_Organisations(i).Prop_RegNo Then
                        Continue For
                    End If

                    DataGridView_SearchResult.Rows(i).Selected = True
                    Exit For
                Next
            End If
            Return
        End If

    End Sub

    Private Sub RadioButton_ByName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_ByName.CheckedChanged
        If RadioButton_ByName.Checked Then
            Dim m_Org As Organization = Nothing
            If DataGridView_SearchResult.SelectedRows.Count > 0 Then
                m_Org = m_Organisations(DataGridView_SearchResult.SelectedRows(0).Index)
                DataGridView_SearchResult.SelectedRows(0).Selected = False
            End If

            ' Same steps as the rating handler, but with the BY_AZ order.
            Organization.AZSort = En_SortType.BY_AZ

            SortOrganizations()

            If DataGridView_SearchResult.SelectedCells.Count > 0 Then
                DataGridView_SearchResult.SelectedCells(0).Selected = False
            End If

            If m_Org IsNot Nothing Then
                For i As Integer = 0 To m_Organisations.Count - 1
                    If m_Org.Prop_RegNo <> m_Organisations(i).Prop_RegNo Then
                        Continue For
                    End If

                    DataGridView_SearchResult.Rows(i).Selected = True
                    Exit For
                Next
            End If
            Return
        End If
    End Sub

    Private Sub DataGridView_SearchResult_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView_SearchResult.CellFormatting
        ' Header formatting (RowIndex -1) and any row past the end of the list are skipped,
        ' because both would index outside m_Organisations.
        If e.RowIndex = -1 OrElse m_Organisations.Count <= e.RowIndex Then
            Return
        End If

        ' The style depends on the status: 1–29 is bold, 30–49 is black and 50–99 is grey. For
        ' example, a status of 45 gives black text. Any other status keeps the default style.
        Select Case m_Organisations(e.RowIndex).Prop_Status
            Case 1 To 29
                e.CellStyle.Font = New Font(e.CellStyle.Font, FontStyle.Bold)
            Case 30 To 49
                e.CellStyle.ForeColor = Color.Black
            Case 50 To 99
                e.CellStyle.ForeColor = Color.FromArgb(255, 100, 100, 100)
        End Select

    End Sub

    Private Sub DataGridView_SearchResult_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_SearchResult.CellClick
        ' Nothing happens until the grid has columns, that is, until it has been bound.
        If DataGridView_SearchResult.Columns.Count <= 0 Then
            Return
        End If

        ' Column 0 is the check column. The flag is toggled on the Organization itself, and header
        ' clicks (RowIndex -1) are ignored. The column is read-only, so the grid writes no cell
        ' value back over the flag; InvalidateCell redraws the cell from it.
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            m_Organisations(e.RowIndex).Prop_Checked = Not m_Organisations(e.RowIndex).Prop_Checked
            DataGridView_SearchResult.InvalidateCell(e.ColumnIndex, e.RowIndex)
        End If

    End Sub

    Private Sub DataGridView_SearchResult_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_SearchResult.SelectionChanged

        ' Details are loaded only when exactly one row is selected, so a multi-row selection or an
        ' emptied selection leaves the panel as it was.
        If DataGridView_SearchResult.SelectedRows.Count = 1 Then
            m_ShowOrganizationInformation = True
            ' GetOrganizationInfo runs before ShowOrganizationInfo, which then displays that
            ' company in browse mode.
            GetOrganizationInfo(m_Organisations(DataGridView_SearchResult.SelectedCells(0).RowIndex))
            ' The group box caption is translated again from the key kept in its Tag.
            Me.GroupBox_Info.Text = g_Translator.TranslateString(GroupBox_Info.Tag.ToString())
            ShowOrganizationInfo(m_Organisations(DataGridView_SearchResult.SelectedCells(0).RowIndex), En_ShowInfoMode.SHOW_BROWSE)

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Adds up the height of a node and of every expanded node below it, without counting the
    ''' children of collapsed nodes. For example, an expanded node 16 px high with two collapsed
    ''' children of 16 px each gives 48.
    ''' </summary>
    Private Function GetTreeViewHeight(ByVal node As TreeNode) As Integer
        If node.IsExpanded Then
            Dim height As Integer = node.Bounds.Height
            For Each m_SubNode As TreeNode In node.Nodes
                height += GetTreeViewHeight(m_SubNode)
            Next

            Return height
        End If

        Return node.Bounds.Height
    End Function

#End Region

#Region "Result view"

    Private Sub RadioButton_AM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_AM.CheckedChanged, RadioButton_EN.CheckedChanged, RadioButton_RU.CheckedChanged
        ' Each result-language button stores its language in Tag. Organization.Lang is shared by
        ' every Organization, so the whole grid switches language.
        m_SearchResultLanguage = CType(CType(sender, Control).Tag, En_InterfaceLanguages)
        Organization.Lang = m_SearchResultLanguage
        ' Only the BY_AZ order is sorted again after the language changes. Other orders are kept,
        ' and the grid is just repainted.
        If Organization.AZSort = En_SortType.BY_AZ Then
            SortOrganizations()
        End If

        DataGridView_SearchResult.Invalidate()
    End Sub

    Private Sub RadioButton_English_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_English.CheckedChanged, RadioButton_Russian.CheckedChanged, RadioButton_Armenian.CheckedChanged

        ' The language is stored even when no row is selected, so the next company shown uses it.
        m_OrgInfoDisplayingLan = CType(CType(sender, Control).Tag, En_InterfaceLanguages)

        If DataGridView_SearchResult.SelectedCells.Count = 0 Then
            Return
        End If

        ' A failure while redrawing the details is ignored, so switching the language never shows
        ' an error.
        Try
            ShowOrganizationInfo(m_Organisations(DataGridView_SearchResult.SelectedCells(0).RowIndex), En_ShowInfoMode.SHOW_BROWSE)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub WebBrowser_General_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser_General.Navigating

        ' A company link arrives as a path such as "blank123". The "blank" prefix is removed,
        ' leaving "123", which is read as the company number.
        Dim m_URL As String = e.Url.AbsolutePath
        If m_URL.StartsWith("blank") Then
            m_URL = m_URL.Substring(5)
        End If

        If IsNumeric(m_URL) Then
            m_ShowOrganizationInformation = True
            ' A company link never navigates. Instead it clears the check-all box without firing
            ' its handler, calls InitAds(False), and selects the company's row.
            e.Cancel = True
            RemoveHandler CheckBox_CheckAll.CheckedChanged, AddressOf CheckBox_CheckAll_CheckedChanged
            CheckBox_CheckAll.Checked = False
            AddHandler CheckBox_CheckAll.CheckedChanged, AddressOf CheckBox_CheckAll_CheckedChanged
            InitAds(False)
            ' IndexOf finds the company through Organization's equality test, using a new instance
            ' built from the number. A number with no matching row stays cancelled and changes
            ' nothing.
            Dim m_Index As Integer = m_Organisations.IndexOf(New Organization(CInt(m_URL)))
            If m_Index >= 0 Then
                ' The whole row is selected, so the grid's selection names only this company.
                DataGridView_SearchResult.ClearSelection()
                ' Selecting the row raises SelectionChanged, which loads and shows that company's
                ' details.
                DataGridView_SearchResult.Rows(m_Index).Selected = True
            Else
                e.Cancel = True
            End If

        End If

        ' Web links are opened in the system's default browser instead of inside the form.
        If e.Url.Scheme = "http" OrElse e.Url.Scheme = "https" Then
            e.Cancel = True

            System.Diagnostics.Process.Start(e.Url.ToString())
        End If

    End Sub

    Private Sub WebBrowser_General_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles WebBrowser_General.PreviewKeyDown
        ' The embedded browser receives keys before the form does, so Alt+F4 is caught here to
        ' close the form.
        If e.Alt AndAlso e.KeyCode = Windows.Forms.Keys.F4 Then
            Me.Close()
        End If

    End Sub

#End Region

#Region "Search parameters"

    Private Sub CheckBox_InfoMain_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_InfoMain.CheckedChanged, CheckBox_InfoActivity.CheckedChanged, CheckBox_InfoOther.CheckedChanged
        ' When sections are switched on or off, the selected company's details are fetched and
        ' shown again. If no row is selected, nothing happens.
        If DataGridView_SearchResult.SelectedCells.Count <= 0 Then
            Return
        End If

        GetOrganizationInfo(m_Organisations(DataGridView_SearchResult.SelectedCells(0).RowIndex))
        ShowOrganizationInfo(m_Organisations(DataGridView_SearchResult.SelectedCells(0).RowIndex), En_ShowInfoMode.SHOW_BROWSE)
    End Sub

    Private Sub Form_Search_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        WindowState = FormWindowState.Maximized

        ' The splitter is placed only after the window is maximised, at the address group width
        ' plus a 24 px margin.
        Me.SplitContainer1.SplitterDistance = GroupBox_Address.Width + 24

        Button_Find.Focus()

    End Sub

    Private Sub ComboBox_YearEstFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_YearEstFrom.SelectedIndexChanged
        ' Choosing "<any>" at index 0, or having no selection, resets both year lists to their
        ' full ranges with "<any>" selected.
        If ComboBox_YearEstFrom.SelectedIndex <= 0 Then
            FillYearEstablished(True)
            ComboBox_YearEstFrom.SelectedIndex = 0
            ComboBox_YearEstTo.SelectedIndex = 0

            AddHandler ComboBox_YearEstTo.SelectedIndexChanged, AddressOf ComboBox_YearEstTo_SelectedIndexChanged
            AddHandler ComboBox_YearEstFrom.SelectedIndexChanged, AddressOf ComboBox_YearEstFrom_SelectedIndexChanged
            Return
        End If

        ' A Tag of True means the other year handler is rebuilding this list, so that selection
        ' change is ignored. A Tag of Nothing reads as False.
        If CBool(ComboBox_YearEstFrom.Tag) Then
            Return
        End If

        Dim m_Selected As Integer

        ' The current "to" year is kept where possible. If "to" is on "<any>", the earliest year
        ' in its list (item 1) is used instead.
        If ComboBox_YearEstTo.SelectedIndex = 0 Then
            m_Selected = CInt(ComboBox_YearEstTo.Items(ComboBox_YearEstTo.SelectedIndex + 1))
        Else
            m_Selected = CInt(ComboBox_YearEstTo.SelectedItem)
        End If

        ' The "to" list is rebuilt as "<any>" followed by the "from" year up to m_EstablYearMax,
        ' so "to" can never be earlier than "from".
        ComboBox_YearEstTo.Items.Clear()
        ComboBox_YearEstTo.Items.Add(g_Translator.TranslateString("<any>", m_CurrentDisplayLang))

        For i As Integer = CInt(ComboBox_YearEstFrom.SelectedItem) To m_EstablYearMax
            ComboBox_YearEstTo.Items.Add(i)
        Next
        ' The Tag guard stays on while the "to" selection is set, so the "to" handler does not
        ' rebuild the "from" list in turn.
        ComboBox_YearEstTo.Tag = True
        ' For example, if "from" becomes 2005 while "to" was 2003, 2003 is no longer in the list
        ' and the last (latest) year is selected. If "to" was 2010, it is kept.
        If Not ComboBox_YearEstTo.Items.Contains(m_Selected) Then
            ComboBox_YearEstTo.SelectedIndex = ComboBox_YearEstTo.Items.Count - 1
        Else
            ComboBox_YearEstTo.SelectedItem = m_Selected
        End If
        ComboBox_YearEstTo.Tag = False
    End Sub

    Private Sub ComboBox_YearEstTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_YearEstTo.SelectedIndexChanged
        ' Mirror of the "from" handler. Choosing "<any>" here resets both lists.
        If ComboBox_YearEstTo.SelectedIndex <= 0 Then
            FillYearEstablished(True)
            ComboBox_YearEstFrom.SelectedIndex = 0
            ComboBox_YearEstTo.SelectedIndex = 0

            AddHandler ComboBox_YearEstTo.SelectedIndexChanged, AddressOf ComboBox_YearEstTo_SelectedIndexChanged
            AddHandler ComboBox_YearEstFrom.SelectedIndexChanged, AddressOf ComboBox_YearEstFrom_SelectedIndexChanged
            Return
        End If

        If CBool(ComboBox_YearEstTo.Tag) Then
            Return
        End If
        Dim m_Selected As Integer

        ' The current "from" year is kept where possible. If "from" is on "<any>", the earliest
        ' year in its list (item 1) is used instead.
        If ComboBox_YearEstFrom.SelectedIndex = 0 Then
            m_Selected = CInt(ComboBox_YearEstFrom.Items(ComboBox_YearEstFrom.SelectedIndex + 1))
        Else
            m_Selected = CInt(ComboBox_YearEstFrom.SelectedItem)
        End If

        ' The "from" list is rebuilt from m_EstablYearMin up to the chosen "to" year, with the
        ' same Tag guard and the same fallback to the last entry.
        ComboBox_YearEstFrom.Items.Clear()
        ComboBox_YearEstFrom.Items.Add(g_Translator.TranslateString("<any>", m_CurrentDisplayLang))

        For i As Integer = m_EstablYearMin To CInt(ComboBox_YearEstTo.SelectedItem)
            ComboBox_YearEstFrom.Items.Add(i)
        Next
        ComboBox_YearEstFrom.Tag = True
        If Not ComboBox_YearEstFrom.Items.Contains(m_Selected) Then
            ComboBox_YearEstFrom.SelectedIndex = ComboBox_YearEstFrom.Items.Count - 1
        Else
            ComboBox_YearEstFrom.SelectedItem = m_Selected
        End If
        ComboBox_YearEstFrom.Tag = False
    End Sub

    Private Sub CheckBox_AroundClock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_AroundClock.CheckedChanged
        ' Around-the-clock makes the working-hour range meaningless, so both hour boxes are
        ' disabled while it is checked.
        If CheckBox_AroundClock.Checked Then
            ComboBox_WorkHourFrom.Enabled = False
            ComboBox_WorkHourTo.Enabled = False
        Else
            ComboBox_WorkHourFrom.Enabled = True
            ComboBox_WorkHourTo.Enabled = True
        End If
    End Sub

    Private Sub Button_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Reset.Click
        ResetSearchForm()
    End Sub


#End Region

#Region "Context menu"

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

#End Region

#Region "Extra functions"

    Private Sub DataGridView_SearchResult_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView_SearchResult.KeyDown

        ' Space toggles the checked flag of the first selected row's company. The whole grid is
        ' then repainted.
        If e.KeyCode = Keys.Space AndAlso DataGridView_SearchResult.SelectedRows.Count > 0 Then
            m_Organisations(DataGridView_SearchResult.SelectedRows(0).Index).Prop_Checked = Not (m_Organisations(DataGridView_SearchResult.SelectedRows(0).Index).Prop_Checked)
            DataGridView_SearchResult.Invalidate()
        End If
        Application.DoEvents()
    End Sub

    Private Sub ComboBox_WorkHourFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_WorkHourFrom.SelectedIndexChanged
        ' Both hour boxes pass their changes to CheckAroundClock.
        CheckAroundClock()
    End Sub

    Private Sub ComboBox_WorkHourTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_WorkHourTo.SelectedIndexChanged
        CheckAroundClock()
    End Sub

    Private Sub TextBoxes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_CompanyExecutiveName.GotFocus, TextBox_CompanyExecutiveSurname.GotFocus, TextBox_CompanyName.GotFocus, TextBox_URL.GotFocus, TextBox_OffersFilter.GotFocus
        Dim m_TextBox As TextBox = CType(sender, TextBox)
        ' While the offers filter has focus, Enter runs Filter. When it loses focus, Enter runs
        ' Find again.
        If m_TextBox Is TextBox_OffersFilter Then
            AcceptButton = Button_Filter
        End If

        ' The placeholder is cleared on entry and the box gets normal style, so typing does not
        ' append to "<any>".
        If m_TextBox.Text = g_Translator.TranslateString("<any>", m_CurrentDisplayLang) Then
            m_TextBox.Text = ""
            m_TextBox.Font = New Font(m_TextBox.Font, FontStyle.Regular)
            m_TextBox.ForeColor = SystemColors.WindowText
        End If
    End Sub

    Private Sub TextBoxes_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_CompanyExecutiveName.LostFocus, TextBox_CompanyExecutiveSurname.LostFocus, TextBox_CompanyName.LostFocus, TextBox_URL.LostFocus, TextBox_OffersFilter.LostFocus
        Dim m_TextBox As TextBox = CType(sender, TextBox)
        If m_TextBox Is TextBox_OffersFilter Then
            AcceptButton = Button_Find
        End If

        ' A box left empty or holding only spaces gets its placeholder back through ResetTextBox.
        If m_TextBox.Text.Trim() = "" Then
            ResetTextBox(m_TextBox)
        End If
    End Sub


    Private Sub SortOrganizations()
        ' With no sort mode set, the list and the grid are left untouched.
        If Organization.AZSort = En_SortType.NONE Then
            Return
        End If

        Dim m_SelectedIndex As Integer = -1
        ' The company is tracked by registration number, because sorting moves it to a different
        ' index. The saved index only records whether a row was selected.
        Dim m_SelectedId As Integer = -1

        If DataGridView_SearchResult.SelectedRows.Count > 0 Then
            m_SelectedIndex = DataGridView_SearchResult.SelectedRows(0).Index
            m_SelectedId = m_Organisations(DataGridView_SearchResult.SelectedRows(0).Index).Prop_RegNo
        End If
        ' The list sorts using Organization's own comparison, which depends on the shared AZSort
        ' and Lang.
        m_Organisations.Sort()

        ' The handler is detached while the grid is rebound to a new array and the row is
        ' reselected, so details are not reloaded for rows in between.
        RemoveHandler DataGridView_SearchResult.SelectionChanged, AddressOf DataGridView_SearchResult_SelectionChanged
        DataGridView_SearchResult.DataSource = m_Organisations.ToArray

        ' If nothing was selected before, any row the grid selects by itself on rebinding is
        ' deselected.
        If m_SelectedIndex < 0 Then
            If DataGridView_SearchResult.SelectedRows.Count > 0 Then
                DataGridView_SearchResult.SelectedRows(0).Selected = False
            End If
        Else

            Dim i As Integer = 0
            For Each m_Org As Organization In m_Organisations
                If m_SelectedId = m_Org.Prop_RegNo Then
                    DataGridView_SearchResult.Rows(i).Selected = True
                    Exit For
                End If
                i += 1
            Next

        End If
        AddHandler DataGridView_SearchResult.SelectionChanged, AddressOf DataGridView_SearchResult_SelectionChanged
    End Sub
#End Region

#Region "MenuStrip"

    Private Sub ArmenianToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArmenianToolStripMenuItem.Click
        ' The interface language change also moves the result language and the details language to
        ' the same language through their radio buttons.
        TranslateForm(En_InterfaceLanguages.ARM)
        RadioButton_AM.Checked = True
        RadioButton_Armenian.Checked = True
        Button_Find.Focus()
    End Sub

    Private Sub RussianToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RussianToolStripMenuItem.Click
        TranslateForm(En_InterfaceLanguages.RUS)
        RadioButton_RU.Checked = True
        RadioButton_Russian.Checked = True
        Button_Find.Focus()
    End Sub

    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        TranslateForm(En_InterfaceLanguages.ENG)
        RadioButton_EN.Checked = True
        RadioButton_English.Checked = True
        Button_Find.Focus()
    End Sub

    Private Sub ComboBox_AutoComplete_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Country.LostFocus, ComboBox_TradeMark.LostFocus
        Dim m_ComboBox As ComboBox = CType(sender, ComboBox)

        ' When the combo box loses focus, typed text is matched against each item's displayed
        ' text. If nothing matches, the first entry is selected. An empty list is left alone.
        If m_ComboBox.Items.Count <= 0 Then
            Return
        End If

        For i As Integer = 0 To m_ComboBox.Items.Count - 1
            Dim m_Text As String = ""
            ' GeoInfo items are compared by their name in the current GeoInfo.Language, and
            ' ID_Name items by Prop_Text. The match is exact and case-sensitive.
            If TypeOf (m_ComboBox.Items(i)) Is GeoInfo Then
                m_Text = CType(m_ComboBox.Items(i), GeoInfo)(GeoInfo.Language)
            End If

            If TypeOf (m_ComboBox.Items(i)) Is ID_Name Then
                m_Text = CType(m_ComboBox.Items(i), ID_Name).Prop_Text
            End If

            If m_Text = m_ComboBox.Text Then
                m_ComboBox.SelectedIndex = i
                Exit Sub
            End If
        Next
        m_ComboBox.SelectedIndex = 0


    End Sub

    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_MembersCount.SelectedIndexChanged, ComboBox_PrivacyForm.SelectedIndexChanged, ComboBox_TradeMark.SelectedIndexChanged, ComboBox_YearEstTo.SelectedIndexChanged, ComboBox_YearEstFrom.SelectedIndexChanged
        ' Index 0 is drawn in the window text colour and any other choice in the control text
        ' colour.
        If CType(sender, ComboBox).SelectedIndex = 0 Then
            CType(sender, ComboBox).ForeColor = SystemColors.WindowText
        Else
            CType(sender, ComboBox).ForeColor = SystemColors.ControlText
        End If

        ' After recolouring, the sender's name chooses which address level is refreshed.
        Select Case CType(sender, ComboBox).Name
            Case ComboBox_Marz.Name
                ChangeMarz()
            Case ComboBox_Town.Name
                ChangeTown()
            Case ComboBox_Community.Name
                ChangeCommunity()
            Case ComboBox_District.Name
                ChangeDistrict()
            Case ComboBox_Street.Name
                ChangeStreet()
        End Select

    End Sub


#End Region

#Region "About menu"

    Private Sub ForuserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForuserToolStripMenuItem.Click
        Using m_AboutForm As New Form_About
            ' The dialog takes its title from the menu item that was clicked.
            m_AboutForm.Text = CType(sender, ToolStripItem).Text

            Select Case m_CurrentDisplayLang
                Case En_InterfaceLanguages.ARM
                    ' The help page for the display language is loaded, with its fixed bgcolor
                    ' attribute replaced by the system control colour so the page matches the
                    ' dialog.
                    m_AboutForm.Browser_Info.DocumentText = My.Resources.foruser_am.Replace("bgcolor=""#DFDFDF""", "bgcolor=""" + HtmlColor(SystemColors.Control) + """")
                Case En_InterfaceLanguages.ENG
                    m_AboutForm.Browser_Info.DocumentText = My.Resources.foruser_en.Replace("bgcolor=""#DFDFDF""", "bgcolor=""" + HtmlColor(SystemColors.Control) + """")
                Case En_InterfaceLanguages.RUS
                    m_AboutForm.Browser_Info.DocumentText = My.Resources.foruser_ru.Replace("bgcolor=""#DFDFDF""", "bgcolor=""" + HtmlColor(SystemColors.Control) + """")
            End Select

            m_AboutForm.ShowDialog()
        End Using
    End Sub

    Private Sub AboutTheEditionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutTheEditionToolStripMenuItem.Click
        Using m_AboutForm As New Form_About
            m_AboutForm.Text = CType(sender, ToolStripItem).Text

            Select Case m_CurrentDisplayLang
                Case En_InterfaceLanguages.ARM
                    ' Same as the user help, but with the edition pages.
                    m_AboutForm.Browser_Info.DocumentText = My.Resources.edition_am.Replace("bgcolor=""#DFDFDF""", "bgcolor=""" + HtmlColor(SystemColors.Control) + """")
                Case En_InterfaceLanguages.ENG
                    m_AboutForm.Browser_Info.DocumentText = My.Resources.edition_en.Replace("bgcolor=""#DFDFDF""", "bgcolor=""" + HtmlColor(SystemColors.Control) + """")
                Case En_InterfaceLanguages.RUS
                    m_AboutForm.Browser_Info.DocumentText = My.Resources.edition_ru.Replace("bgcolor=""#DFDFDF""", "bgcolor=""" + HtmlColor(SystemColors.Control) + """")
            End Select

            m_AboutForm.ShowDialog()
        End Using
    End Sub

    Private Sub AboutJalmenoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutJalmenoToolStripMenuItem.Click
        ' The site path uses the language enum name in lower case, for example ENG becomes "eng".
        System.Diagnostics.Process.Start(String.Format("http://www.business-directory.example/{0}/about_us/", m_CurrentDisplayLang.ToString().ToLower()))
    End Sub

    Private Sub HowToRegisterInJalmenoRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HowToRegisterInJalmenoRegisterToolStripMenuItem.Click
        System.Diagnostics.Process.Start(String.Format("http://www.business-directory.example/{0}/registration/", m_CurrentDisplayLang.ToString().ToLower()))
    End Sub

    Private Function HtmlColor(ByVal color As Color) As String
        ' Each channel is written as two uppercase hex digits and alpha is dropped. For example,
        ' RGB(240, 240, 240) gives "#F0F0F0".
        Return "#" & color.R.ToString("X2") & color.G.ToString("X2") & color.B.ToString("X2")
    End Function

    Private Sub ArmeniaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArmeniaToolStripMenuItem.Click
        ' Opens the site's page for the display language in the default browser.
        System.Diagnostics.Process.Start(String.Format("http://www.business-directory.example/{0}/armenia/", m_CurrentDisplayLang.ToString().ToLower()))
    End Sub


#End Region

    Private Sub DataGridView_SearchResult_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_SearchResult.DataSourceChanged
        ' After each rebind, column 0 sizes to its shown cells, and column 1 is made read-only and
        ' fills the rest of the width.
        If DataGridView_SearchResult.Columns.Count > 0 Then
            DataGridView_SearchResult.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView_SearchResult.Columns(1).ReadOnly = True
            DataGridView_SearchResult.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End If
    End Sub

End Class
