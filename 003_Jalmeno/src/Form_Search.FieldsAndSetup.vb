' Holds the search form's shared state and its setup path. The constructor adds a hidden browser,
' LoadInfo opens the OLE DB database and looks up two country ids before GetStaticInfo runs, and
' TranslateForm applies an interface language to the controls and menu, refills the
' language-dependent lists and then clears the search through ResetSearchForm. The dictionaries
' map database ids to multilingual text, while the GeoInfo lists and offer selections hold what
' the user may pick or has picked. ResetHtml builds the banner page in WebBrowser_General from
' temporary PNG files named after the ids in m_AdRegnos.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.IO
Imports System.Data.OleDb
Imports DataStructuresCS
Imports DataStructuresCS.Utilities

Partial Class Form_Search
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox_ImportersExporters As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_Exporters As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Importers As System.Windows.Forms.CheckBox
    Friend WithEvents Button_PrintChecked As System.Windows.Forms.Button
    Friend WithEvents Label_Street As System.Windows.Forms.LinkLabel
    Friend WithEvents UpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Country As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnChecked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn

    'Used for defining if the selected country of the user is Armenia
    Dim ArmeniaID As Integer = 39
    'Used for defining if the selected country of the user is Karabax
    Dim KarabaxID As Integer = 40

    Dim imageConverter As New ImageConverter
    ''' <summary>
    ''' Both separators are one-element string arrays, the shape String.Split takes when splitting
    ''' on a multi-character separator rather than a single character.
    ''' </summary>
    Dim seeTooSeparator() As String = New String() {" ~> "}
    Dim seeSeparator() As String = New String() {" => "}

    'List of ids of countries,marzes (states), cities etc. that are showed to be selected in the search form.
    Dim m_FillCountry As New List(Of GeoInfo)
    Dim m_FillMarz As New List(Of GeoInfo)
    Dim m_FillTownVillage As New List(Of GeoInfo)
    Dim m_FillCommunity As New List(Of GeoInfo)
    Dim m_FillDistrict As New List(Of GeoInfo)
    Dim m_FillStreet As New List(Of GeoInfo)
    Dim m_FillHouse As New List(Of GeoInfo)
    Dim m_SearchResultLanguage As SmartTranslateForm.En_InterfaceLanguages = SmartTranslateForm.En_InterfaceLanguages.ARM 'This variable used by search
    Dim m_Organisations As New List(Of Organization)  'list of Orgs which are showed to user in Data GrdiView


    ' Used for translating different ids of the database into proper text.
    Dim m_Address_Names As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Old_Street As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_PhoneTypes As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Address_Notes As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Countries As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Districts As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Marzes As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Towns As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Communities As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Streets As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Houses As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Flats As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_Jobs As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_LegalForms As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_HeadOrgs As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_PropertyForms As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_GeneralActivity As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_TradeMarkTypes As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_AdditionalInfos As New Dictionary(Of Integer, MultiLanguageText)
    Dim m_WorkerNumbers As New Dictionary(Of Integer, MultiLanguageText)
    ''' <summary>
    ''' Unlike the text dictionaries above, trade marks map each id to a whole TradeMark object
    ''' rather than to MultiLanguageText.
    ''' </summary>
    Dim m_TradeMarks As New Dictionary(Of Integer, TradeMark)

    'Used for setting the data for comboboxes
    Dim _AllAddresses As New Dictionary(Of Integer, Marz)
    Dim m_OfferBD As New Dictionary(Of Integer, ClassifierSub1)
    Dim m_OfferYP As New Dictionary(Of Integer, ClassifierSub1)

    'Used for setting EstablYears
    Dim m_EstablYearMin As Integer = 0
    ''' <summary>
    ''' Both bounds stay 0 until something assigns real establishment years.
    ''' </summary>
    Dim m_EstablYearMax As Integer = 0

    'Used for Browser Control

    'Used for Seetoo things to store the values for "See too"
    Private m_SeeToo2BD As New Dictionary(Of DoubleKey(Of Integer), List(Of DoubleKey(Of Integer)))
    ''' <summary>
    ''' Each two- or three-part composite key maps to a list of keys of the same shape, so a "See
    ''' too" entry can point to several others at the same depth. The BD and YP pairs are kept
    ''' apart, like m_OfferBD and m_OfferYP.
    ''' </summary>
    Private m_SeeToo3BD As New Dictionary(Of TripleKey(Of Integer), List(Of TripleKey(Of Integer)))
    Private m_SeeToo2YP As New Dictionary(Of DoubleKey(Of Integer), List(Of DoubleKey(Of Integer)))
    Private m_SeeToo3YP As New Dictionary(Of TripleKey(Of Integer), List(Of TripleKey(Of Integer)))

    Private m_FillTradeMark As New List(Of ID_Name)

    Private m_SelectedOffersYP As New List(Of Integer)
    Private m_SelectedOffersBD As New List(Of Integer)
    ''' <summary>
    ''' An empty pair of lists together with True is the "no restriction" state that ResetSearchForm
    ''' restores.
    ''' </summary>
    Private m_SelectedOffersALL As Boolean = True

    'If true show  organization information else show additional information.
    Private m_ShowOrganizationInformation As Boolean = False

    ''' <summary>
    ''' Path.GetTempFileName creates an empty file on disk as soon as the form instance is
    ''' constructed, so the name is unique before anything is written to it.
    ''' </summary>
    Private m_tmpBannerFile As String = Path.GetTempFileName

    ''' <summary>
    ''' Starts empty, but ResetHtml reads indexes 0 through 20, so it must hold at least 21 ids
    ''' before a banner page is built.
    ''' </summary>
    Private m_AdRegnos As Integer() = New Integer() {}
    ''' <summary>
    ''' Cleared at the start of every ResetSearchForm, so it only holds parameters gathered since
    ''' the last reset.
    ''' </summary>
    Private m_SearchParams As New List(Of String)

    ''' <summary>
    ''' Both "any" ids start at 0 and keep that value unless other code assigns them.
    ''' </summary>
    Private m_anyworkercountID As Integer = 0

    Private m_anyprivacyformID As Integer = 0

    'OLEDB Connection

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        browser = New WebBrowser
        ' The browser is added to Controls but kept hidden, so it never appears among the form's
        ' visible controls.
        browser.Visible = False
        Me.Controls.Add(browser)
        ' With automatic columns off, binding DataSource shows only the designer-defined columns
        ' such as ColumnChecked and Column1.
        Me.DataGridView_SearchResult.AutoGenerateColumns = False

    End Sub

    Public Sub LoadInfo()

        Try
            ' The trailing backslash is trimmed before "\FirmData.JalmenoDB" is added, so a
            ' startup path with or without a final backslash still gives exactly one separator.
            Dim ConnectionString As String = String.Format("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=""{0}""; Jet OLEDB:Database Password=""{1}""", Application.StartupPath.TrimEnd(CChar("\")) + "\FirmData.JalmenoDB", "<DATABASE_PASSWORD>")
            ' The provider that the connection string names is looked up among the factories
            ' registered in the application's config file.
            m_Factory = Common.DbProviderFactories.GetFactory(CStr(New Common.DbConnectionStringBuilder() With {.ConnectionString = ConnectionString}("Provider")))
            ' The factory creates the connection object, and the same connection string is then
            ' assigned to it before opening.
            m_Connector = m_Factory.CreateConnection()
            m_Connector.ConnectionString = ConnectionString
            m_Connector.Open()

            ' Runs inside the Try, so its exception for a missing country lands in the same
            ' handler as a failed connection.
            GetArmeniaAndKarabaxIDs()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ' Close followed by Return keeps GetStaticInfo from running on a form that has no open
            ' connection.
            Close()
            Return
        End Try

        GetStaticInfo()
    End Sub

    Sub GetArmeniaAndKarabaxIDs()

        ' The English country names are fixed strings, so the lookup depends on the textE column
        ' holding exactly these two values.
        Dim sql As String = "SELECT id FROM country WHERE textE = ""Armenia"" OR textE = ""Armenia, Artsakh (Nagorno-Karabakh)"";"
        Dim results As DataTable = ExecuteQuery(sql)

        ' Exactly two rows are required. No match, one match or a duplicate name all throw, and
        ' LoadInfo turns that into a message box and closes the form.
        If results.Rows.Count <> 2 Then
            Throw New Exception("Database not contains Armenia or Nagorno-Karabakh")
        End If

        ' The fields' starting values of 39 and 40 are always overwritten here. Row 0 becomes
        ' ArmeniaID and row 1 becomes KarabaxID, in the order the query returns them.
        ArmeniaID = CInt(results.Rows(0)(0))
        KarabaxID = CInt(results.Rows(1)(0))

    End Sub

    Private Sub CheckedMenuLanguage()
        ' Leaves exactly one language item checked. Any other value falls through to the empty
        ' Case Else and leaves the checks unchanged.
        Select Case m_CurrentDisplayLang
            Case SmartTranslateForm.En_InterfaceLanguages.ARM
                ArmenianToolStripMenuItem.Checked = True
                RussianToolStripMenuItem.Checked = False
                EnglishToolStripMenuItem.Checked = False
            Case SmartTranslateForm.En_InterfaceLanguages.RUS
                ArmenianToolStripMenuItem.Checked = False
                RussianToolStripMenuItem.Checked = True
                EnglishToolStripMenuItem.Checked = False
            Case SmartTranslateForm.En_InterfaceLanguages.ENG
                ArmenianToolStripMenuItem.Checked = False
                RussianToolStripMenuItem.Checked = False
                EnglishToolStripMenuItem.Checked = True
            Case Else
        End Select
    End Sub

    Private Sub TranslateForm(ByVal i_InterfaceLang As SmartTranslateForm.En_InterfaceLanguages)
        'Translating Buttons and Lables and all others
        MultiLanguageText.Prop_CurrentLanguage = i_InterfaceLang
        GeoInfo.Language = i_InterfaceLang
        m_CurrentDisplayLang = i_InterfaceLang
        SmartTranslateForm.Ch.g_Translator.Current_Language = i_InterfaceLang
        TranslateControls(i_InterfaceLang, Me)

        RadioButton_AM.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("AM", i_InterfaceLang)
        RadioButton_RU.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("RU", i_InterfaceLang)
        RadioButton_EN.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("EN", i_InterfaceLang)

        RadioButton_Armenian.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("Armenian", i_InterfaceLang)
        RadioButton_Russian.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("Russian", i_InterfaceLang)
        RadioButton_English.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("English", i_InterfaceLang)

        'Translate Menu
        TranslateMenu(i_InterfaceLang)

        ' Search characteristics are loaded again before FillSearchCharacteristics fills the combo
        ' boxes from them, so these two calls must keep this order.
        GetSearchCharacteristics()

        'Translating others.
        'Combobox items
        FillTime(ComboBox_WorkHourFrom)
        FillTime(ComboBox_WorkHourTo)

        FillSearchCharacteristics()
        CheckedMenuLanguage()

        Label_ResultCount.Text = ""
        Label_ResultCount.Font = New Font(Label_ResultCount.Font, FontStyle.Regular)
        ' Changing language ends with a full reset, so every search entry the user made is cleared
        ' after a switch.
        ResetSearchForm()
    End Sub

    Private Sub TranslateControls(ByVal i_CurrLang As SmartTranslateForm.En_InterfaceLanguages, ByVal i_control As Control)

        ' Only controls with a Tag are translated, and the Tag text is the translation key.
        ' Controls without a Tag keep their text, but their children are still visited.
        If Not (i_control.Tag Is Nothing) Then
            Try
                ' A failed lookup is swallowed, so that control keeps its current text and
                ' translation of the rest of the tree continues.
                i_control.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(i_control.Tag.ToString, i_CurrLang)
            Catch ex As Exception
                'Not Actualy Need to catch anything. Using try just not to stop the execution if number format catched
            End Try
        End If
        ' The recursion walks the whole control tree from the form down, so nested group boxes and
        ' panels are covered.
        For Each control_item As Control In i_control.Controls
            TranslateControls(i_CurrLang, control_item)
        Next
    End Sub


    ''' <summary>
    ''' Unlike TranslateControls, there is no Try here. Every listed menu item must have a Tag, or
    ''' Tag.ToString throws a NullReferenceException.
    ''' </summary>
    Private Sub TranslateMenu(ByVal i_CurrLang As SmartTranslateForm.En_InterfaceLanguages)
        FileToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(FileToolStripMenuItem.Tag.ToString, i_CurrLang)
        LanguageToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(LanguageToolStripMenuItem.Tag.ToString, i_CurrLang)
        UpdateToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(UpdateToolStripMenuItem.Tag.ToString, i_CurrLang)
        ExitToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(ExitToolStripMenuItem.Tag.ToString, i_CurrLang)
        ArmenianToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(ArmenianToolStripMenuItem.Tag.ToString, i_CurrLang)
        RussianToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(RussianToolStripMenuItem.Tag.ToString, i_CurrLang)
        EnglishToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(EnglishToolStripMenuItem.Tag.ToString, i_CurrLang)
        HelpToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(HelpToolStripMenuItem.Tag.ToString, i_CurrLang)
        ForuserToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(ForuserToolStripMenuItem.Tag.ToString, i_CurrLang)
        InformationToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(InformationToolStripMenuItem.Tag.ToString, i_CurrLang)
        AboutTheEditionToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(AboutTheEditionToolStripMenuItem.Tag.ToString, i_CurrLang)
        AboutJalmenoToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(AboutJalmenoToolStripMenuItem.Tag.ToString, i_CurrLang)
        HowToRegisterInJalmenoRegisterToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(HowToRegisterInJalmenoRegisterToolStripMenuItem.Tag.ToString, i_CurrLang)
        ArmeniaToolStripMenuItem.Text = SmartTranslateForm.Ch.g_Translator.TranslateString(ArmeniaToolStripMenuItem.Tag.ToString, i_CurrLang)
    End Sub

    Private Sub ResetTextBox(ByRef io_TextBox As TextBox)
        ' The "<any>" placeholder is translated into the current display language, so it has to be
        ' reset again after a language switch.
        io_TextBox.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("<any>", m_CurrentDisplayLang)
        ' Restores regular style and the default text colour, whatever styling the box had before.
        io_TextBox.Font = New Font(io_TextBox.Font.Name, io_TextBox.Font.Size, FontStyle.Regular)
        io_TextBox.ForeColor = SystemColors.WindowText
    End Sub

    ' set always open state if Works Around the Clock
    Private Sub CheckAroundClock()
        ' The box is only ever checked here when both hour combos are at index 1. Any other pair
        ' leaves its current state alone and never unchecks it.
        If (ComboBox_WorkHourFrom.SelectedIndex = 1 AndAlso _
            ComboBox_WorkHourTo.SelectedIndex = 1) Then
            CheckBox_AroundClock.Checked = True
        End If
    End Sub

    ' resets html
    Private Sub ResetHtml()

        ' The page background copies the form's Control colour, so the browser area blends with
        ' the surrounding panel.
        Dim bgcolor As System.Drawing.Color = SystemColors.Control

        Dim strCtlr As New StringBuilder

        strCtlr.AppendLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        strCtlr.AppendLine("<head>")
        strCtlr.AppendLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"" />")
        strCtlr.AppendLine("<title>Jalmeno</title>")
        strCtlr.AppendLine("</head>")
        strCtlr.AppendLine("<style type=""text/css"">")
        ' The AND mask drops the alpha byte before Hex, keeping only the RGB part. For example,
        ' ARGB &HFFF0F0F0 gives "F0F0F0".
        strCtlr.Append("html, body { background:#" & Hex(bgcolor.ToArgb() And &HFFFFFF) & "; overflow:auto; padding:0px; margin:0px;}")
        strCtlr.AppendLine(".width { width:95%;}")
        strCtlr.AppendLine(".line_class { padding-left:0px; position:absolute left vertical-align:middle; }")
        strCtlr.AppendLine(".header { color:#3366FF; font:normal 14pt Arian AMU}")
        strCtlr.AppendLine(".main_header { color:#003366; font:bold 13pt Arian AMU; padding:10px 0px 10px 10px; vertical-align:middle; }")
        strCtlr.AppendLine(".sub_header { color:#000000; font:bold 10pt Arian AMU; padding:12px 0px 0px 10px; }")
        strCtlr.AppendLine(".sub_header_activity { color:#003366; font:bold 12pt Arian AMU; padding:12px 0px 0px 10px; }")
        strCtlr.AppendLine(".sub_header2 { color:#000000; font:normal 9pt Arian AMU; padding-left:30px; height:18px;}")
        strCtlr.AppendLine(".sub_header21 { color:#000000; font:bold 12pt Arian AMU; padding-left:5px; height:18px;}")
        strCtlr.AppendLine(".sub_header3 { color:#000000; font:bold 10pt Arian AMU; padding-left:5px; height:18px;}")
        strCtlr.AppendLine(".sub_header4 { color:#000000; font:bold 10pt Arian AMU; padding-left:20px; height:18px;}")
        strCtlr.AppendLine(".sub_header5 { color:#000000; font:bold 9pt Arian AMU; padding-left:50px; height:18px;}")
        strCtlr.AppendLine(".sub_header6 { color:#000000; font:normal 9pt Arian AMU; padding-left:65px; margin:0px; height:18px;}")
        strCtlr.AppendLine(".sub_header7 { color:#000000; font:normal 9pt Arian AMU; padding-left:5px; margin:0px; height:18px;}")
        strCtlr.AppendLine(".sep { display:block; width:100%; height:1px; border-top:solid 1px #000077;}")
        strCtlr.AppendLine(".content { padding:5px 0px 0px 10px;}")
        strCtlr.AppendLine("</style>")
        strCtlr.AppendLine("<body>")
        strCtlr.AppendLine("<table style='height: 100%; width:100%; border-width:0px;'><tr valign='top'><td style='text-align:left' valign='top'>")
        strCtlr.AppendLine("<table border=0 style='border-width:0px;'>")
        strCtlr.AppendLine("<tr>")
        ' The loop writes 21 cells and starts a new row before each index divisible by 3 except 0.
        ' For example, i = 3 closes the first row, so the grid has 7 rows of 3 banners.
        For i As Integer = 0 To 20

            If (i Mod 3 = 0) AndAlso (i > 0) Then
                strCtlr.AppendLine("</tr>")
                strCtlr.AppendLine("<tr>")
            End If
            strCtlr.AppendLine("<td style =""text-align:center; vertical-align:middle; padding-bottom:0px; padding-left:10px; width:130px; height:90px;"">")

            If File.Exists(Path.GetTempPath.TrimEnd(CChar("\")) & "\" & m_AdRegnos(i) & ".png") Then
                Using img As Image = Image.FromFile(Path.GetTempPath.TrimEnd(CChar("\")) & "\" & m_AdRegnos(i) & ".png")
                End Using
            End If

            ' Each banner links to its own id, and the image path is the temp folder plus
            ' "<id>.png". A new random "ck" value makes the image URL differ on every render, so
            ' the browser requests the file again instead of reusing a cached copy.
            strCtlr.AppendFormat("<a href=""{1}""><img border=0 src=""{0}\{1}.png?ck={2}"" style=""filter:progid:DXImageTransform.Microsoft.AlphaImageLoader(enabled=""true"",src=""{0}\{1}.png?ck={2}"")""/></a>", Path.GetTempPath.TrimEnd(CChar("\")), m_AdRegnos(i), New Random().Next(1, Integer.MaxValue))
            strCtlr.AppendLine("</td>")
        Next
        strCtlr.AppendLine("</tr>")
        strCtlr.AppendLine("</table></td></tr></table>")
        strCtlr.AppendLine("</body></html>")

        ' The page is set whole as DocumentText, so it replaces the banners from an earlier render
        ' and needs no loaded Document.
        WebBrowser_General.DocumentText = strCtlr.ToString

        WebBrowser_General.Refresh()

    End Sub

    Private Sub HideInfoLanguageChoice(Optional ByVal hide As Boolean = True)
        ' When hidden, the browser stretches from its own top to the bottom of Panel1. When shown,
        ' its height becomes Panel1's height minus the group box's bottom edge and a 10-pixel gap.
        If hide Then
            GroupBox1.Visible = False

            RadioButton_Armenian.Visible = False
            RadioButton_Russian.Visible = False
            RadioButton_English.Visible = False

            WebBrowser_General.Size = New System.Drawing.Size(WebBrowser_General.Size.Width, (Panel1.Height - WebBrowser_General.Location.Y))
        Else

            GroupBox1.Visible = True

            RadioButton_Armenian.Visible = True
            RadioButton_Russian.Visible = True
            RadioButton_English.Visible = True

            WebBrowser_General.Size = New System.Drawing.Size(WebBrowser_General.Size.Width, (Panel1.Height - (GroupBox1.Location.Y + GroupBox1.Size.Height + 10)))

        End If

    End Sub

    Private Sub ResetSearchForm()

        ' Parameters are cleared first so nothing from the previous search survives into the next
        ' one.
        m_SearchParams.Clear()

        ResetTextBox(Me.TextBox_CompanyName)
        ResetTextBox(Me.TextBox_OffersFilter)

        ' Index 0 is the reset choice for this and the other combos below, so each of them must
        ' hold at least one item by now.
        CType(ComboBox_TradeMark, ComboBox).SelectedIndex = 0

        m_SelectedOffersYP.Clear()
        m_SelectedOffersBD.Clear()
        m_SelectedOffersALL = True

        ' Clearing the list and unbinding the grid further down empties both the stored results
        ' and what the user sees.
        m_Organisations.Clear()

        Label_OfferBDCount.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("any", m_CurrentDisplayLang)
        Label_OfferBDCount.ForeColor = SystemColors.WindowText

        Label_OfferYPCount.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("any", m_CurrentDisplayLang)
        Label_OfferYPCount.ForeColor = SystemColors.WindowText

        ' The address combos are refilled instead of just reselected, which also resets the
        ' address chain held in the GeoInfo lists.
        FillAddresses()

        ResetTextBox(Me.TextBox_URL)
        ResetTextBox(Me.TextBox_Phone)
        ResetTextBox(Me.TextBox_CompanyExecutiveName)
        ResetTextBox(Me.TextBox_CompanyExecutiveSurname)

        CheckBox_Mon.Checked = False
        CheckBox_Tue.Checked = False
        CheckBox_Wed.Checked = False
        CheckBox_Thu.Checked = False
        CheckBox_Fri.Checked = False
        CheckBox_Sat.Checked = False
        CheckBox_Sun.Checked = False

        CheckBox_Importers.Checked = False
        CheckBox_Exporters.Checked = False

        CheckBox_AroundClock.Checked = False
        ComboBox_WorkHourFrom.SelectedIndex = 0
        ComboBox_WorkHourTo.SelectedIndex = 0
        ComboBox_YearEstFrom.SelectedIndex = 0
        ComboBox_YearEstTo.SelectedIndex = 0
        ComboBox_MembersCount.SelectedIndex = 0

        ComboBox_PrivacyForm.SelectedIndex = 0
        ComboBox_LegalForm.SelectedIndex = 0


        ' No language is passed, so the translator's Current_Language is used, which TranslateForm
        ' sets before it calls this reset.
        GroupBox_Info.Text = SmartTranslateForm.Ch.g_Translator.TranslateString("Advertisment givers")

        DataGridView_SearchResult.DataSource = Nothing

        Label_ResultCount.Text = ""
        Label_ResultCount.Font = New Font(Label_ResultCount.Font, FontStyle.Regular)

        Call InitAds(True)

        ' The info-language radio buttons stay hidden until something calls this method with
        ' False.
        HideInfoLanguageChoice(True)

        ' The handler is detached while the box is unchecked, so clearing it does not run
        ' CheckBox_CheckAll_CheckedChanged. It is attached again straight afterwards.
        RemoveHandler CheckBox_CheckAll.CheckedChanged, AddressOf CheckBox_CheckAll_CheckedChanged
        CheckBox_CheckAll.Checked = False
        AddHandler CheckBox_CheckAll.CheckedChanged, AddressOf CheckBox_CheckAll_CheckedChanged

        ' Sorting is set back through the shared AZSort property, so the next result list starts
        ' unsorted.
        DataStructuresCS.Organization.AZSort = DataStructuresCS.En_SortType.NONE

    End Sub

End Class
