Partial Class Form_Search
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle93 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Search))
        Me.GroupBox_SerchResult = New System.Windows.Forms.GroupBox
        Me.CheckBox_CheckAll = New System.Windows.Forms.CheckBox
        Me.DataGridView_SearchResult = New System.Windows.Forms.DataGridView
        Me.ColumnChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Button_PrintChecked = New System.Windows.Forms.Button
        Me.GroupBox_OrderBy = New System.Windows.Forms.GroupBox
        Me.RadioButton_ByRating = New System.Windows.Forms.RadioButton
        Me.RadioButton_ByName = New System.Windows.Forms.RadioButton
        Me.Panel_SearchLang = New System.Windows.Forms.Panel
        Me.RadioButton_EN = New System.Windows.Forms.RadioButton
        Me.RadioButton_AM = New System.Windows.Forms.RadioButton
        Me.RadioButton_RU = New System.Windows.Forms.RadioButton
        Me.Label_ResultCount = New System.Windows.Forms.Label
        Me.GroupBox_Search = New System.Windows.Forms.GroupBox
        Me.Panel_SearchCharacteristic = New System.Windows.Forms.Panel
        Me.GroupBox_Phone = New System.Windows.Forms.GroupBox
        Me.TextBox_Phone = New System.Windows.Forms.TextBox
        Me.GroupBox_OrgName = New System.Windows.Forms.GroupBox
        Me.TextBox_CompanyName = New System.Windows.Forms.TextBox
        Me.GroupBox_ImportersExporters = New System.Windows.Forms.GroupBox
        Me.CheckBox_Exporters = New System.Windows.Forms.CheckBox
        Me.CheckBox_Importers = New System.Windows.Forms.CheckBox
        Me.GroupBox_WorkerCount = New System.Windows.Forms.GroupBox
        Me.ComboBox_MembersCount = New System.Windows.Forms.ComboBox
        Me.GroupBox_TradeMark = New System.Windows.Forms.GroupBox
        Me.ComboBox_TradeMark = New WinForms.AutoComplete.Controls.AutoCompleteComboBox
        Me.GroupBox_PrivacyForm = New System.Windows.Forms.GroupBox
        Me.ComboBox_PrivacyForm = New System.Windows.Forms.ComboBox
        Me.GroupBox_Offers = New System.Windows.Forms.GroupBox
        Me.Button_Filter = New System.Windows.Forms.Button
        Me.TextBox_OffersFilter = New System.Windows.Forms.TextBox
        Me.Label_OfferYPCount = New System.Windows.Forms.Label
        Me.Label_OfferBDCount = New System.Windows.Forms.Label
        Me.Label_OfferYPText = New System.Windows.Forms.Label
        Me.Label_OfferBDText = New System.Windows.Forms.Label
        Me.GroupBox_WorkHour = New System.Windows.Forms.GroupBox
        Me.CheckBox_AroundClock = New System.Windows.Forms.CheckBox
        Me.ComboBox_WorkHourTo = New System.Windows.Forms.ComboBox
        Me.ComboBox_WorkHourFrom = New System.Windows.Forms.ComboBox
        Me.Label_WorkHourTo = New System.Windows.Forms.Label
        Me.Label_WorkHourFrom = New System.Windows.Forms.Label
        Me.GroupBox_LegalForm = New System.Windows.Forms.GroupBox
        Me.ComboBox_LegalForm = New System.Windows.Forms.ComboBox
        Me.GroupBox_Address = New System.Windows.Forms.GroupBox
        Me.Label_Street = New System.Windows.Forms.LinkLabel
        Me.ComboBox_District = New WinForms.AutoComplete.Controls.AutoCompleteComboBox
        Me.Lable_District = New System.Windows.Forms.Label
        Me.Label_Home = New System.Windows.Forms.Label
        Me.ComboBox_House = New WinForms.AutoComplete.Controls.AutoCompleteComboBox
        Me.ComboBox_Community = New WinForms.AutoComplete.Controls.AutoCompleteComboBox
        Me.ComboBox_Street = New WinForms.AutoComplete.Controls.AutoCompleteComboBox
        Me.ComboBox_Town = New WinForms.AutoComplete.Controls.AutoCompleteComboBox
        Me.Label_Community = New System.Windows.Forms.Label
        Me.Label_Town = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label_Marz = New System.Windows.Forms.Label
        Me.ComboBox_Country = New System.Windows.Forms.ComboBox
        Me.ComboBox_Marz = New WinForms.AutoComplete.Controls.AutoCompleteComboBox
        Me.GroupBox_URL = New System.Windows.Forms.GroupBox
        Me.TextBox_URL = New System.Windows.Forms.TextBox
        Me.GroupBox_CompanyExecutive = New System.Windows.Forms.GroupBox
        Me.Label_CompanyExecutiveSurname = New System.Windows.Forms.Label
        Me.Label_CompanyExecutiveName = New System.Windows.Forms.Label
        Me.TextBox_CompanyExecutiveSurname = New System.Windows.Forms.TextBox
        Me.TextBox_CompanyExecutiveName = New System.Windows.Forms.TextBox
        Me.GroupBox_YearEstabl = New System.Windows.Forms.GroupBox
        Me.ComboBox_YearEstTo = New System.Windows.Forms.ComboBox
        Me.ComboBox_YearEstFrom = New System.Windows.Forms.ComboBox
        Me.Label_YearEstTo = New System.Windows.Forms.Label
        Me.Label_YearEstFrom = New System.Windows.Forms.Label
        Me.GroupBox_WorkingDays = New System.Windows.Forms.GroupBox
        Me.CheckBox_Fri = New System.Windows.Forms.CheckBox
        Me.CheckBox_Wed = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sat = New System.Windows.Forms.CheckBox
        Me.CheckBox_Thu = New System.Windows.Forms.CheckBox
        Me.CheckBox_Sun = New System.Windows.Forms.CheckBox
        Me.CheckBox_Tue = New System.Windows.Forms.CheckBox
        Me.CheckBox_Mon = New System.Windows.Forms.CheckBox
        Me.Button_Reset = New System.Windows.Forms.Button
        Me.Button_Find = New System.Windows.Forms.Button
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.GroupBox_Info = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBox_InfoMain = New System.Windows.Forms.CheckBox
        Me.CheckBox_InfoOther = New System.Windows.Forms.CheckBox
        Me.CheckBox_InfoActivity = New System.Windows.Forms.CheckBox
        Me.RadioButton_English = New System.Windows.Forms.RadioButton
        Me.WebBrowser_General = New System.Windows.Forms.WebBrowser
        Me.RadioButton_Russian = New System.Windows.Forms.RadioButton
        Me.RadioButton_Armenian = New System.Windows.Forms.RadioButton
        Me.MenuStrip_main = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArmenianToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RussianToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutJalmenoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HowToRegisterInJalmenoRegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArmeniaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ForuserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutTheEditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox_SerchResult.SuspendLayout()
        CType(Me.DataGridView_SearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_OrderBy.SuspendLayout()
        Me.Panel_SearchLang.SuspendLayout()
        Me.GroupBox_Search.SuspendLayout()
        Me.Panel_SearchCharacteristic.SuspendLayout()
        Me.GroupBox_Phone.SuspendLayout()
        Me.GroupBox_OrgName.SuspendLayout()
        Me.GroupBox_ImportersExporters.SuspendLayout()
        Me.GroupBox_WorkerCount.SuspendLayout()
        Me.GroupBox_TradeMark.SuspendLayout()
        Me.GroupBox_PrivacyForm.SuspendLayout()
        Me.GroupBox_Offers.SuspendLayout()
        Me.GroupBox_WorkHour.SuspendLayout()
        Me.GroupBox_LegalForm.SuspendLayout()
        Me.GroupBox_Address.SuspendLayout()
        Me.GroupBox_URL.SuspendLayout()
        Me.GroupBox_CompanyExecutive.SuspendLayout()
        Me.GroupBox_YearEstabl.SuspendLayout()
        Me.GroupBox_WorkingDays.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox_Info.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip_main.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_SerchResult
        '
        Me.GroupBox_SerchResult.Controls.Add(Me.CheckBox_CheckAll)
        Me.GroupBox_SerchResult.Controls.Add(Me.DataGridView_SearchResult)
        Me.GroupBox_SerchResult.Controls.Add(Me.Button_PrintChecked)
        Me.GroupBox_SerchResult.Controls.Add(Me.GroupBox_OrderBy)
        Me.GroupBox_SerchResult.Controls.Add(Me.Panel_SearchLang)
        Me.GroupBox_SerchResult.Controls.Add(Me.Label_ResultCount)
        Me.GroupBox_SerchResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_SerchResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox_SerchResult.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox_SerchResult.Name = "GroupBox_SerchResult"
        Me.GroupBox_SerchResult.Size = New System.Drawing.Size(218, 691)
        Me.GroupBox_SerchResult.TabIndex = 0
        Me.GroupBox_SerchResult.TabStop = False
        Me.GroupBox_SerchResult.Tag = "SEARCH RESULTS"
        Me.GroupBox_SerchResult.Text = "SEARCH RESULTS"
        '
        'CheckBox_CheckAll
        '
        Me.CheckBox_CheckAll.AutoSize = True
        Me.CheckBox_CheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CheckBox_CheckAll.Location = New System.Drawing.Point(10, 74)
        Me.CheckBox_CheckAll.Name = "CheckBox_CheckAll"
        Me.CheckBox_CheckAll.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_CheckAll.TabIndex = 14
        Me.CheckBox_CheckAll.UseVisualStyleBackColor = True
        '
        'DataGridView_SearchResult
        '
        Me.DataGridView_SearchResult.AllowUserToAddRows = False
        Me.DataGridView_SearchResult.AllowUserToDeleteRows = False
        Me.DataGridView_SearchResult.AllowUserToResizeColumns = False
        Me.DataGridView_SearchResult.AllowUserToResizeRows = False
        Me.DataGridView_SearchResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView_SearchResult.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView_SearchResult.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView_SearchResult.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.DataGridView_SearchResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_SearchResult.ColumnHeadersVisible = False
        Me.DataGridView_SearchResult.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnChecked, Me.Column1})
        DataGridViewCellStyle93.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle93.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle93.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle93.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle93.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle93.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle93.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_SearchResult.DefaultCellStyle = DataGridViewCellStyle93
        Me.DataGridView_SearchResult.Location = New System.Drawing.Point(6, 90)
        Me.DataGridView_SearchResult.MultiSelect = False
        Me.DataGridView_SearchResult.Name = "DataGridView_SearchResult"
        Me.DataGridView_SearchResult.RowHeadersVisible = False
        Me.DataGridView_SearchResult.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.DataGridView_SearchResult.RowTemplate.Height = 19
        Me.DataGridView_SearchResult.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_SearchResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_SearchResult.Size = New System.Drawing.Size(206, 544)
        Me.DataGridView_SearchResult.TabIndex = 2
        '
        'ColumnChecked
        '
        Me.ColumnChecked.DataPropertyName = "Prop_Checked"
        Me.ColumnChecked.HeaderText = ""
        Me.ColumnChecked.Name = "ColumnChecked"
        Me.ColumnChecked.ReadOnly = True
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "Prop_Name"
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Button_PrintChecked
        '
        Me.Button_PrintChecked.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_PrintChecked.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_PrintChecked.Image = My.Resources.Resources.Printer
        Me.Button_PrintChecked.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_PrintChecked.Location = New System.Drawing.Point(117, 642)
        Me.Button_PrintChecked.Name = "Button_PrintChecked"
        Me.Button_PrintChecked.Size = New System.Drawing.Size(95, 45)
        Me.Button_PrintChecked.TabIndex = 13
        Me.Button_PrintChecked.Tag = "Print"
        Me.Button_PrintChecked.Text = "Print"
        Me.Button_PrintChecked.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_PrintChecked.UseVisualStyleBackColor = True
        '
        'GroupBox_OrderBy
        '
        Me.GroupBox_OrderBy.Controls.Add(Me.RadioButton_ByRating)
        Me.GroupBox_OrderBy.Controls.Add(Me.RadioButton_ByName)
        Me.GroupBox_OrderBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox_OrderBy.Location = New System.Drawing.Point(6, 36)
        Me.GroupBox_OrderBy.Name = "GroupBox_OrderBy"
        Me.GroupBox_OrderBy.Size = New System.Drawing.Size(195, 35)
        Me.GroupBox_OrderBy.TabIndex = 1
        Me.GroupBox_OrderBy.TabStop = False
        Me.GroupBox_OrderBy.Tag = "Order by"
        Me.GroupBox_OrderBy.Text = "Order by"
        '
        'RadioButton_ByRating
        '
        Me.RadioButton_ByRating.AutoSize = True
        Me.RadioButton_ByRating.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RadioButton_ByRating.Location = New System.Drawing.Point(6, 13)
        Me.RadioButton_ByRating.Name = "RadioButton_ByRating"
        Me.RadioButton_ByRating.Size = New System.Drawing.Size(56, 17)
        Me.RadioButton_ByRating.TabIndex = 0
        Me.RadioButton_ByRating.Tag = "Rating"
        Me.RadioButton_ByRating.Text = "Rating"
        Me.RadioButton_ByRating.UseVisualStyleBackColor = True
        '
        'RadioButton_ByName
        '
        Me.RadioButton_ByName.AutoSize = True
        Me.RadioButton_ByName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RadioButton_ByName.Location = New System.Drawing.Point(94, 13)
        Me.RadioButton_ByName.Name = "RadioButton_ByName"
        Me.RadioButton_ByName.Size = New System.Drawing.Size(60, 17)
        Me.RadioButton_ByName.TabIndex = 1
        Me.RadioButton_ByName.Tag = "BName"
        Me.RadioButton_ByName.Text = "BName"
        Me.RadioButton_ByName.UseVisualStyleBackColor = True
        '
        'Panel_SearchLang
        '
        Me.Panel_SearchLang.Controls.Add(Me.RadioButton_EN)
        Me.Panel_SearchLang.Controls.Add(Me.RadioButton_AM)
        Me.Panel_SearchLang.Controls.Add(Me.RadioButton_RU)
        Me.Panel_SearchLang.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Panel_SearchLang.Location = New System.Drawing.Point(6, 17)
        Me.Panel_SearchLang.Name = "Panel_SearchLang"
        Me.Panel_SearchLang.Size = New System.Drawing.Size(195, 54)
        Me.Panel_SearchLang.TabIndex = 0
        '
        'RadioButton_EN
        '
        Me.RadioButton_EN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RadioButton_EN.Location = New System.Drawing.Point(116, 3)
        Me.RadioButton_EN.Name = "RadioButton_EN"
        Me.RadioButton_EN.Size = New System.Drawing.Size(50, 20)
        Me.RadioButton_EN.TabIndex = 2
        Me.RadioButton_EN.Tag = "3"
        Me.RadioButton_EN.Text = "EN"
        Me.RadioButton_EN.UseVisualStyleBackColor = True
        '
        'RadioButton_AM
        '
        Me.RadioButton_AM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RadioButton_AM.Location = New System.Drawing.Point(4, 3)
        Me.RadioButton_AM.Name = "RadioButton_AM"
        Me.RadioButton_AM.Size = New System.Drawing.Size(50, 20)
        Me.RadioButton_AM.TabIndex = 0
        Me.RadioButton_AM.Tag = "1"
        Me.RadioButton_AM.Text = "AM"
        Me.RadioButton_AM.UseVisualStyleBackColor = True
        '
        'RadioButton_RU
        '
        Me.RadioButton_RU.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RadioButton_RU.Location = New System.Drawing.Point(60, 3)
        Me.RadioButton_RU.Name = "RadioButton_RU"
        Me.RadioButton_RU.Size = New System.Drawing.Size(50, 20)
        Me.RadioButton_RU.TabIndex = 1
        Me.RadioButton_RU.Tag = "2"
        Me.RadioButton_RU.Text = "RU"
        Me.RadioButton_RU.UseVisualStyleBackColor = True
        '
        'Label_ResultCount
        '
        Me.Label_ResultCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_ResultCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label_ResultCount.Location = New System.Drawing.Point(31, 71)
        Me.Label_ResultCount.Name = "Label_ResultCount"
        Me.Label_ResultCount.Size = New System.Drawing.Size(181, 18)
        Me.Label_ResultCount.TabIndex = 5
        Me.Label_ResultCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox_Search
        '
        Me.GroupBox_Search.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_Search.Controls.Add(Me.Panel_SearchCharacteristic)
        Me.GroupBox_Search.Controls.Add(Me.Button_Reset)
        Me.GroupBox_Search.Controls.Add(Me.Button_Find)
        Me.GroupBox_Search.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox_Search.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox_Search.MaximumSize = New System.Drawing.Size(423, 708)
        Me.GroupBox_Search.MinimumSize = New System.Drawing.Size(200, 200)
        Me.GroupBox_Search.Name = "GroupBox_Search"
        Me.GroupBox_Search.Size = New System.Drawing.Size(395, 691)
        Me.GroupBox_Search.TabIndex = 0
        Me.GroupBox_Search.TabStop = False
        Me.GroupBox_Search.Tag = "SEARCH CHARACRERISTICS"
        Me.GroupBox_Search.Text = "SEARCH CHARACRERISTICS"
        '
        'Panel_SearchCharacteristic
        '
        Me.Panel_SearchCharacteristic.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_SearchCharacteristic.AutoScroll = True
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_Phone)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_OrgName)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_ImportersExporters)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_WorkerCount)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_TradeMark)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_PrivacyForm)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_Offers)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_WorkHour)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_LegalForm)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_Address)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_URL)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_CompanyExecutive)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_YearEstabl)
        Me.Panel_SearchCharacteristic.Controls.Add(Me.GroupBox_WorkingDays)
        Me.Panel_SearchCharacteristic.Location = New System.Drawing.Point(4, 20)
        Me.Panel_SearchCharacteristic.Name = "Panel_SearchCharacteristic"
        Me.Panel_SearchCharacteristic.Size = New System.Drawing.Size(385, 615)
        Me.Panel_SearchCharacteristic.TabIndex = 0
        '
        'GroupBox_Phone
        '
        Me.GroupBox_Phone.Controls.Add(Me.TextBox_Phone)
        Me.GroupBox_Phone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_Phone.Location = New System.Drawing.Point(7, 318)
        Me.GroupBox_Phone.Name = "GroupBox_Phone"
        Me.GroupBox_Phone.Size = New System.Drawing.Size(182, 39)
        Me.GroupBox_Phone.TabIndex = 14
        Me.GroupBox_Phone.TabStop = False
        Me.GroupBox_Phone.Tag = "Phone"
        Me.GroupBox_Phone.Text = "Phone"
        '
        'TextBox_Phone
        '
        Me.TextBox_Phone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Phone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Phone.Location = New System.Drawing.Point(7, 14)
        Me.TextBox_Phone.Name = "TextBox_Phone"
        Me.TextBox_Phone.Size = New System.Drawing.Size(169, 20)
        Me.TextBox_Phone.TabIndex = 0
        '
        'GroupBox_OrgName
        '
        Me.GroupBox_OrgName.Controls.Add(Me.TextBox_CompanyName)
        Me.GroupBox_OrgName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_OrgName.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox_OrgName.Name = "GroupBox_OrgName"
        Me.GroupBox_OrgName.Size = New System.Drawing.Size(377, 39)
        Me.GroupBox_OrgName.TabIndex = 1
        Me.GroupBox_OrgName.TabStop = False
        Me.GroupBox_OrgName.Tag = "Organization Name"
        Me.GroupBox_OrgName.Text = "Organization Name"
        '
        'TextBox_CompanyName
        '
        Me.TextBox_CompanyName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_CompanyName.Location = New System.Drawing.Point(6, 15)
        Me.TextBox_CompanyName.Name = "TextBox_CompanyName"
        Me.TextBox_CompanyName.Size = New System.Drawing.Size(365, 20)
        Me.TextBox_CompanyName.TabIndex = 0
        '
        'GroupBox_ImportersExporters
        '
        Me.GroupBox_ImportersExporters.Controls.Add(Me.CheckBox_Exporters)
        Me.GroupBox_ImportersExporters.Controls.Add(Me.CheckBox_Importers)
        Me.GroupBox_ImportersExporters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox_ImportersExporters.Location = New System.Drawing.Point(7, 170)
        Me.GroupBox_ImportersExporters.Name = "GroupBox_ImportersExporters"
        Me.GroupBox_ImportersExporters.Size = New System.Drawing.Size(377, 29)
        Me.GroupBox_ImportersExporters.TabIndex = 10
        Me.GroupBox_ImportersExporters.TabStop = False
        Me.GroupBox_ImportersExporters.Tag = ""
        '
        'CheckBox_Exporters
        '
        Me.CheckBox_Exporters.AutoSize = True
        Me.CheckBox_Exporters.Location = New System.Drawing.Point(212, 9)
        Me.CheckBox_Exporters.Name = "CheckBox_Exporters"
        Me.CheckBox_Exporters.Size = New System.Drawing.Size(70, 17)
        Me.CheckBox_Exporters.TabIndex = 1
        Me.CheckBox_Exporters.Tag = "Exporters"
        Me.CheckBox_Exporters.Text = "Exporters"
        Me.CheckBox_Exporters.UseVisualStyleBackColor = True
        '
        'CheckBox_Importers
        '
        Me.CheckBox_Importers.AutoSize = True
        Me.CheckBox_Importers.Location = New System.Drawing.Point(9, 9)
        Me.CheckBox_Importers.Name = "CheckBox_Importers"
        Me.CheckBox_Importers.Size = New System.Drawing.Size(69, 17)
        Me.CheckBox_Importers.TabIndex = 0
        Me.CheckBox_Importers.Tag = "Importers"
        Me.CheckBox_Importers.Text = "Importers"
        Me.CheckBox_Importers.UseVisualStyleBackColor = True
        '
        'GroupBox_WorkerCount
        '
        Me.GroupBox_WorkerCount.Controls.Add(Me.ComboBox_MembersCount)
        Me.GroupBox_WorkerCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_WorkerCount.Location = New System.Drawing.Point(7, 551)
        Me.GroupBox_WorkerCount.Name = "GroupBox_WorkerCount"
        Me.GroupBox_WorkerCount.Size = New System.Drawing.Size(182, 44)
        Me.GroupBox_WorkerCount.TabIndex = 10
        Me.GroupBox_WorkerCount.TabStop = False
        Me.GroupBox_WorkerCount.Tag = "Worker Count"
        Me.GroupBox_WorkerCount.Text = "Worker Count"
        '
        'ComboBox_MembersCount
        '
        Me.ComboBox_MembersCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_MembersCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_MembersCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_MembersCount.FormattingEnabled = True
        Me.ComboBox_MembersCount.Location = New System.Drawing.Point(6, 16)
        Me.ComboBox_MembersCount.Name = "ComboBox_MembersCount"
        Me.ComboBox_MembersCount.Size = New System.Drawing.Size(170, 21)
        Me.ComboBox_MembersCount.TabIndex = 0
        '
        'GroupBox_TradeMark
        '
        Me.GroupBox_TradeMark.Controls.Add(Me.ComboBox_TradeMark)
        Me.GroupBox_TradeMark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_TradeMark.Location = New System.Drawing.Point(7, 46)
        Me.GroupBox_TradeMark.Name = "GroupBox_TradeMark"
        Me.GroupBox_TradeMark.Size = New System.Drawing.Size(377, 40)
        Me.GroupBox_TradeMark.TabIndex = 2
        Me.GroupBox_TradeMark.TabStop = False
        Me.GroupBox_TradeMark.Tag = "Trade Mark"
        Me.GroupBox_TradeMark.Text = "Trade Mark"
        '
        'ComboBox_TradeMark
        '
        Me.ComboBox_TradeMark.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_TradeMark.DropDownWidth = 500
        Me.ComboBox_TradeMark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ComboBox_TradeMark.FormattingEnabled = True
        Me.ComboBox_TradeMark.Location = New System.Drawing.Point(6, 15)
        Me.ComboBox_TradeMark.Name = "ComboBox_TradeMark"
        Me.ComboBox_TradeMark.Size = New System.Drawing.Size(365, 21)
        Me.ComboBox_TradeMark.TabIndex = 0
        '
        'GroupBox_PrivacyForm
        '
        Me.GroupBox_PrivacyForm.Controls.Add(Me.ComboBox_PrivacyForm)
        Me.GroupBox_PrivacyForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_PrivacyForm.Location = New System.Drawing.Point(195, 551)
        Me.GroupBox_PrivacyForm.Name = "GroupBox_PrivacyForm"
        Me.GroupBox_PrivacyForm.Size = New System.Drawing.Size(189, 44)
        Me.GroupBox_PrivacyForm.TabIndex = 11
        Me.GroupBox_PrivacyForm.TabStop = False
        Me.GroupBox_PrivacyForm.Tag = "Privacy Form"
        Me.GroupBox_PrivacyForm.Text = "Privacy Form"
        '
        'ComboBox_PrivacyForm
        '
        Me.ComboBox_PrivacyForm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_PrivacyForm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_PrivacyForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_PrivacyForm.FormattingEnabled = True
        Me.ComboBox_PrivacyForm.Location = New System.Drawing.Point(6, 16)
        Me.ComboBox_PrivacyForm.Name = "ComboBox_PrivacyForm"
        Me.ComboBox_PrivacyForm.Size = New System.Drawing.Size(177, 21)
        Me.ComboBox_PrivacyForm.TabIndex = 0
        '
        'GroupBox_Offers
        '
        Me.GroupBox_Offers.Controls.Add(Me.Button_Filter)
        Me.GroupBox_Offers.Controls.Add(Me.TextBox_OffersFilter)
        Me.GroupBox_Offers.Controls.Add(Me.Label_OfferYPCount)
        Me.GroupBox_Offers.Controls.Add(Me.Label_OfferBDCount)
        Me.GroupBox_Offers.Controls.Add(Me.Label_OfferYPText)
        Me.GroupBox_Offers.Controls.Add(Me.Label_OfferBDText)
        Me.GroupBox_Offers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_Offers.Location = New System.Drawing.Point(7, 90)
        Me.GroupBox_Offers.Name = "GroupBox_Offers"
        Me.GroupBox_Offers.Size = New System.Drawing.Size(377, 76)
        Me.GroupBox_Offers.TabIndex = 3
        Me.GroupBox_Offers.TabStop = False
        Me.GroupBox_Offers.Tag = "Activity, Product, Service"
        Me.GroupBox_Offers.Text = "Activity, Product, Service"
        '
        'Button_Filter
        '
        Me.Button_Filter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Filter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Filter.Location = New System.Drawing.Point(210, 17)
        Me.Button_Filter.Name = "Button_Filter"
        Me.Button_Filter.Size = New System.Drawing.Size(161, 22)
        Me.Button_Filter.TabIndex = 11
        Me.Button_Filter.Tag = "Filter"
        Me.Button_Filter.Text = "Filter"
        Me.Button_Filter.UseVisualStyleBackColor = True
        '
        'TextBox_OffersFilter
        '
        Me.TextBox_OffersFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_OffersFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.TextBox_OffersFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TextBox_OffersFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_OffersFilter.Location = New System.Drawing.Point(6, 18)
        Me.TextBox_OffersFilter.Name = "TextBox_OffersFilter"
        Me.TextBox_OffersFilter.Size = New System.Drawing.Size(198, 20)
        Me.TextBox_OffersFilter.TabIndex = 0
        '
        'Label_OfferYPCount
        '
        Me.Label_OfferYPCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_OfferYPCount.BackColor = System.Drawing.SystemColors.Window
        Me.Label_OfferYPCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_OfferYPCount.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label_OfferYPCount.Location = New System.Drawing.Point(310, 59)
        Me.Label_OfferYPCount.Name = "Label_OfferYPCount"
        Me.Label_OfferYPCount.Size = New System.Drawing.Size(61, 13)
        Me.Label_OfferYPCount.TabIndex = 6
        Me.Label_OfferYPCount.Tag = ""
        '
        'Label_OfferBDCount
        '
        Me.Label_OfferBDCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_OfferBDCount.BackColor = System.Drawing.SystemColors.Window
        Me.Label_OfferBDCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_OfferBDCount.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label_OfferBDCount.Location = New System.Drawing.Point(310, 42)
        Me.Label_OfferBDCount.Name = "Label_OfferBDCount"
        Me.Label_OfferBDCount.Size = New System.Drawing.Size(61, 13)
        Me.Label_OfferBDCount.TabIndex = 5
        Me.Label_OfferBDCount.Tag = ""
        '
        'Label_OfferYPText
        '
        Me.Label_OfferYPText.AutoSize = True
        Me.Label_OfferYPText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_OfferYPText.Location = New System.Drawing.Point(6, 58)
        Me.Label_OfferYPText.Name = "Label_OfferYPText"
        Me.Label_OfferYPText.Size = New System.Drawing.Size(74, 13)
        Me.Label_OfferYPText.TabIndex = 2
        Me.Label_OfferYPText.Tag = "Yellow Pages:"
        Me.Label_OfferYPText.Text = "Yellow Pages:"
        '
        'Label_OfferBDText
        '
        Me.Label_OfferBDText.AutoSize = True
        Me.Label_OfferBDText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_OfferBDText.Location = New System.Drawing.Point(6, 41)
        Me.Label_OfferBDText.Name = "Label_OfferBDText"
        Me.Label_OfferBDText.Size = New System.Drawing.Size(102, 13)
        Me.Label_OfferBDText.TabIndex = 1
        Me.Label_OfferBDText.Tag = "Bussiness Directory:"
        Me.Label_OfferBDText.Text = "Bussiness Directory:"
        '
        'GroupBox_WorkHour
        '
        Me.GroupBox_WorkHour.Controls.Add(Me.CheckBox_AroundClock)
        Me.GroupBox_WorkHour.Controls.Add(Me.ComboBox_WorkHourTo)
        Me.GroupBox_WorkHour.Controls.Add(Me.ComboBox_WorkHourFrom)
        Me.GroupBox_WorkHour.Controls.Add(Me.Label_WorkHourTo)
        Me.GroupBox_WorkHour.Controls.Add(Me.Label_WorkHourFrom)
        Me.GroupBox_WorkHour.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_WorkHour.Location = New System.Drawing.Point(7, 458)
        Me.GroupBox_WorkHour.Name = "GroupBox_WorkHour"
        Me.GroupBox_WorkHour.Size = New System.Drawing.Size(182, 90)
        Me.GroupBox_WorkHour.TabIndex = 8
        Me.GroupBox_WorkHour.TabStop = False
        Me.GroupBox_WorkHour.Tag = "Working Hours"
        Me.GroupBox_WorkHour.Text = "Working Hours"
        '
        'CheckBox_AroundClock
        '
        Me.CheckBox_AroundClock.AutoSize = True
        Me.CheckBox_AroundClock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_AroundClock.Location = New System.Drawing.Point(68, 70)
        Me.CheckBox_AroundClock.Name = "CheckBox_AroundClock"
        Me.CheckBox_AroundClock.Size = New System.Drawing.Size(107, 17)
        Me.CheckBox_AroundClock.TabIndex = 4
        Me.CheckBox_AroundClock.Tag = "Around the clock"
        Me.CheckBox_AroundClock.Text = "Around the clock"
        Me.CheckBox_AroundClock.UseVisualStyleBackColor = True
        '
        'ComboBox_WorkHourTo
        '
        Me.ComboBox_WorkHourTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_WorkHourTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_WorkHourTo.FormattingEnabled = True
        Me.ComboBox_WorkHourTo.Location = New System.Drawing.Point(68, 46)
        Me.ComboBox_WorkHourTo.Name = "ComboBox_WorkHourTo"
        Me.ComboBox_WorkHourTo.Size = New System.Drawing.Size(108, 21)
        Me.ComboBox_WorkHourTo.TabIndex = 3
        '
        'ComboBox_WorkHourFrom
        '
        Me.ComboBox_WorkHourFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_WorkHourFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_WorkHourFrom.FormattingEnabled = True
        Me.ComboBox_WorkHourFrom.Location = New System.Drawing.Point(68, 19)
        Me.ComboBox_WorkHourFrom.Name = "ComboBox_WorkHourFrom"
        Me.ComboBox_WorkHourFrom.Size = New System.Drawing.Size(108, 21)
        Me.ComboBox_WorkHourFrom.TabIndex = 1
        '
        'Label_WorkHourTo
        '
        Me.Label_WorkHourTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_WorkHourTo.Location = New System.Drawing.Point(8, 45)
        Me.Label_WorkHourTo.Name = "Label_WorkHourTo"
        Me.Label_WorkHourTo.Size = New System.Drawing.Size(54, 21)
        Me.Label_WorkHourTo.TabIndex = 2
        Me.Label_WorkHourTo.Tag = "To"
        Me.Label_WorkHourTo.Text = "To"
        Me.Label_WorkHourTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_WorkHourFrom
        '
        Me.Label_WorkHourFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_WorkHourFrom.Location = New System.Drawing.Point(6, 18)
        Me.Label_WorkHourFrom.Name = "Label_WorkHourFrom"
        Me.Label_WorkHourFrom.Size = New System.Drawing.Size(54, 21)
        Me.Label_WorkHourFrom.TabIndex = 0
        Me.Label_WorkHourFrom.Tag = "From"
        Me.Label_WorkHourFrom.Text = "From"
        Me.Label_WorkHourFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox_LegalForm
        '
        Me.GroupBox_LegalForm.Controls.Add(Me.ComboBox_LegalForm)
        Me.GroupBox_LegalForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_LegalForm.Location = New System.Drawing.Point(7, 542)
        Me.GroupBox_LegalForm.Name = "GroupBox_LegalForm"
        Me.GroupBox_LegalForm.Size = New System.Drawing.Size(378, 27)
        Me.GroupBox_LegalForm.TabIndex = 10
        Me.GroupBox_LegalForm.TabStop = False
        Me.GroupBox_LegalForm.Tag = "Legal Form"
        Me.GroupBox_LegalForm.Text = "Legal Form"
        Me.GroupBox_LegalForm.Visible = False
        '
        'ComboBox_LegalForm
        '
        Me.ComboBox_LegalForm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_LegalForm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_LegalForm.FormattingEnabled = True
        Me.ComboBox_LegalForm.Location = New System.Drawing.Point(6, 12)
        Me.ComboBox_LegalForm.Name = "ComboBox_LegalForm"
        Me.ComboBox_LegalForm.Size = New System.Drawing.Size(367, 21)
        Me.ComboBox_LegalForm.TabIndex = 0
        '
        'GroupBox_Address
        '
        Me.GroupBox_Address.Controls.Add(Me.Label_Street)
        Me.GroupBox_Address.Controls.Add(Me.ComboBox_District)
        Me.GroupBox_Address.Controls.Add(Me.Lable_District)
        Me.GroupBox_Address.Controls.Add(Me.Label_Home)
        Me.GroupBox_Address.Controls.Add(Me.ComboBox_House)
        Me.GroupBox_Address.Controls.Add(Me.ComboBox_Community)
        Me.GroupBox_Address.Controls.Add(Me.ComboBox_Street)
        Me.GroupBox_Address.Controls.Add(Me.ComboBox_Town)
        Me.GroupBox_Address.Controls.Add(Me.Label_Community)
        Me.GroupBox_Address.Controls.Add(Me.Label_Town)
        Me.GroupBox_Address.Controls.Add(Me.Label1)
        Me.GroupBox_Address.Controls.Add(Me.Label_Marz)
        Me.GroupBox_Address.Controls.Add(Me.ComboBox_Country)
        Me.GroupBox_Address.Controls.Add(Me.ComboBox_Marz)
        Me.GroupBox_Address.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_Address.Location = New System.Drawing.Point(7, 202)
        Me.GroupBox_Address.Name = "GroupBox_Address"
        Me.GroupBox_Address.Size = New System.Drawing.Size(377, 112)
        Me.GroupBox_Address.TabIndex = 4
        Me.GroupBox_Address.TabStop = False
        Me.GroupBox_Address.Tag = "Address"
        Me.GroupBox_Address.Text = "Address"
        '
        'Label_Street
        '
        Me.Label_Street.AutoSize = True
        Me.Label_Street.LinkColor = System.Drawing.SystemColors.ControlText
        Me.Label_Street.Location = New System.Drawing.Point(231, 68)
        Me.Label_Street.Name = "Label_Street"
        Me.Label_Street.Size = New System.Drawing.Size(41, 13)
        Me.Label_Street.TabIndex = 12
        Me.Label_Street.TabStop = True
        Me.Label_Street.Tag = "Street"
        Me.Label_Street.Text = "Street"
        '
        'ComboBox_District
        '
        Me.ComboBox_District.DisplayMember = "CurrentText"
        Me.ComboBox_District.DropDownWidth = 300
        Me.ComboBox_District.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_District.FormattingEnabled = True
        Me.ComboBox_District.Location = New System.Drawing.Point(277, 41)
        Me.ComboBox_District.Name = "ComboBox_District"
        Me.ComboBox_District.Size = New System.Drawing.Size(96, 21)
        Me.ComboBox_District.TabIndex = 7
        '
        'Lable_District
        '
        Me.Lable_District.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lable_District.Location = New System.Drawing.Point(201, 40)
        Me.Lable_District.Name = "Lable_District"
        Me.Lable_District.Size = New System.Drawing.Size(70, 21)
        Me.Lable_District.TabIndex = 6
        Me.Lable_District.Tag = "District"
        Me.Lable_District.Text = "District"
        Me.Lable_District.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Home
        '
        Me.Label_Home.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Home.Location = New System.Drawing.Point(201, 87)
        Me.Label_Home.Name = "Label_Home"
        Me.Label_Home.Size = New System.Drawing.Size(70, 21)
        Me.Label_Home.TabIndex = 10
        Me.Label_Home.Tag = "House"
        Me.Label_Home.Text = "House"
        Me.Label_Home.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox_House
        '
        Me.ComboBox_House.DisplayMember = "CurrentText"
        Me.ComboBox_House.DropDownWidth = 300
        Me.ComboBox_House.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_House.FormattingEnabled = True
        Me.ComboBox_House.Location = New System.Drawing.Point(277, 87)
        Me.ComboBox_House.Name = "ComboBox_House"
        Me.ComboBox_House.Size = New System.Drawing.Size(96, 21)
        Me.ComboBox_House.TabIndex = 11
        '
        'ComboBox_Community
        '
        Me.ComboBox_Community.DisplayMember = "CurrentText"
        Me.ComboBox_Community.DropDownWidth = 300
        Me.ComboBox_Community.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_Community.FormattingEnabled = True
        Me.ComboBox_Community.Location = New System.Drawing.Point(101, 87)
        Me.ComboBox_Community.Name = "ComboBox_Community"
        Me.ComboBox_Community.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox_Community.TabIndex = 5
        '
        'ComboBox_Street
        '
        Me.ComboBox_Street.DisplayMember = "CurrentText"
        Me.ComboBox_Street.DropDownWidth = 300
        Me.ComboBox_Street.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_Street.FormattingEnabled = True
        Me.ComboBox_Street.Location = New System.Drawing.Point(277, 64)
        Me.ComboBox_Street.Name = "ComboBox_Street"
        Me.ComboBox_Street.Size = New System.Drawing.Size(96, 21)
        Me.ComboBox_Street.TabIndex = 9
        '
        'ComboBox_Town
        '
        Me.ComboBox_Town.DisplayMember = "CurrentText"
        Me.ComboBox_Town.DropDownWidth = 300
        Me.ComboBox_Town.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_Town.FormattingEnabled = True
        Me.ComboBox_Town.Location = New System.Drawing.Point(101, 64)
        Me.ComboBox_Town.Name = "ComboBox_Town"
        Me.ComboBox_Town.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox_Town.TabIndex = 3
        '
        'Label_Community
        '
        Me.Label_Community.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Community.Location = New System.Drawing.Point(6, 87)
        Me.Label_Community.Name = "Label_Community"
        Me.Label_Community.Size = New System.Drawing.Size(89, 21)
        Me.Label_Community.TabIndex = 4
        Me.Label_Community.Tag = "Community"
        Me.Label_Community.Text = "Community"
        Me.Label_Community.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Town
        '
        Me.Label_Town.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Town.Location = New System.Drawing.Point(6, 64)
        Me.Label_Town.Name = "Label_Town"
        Me.Label_Town.Size = New System.Drawing.Size(89, 21)
        Me.Label_Town.TabIndex = 2
        Me.Label_Town.Tag = "Town / Village"
        Me.Label_Town.Text = "Town / Village"
        Me.Label_Town.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "Country"
        Me.Label1.Text = "Country"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Marz
        '
        Me.Label_Marz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Marz.Location = New System.Drawing.Point(6, 41)
        Me.Label_Marz.Name = "Label_Marz"
        Me.Label_Marz.Size = New System.Drawing.Size(89, 21)
        Me.Label_Marz.TabIndex = 0
        Me.Label_Marz.Tag = "Marz"
        Me.Label_Marz.Text = "Marz"
        Me.Label_Marz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox_Country
        '
        Me.ComboBox_Country.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBox_Country.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox_Country.DisplayMember = "CurrentText"
        Me.ComboBox_Country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Country.DropDownWidth = 300
        Me.ComboBox_Country.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_Country.FormattingEnabled = True
        Me.ComboBox_Country.Location = New System.Drawing.Point(101, 18)
        Me.ComboBox_Country.Name = "ComboBox_Country"
        Me.ComboBox_Country.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox_Country.TabIndex = 1
        '
        'ComboBox_Marz
        '
        Me.ComboBox_Marz.DisplayMember = "CurrentText"
        Me.ComboBox_Marz.DropDownWidth = 300
        Me.ComboBox_Marz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_Marz.FormattingEnabled = True
        Me.ComboBox_Marz.Location = New System.Drawing.Point(101, 41)
        Me.ComboBox_Marz.Name = "ComboBox_Marz"
        Me.ComboBox_Marz.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox_Marz.TabIndex = 1
        '
        'GroupBox_URL
        '
        Me.GroupBox_URL.Controls.Add(Me.TextBox_URL)
        Me.GroupBox_URL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_URL.Location = New System.Drawing.Point(195, 318)
        Me.GroupBox_URL.Name = "GroupBox_URL"
        Me.GroupBox_URL.Size = New System.Drawing.Size(189, 39)
        Me.GroupBox_URL.TabIndex = 5
        Me.GroupBox_URL.TabStop = False
        Me.GroupBox_URL.Tag = "URL"
        Me.GroupBox_URL.Text = "URL"
        '
        'TextBox_URL
        '
        Me.TextBox_URL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_URL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_URL.Location = New System.Drawing.Point(7, 14)
        Me.TextBox_URL.Name = "TextBox_URL"
        Me.TextBox_URL.Size = New System.Drawing.Size(176, 20)
        Me.TextBox_URL.TabIndex = 0
        '
        'GroupBox_CompanyExecutive
        '
        Me.GroupBox_CompanyExecutive.Controls.Add(Me.Label_CompanyExecutiveSurname)
        Me.GroupBox_CompanyExecutive.Controls.Add(Me.Label_CompanyExecutiveName)
        Me.GroupBox_CompanyExecutive.Controls.Add(Me.TextBox_CompanyExecutiveSurname)
        Me.GroupBox_CompanyExecutive.Controls.Add(Me.TextBox_CompanyExecutiveName)
        Me.GroupBox_CompanyExecutive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_CompanyExecutive.Location = New System.Drawing.Point(7, 361)
        Me.GroupBox_CompanyExecutive.Name = "GroupBox_CompanyExecutive"
        Me.GroupBox_CompanyExecutive.Size = New System.Drawing.Size(377, 39)
        Me.GroupBox_CompanyExecutive.TabIndex = 6
        Me.GroupBox_CompanyExecutive.TabStop = False
        Me.GroupBox_CompanyExecutive.Tag = "Company Executive"
        Me.GroupBox_CompanyExecutive.Text = "Company Executive"
        '
        'Label_CompanyExecutiveSurname
        '
        Me.Label_CompanyExecutiveSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_CompanyExecutiveSurname.Location = New System.Drawing.Point(198, 14)
        Me.Label_CompanyExecutiveSurname.Name = "Label_CompanyExecutiveSurname"
        Me.Label_CompanyExecutiveSurname.Size = New System.Drawing.Size(60, 21)
        Me.Label_CompanyExecutiveSurname.TabIndex = 2
        Me.Label_CompanyExecutiveSurname.Tag = "Surname"
        Me.Label_CompanyExecutiveSurname.Text = "Surname"
        Me.Label_CompanyExecutiveSurname.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_CompanyExecutiveName
        '
        Me.Label_CompanyExecutiveName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_CompanyExecutiveName.Location = New System.Drawing.Point(11, 15)
        Me.Label_CompanyExecutiveName.Name = "Label_CompanyExecutiveName"
        Me.Label_CompanyExecutiveName.Size = New System.Drawing.Size(47, 21)
        Me.Label_CompanyExecutiveName.TabIndex = 0
        Me.Label_CompanyExecutiveName.Tag = "Name"
        Me.Label_CompanyExecutiveName.Text = "Name"
        Me.Label_CompanyExecutiveName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox_CompanyExecutiveSurname
        '
        Me.TextBox_CompanyExecutiveSurname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_CompanyExecutiveSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_CompanyExecutiveSurname.Location = New System.Drawing.Point(264, 15)
        Me.TextBox_CompanyExecutiveSurname.Name = "TextBox_CompanyExecutiveSurname"
        Me.TextBox_CompanyExecutiveSurname.Size = New System.Drawing.Size(107, 20)
        Me.TextBox_CompanyExecutiveSurname.TabIndex = 3
        '
        'TextBox_CompanyExecutiveName
        '
        Me.TextBox_CompanyExecutiveName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_CompanyExecutiveName.Location = New System.Drawing.Point(64, 15)
        Me.TextBox_CompanyExecutiveName.Name = "TextBox_CompanyExecutiveName"
        Me.TextBox_CompanyExecutiveName.Size = New System.Drawing.Size(128, 20)
        Me.TextBox_CompanyExecutiveName.TabIndex = 1
        '
        'GroupBox_YearEstabl
        '
        Me.GroupBox_YearEstabl.Controls.Add(Me.ComboBox_YearEstTo)
        Me.GroupBox_YearEstabl.Controls.Add(Me.ComboBox_YearEstFrom)
        Me.GroupBox_YearEstabl.Controls.Add(Me.Label_YearEstTo)
        Me.GroupBox_YearEstabl.Controls.Add(Me.Label_YearEstFrom)
        Me.GroupBox_YearEstabl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_YearEstabl.Location = New System.Drawing.Point(195, 458)
        Me.GroupBox_YearEstabl.Name = "GroupBox_YearEstabl"
        Me.GroupBox_YearEstabl.Size = New System.Drawing.Size(189, 90)
        Me.GroupBox_YearEstabl.TabIndex = 9
        Me.GroupBox_YearEstabl.TabStop = False
        Me.GroupBox_YearEstabl.Tag = "Year Established"
        Me.GroupBox_YearEstabl.Text = "Year Established"
        '
        'ComboBox_YearEstTo
        '
        Me.ComboBox_YearEstTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_YearEstTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_YearEstTo.FormattingEnabled = True
        Me.ComboBox_YearEstTo.Location = New System.Drawing.Point(71, 47)
        Me.ComboBox_YearEstTo.Name = "ComboBox_YearEstTo"
        Me.ComboBox_YearEstTo.Size = New System.Drawing.Size(112, 21)
        Me.ComboBox_YearEstTo.TabIndex = 3
        '
        'ComboBox_YearEstFrom
        '
        Me.ComboBox_YearEstFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_YearEstFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_YearEstFrom.FormattingEnabled = True
        Me.ComboBox_YearEstFrom.Location = New System.Drawing.Point(71, 20)
        Me.ComboBox_YearEstFrom.Name = "ComboBox_YearEstFrom"
        Me.ComboBox_YearEstFrom.Size = New System.Drawing.Size(112, 21)
        Me.ComboBox_YearEstFrom.TabIndex = 1
        '
        'Label_YearEstTo
        '
        Me.Label_YearEstTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_YearEstTo.Location = New System.Drawing.Point(11, 46)
        Me.Label_YearEstTo.Name = "Label_YearEstTo"
        Me.Label_YearEstTo.Size = New System.Drawing.Size(54, 21)
        Me.Label_YearEstTo.TabIndex = 2
        Me.Label_YearEstTo.Tag = "To"
        Me.Label_YearEstTo.Text = "To"
        Me.Label_YearEstTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_YearEstFrom
        '
        Me.Label_YearEstFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_YearEstFrom.Location = New System.Drawing.Point(11, 19)
        Me.Label_YearEstFrom.Name = "Label_YearEstFrom"
        Me.Label_YearEstFrom.Size = New System.Drawing.Size(54, 21)
        Me.Label_YearEstFrom.TabIndex = 0
        Me.Label_YearEstFrom.Tag = "From"
        Me.Label_YearEstFrom.Text = "From"
        Me.Label_YearEstFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox_WorkingDays
        '
        Me.GroupBox_WorkingDays.Controls.Add(Me.CheckBox_Fri)
        Me.GroupBox_WorkingDays.Controls.Add(Me.CheckBox_Wed)
        Me.GroupBox_WorkingDays.Controls.Add(Me.CheckBox_Sat)
        Me.GroupBox_WorkingDays.Controls.Add(Me.CheckBox_Thu)
        Me.GroupBox_WorkingDays.Controls.Add(Me.CheckBox_Sun)
        Me.GroupBox_WorkingDays.Controls.Add(Me.CheckBox_Tue)
        Me.GroupBox_WorkingDays.Controls.Add(Me.CheckBox_Mon)
        Me.GroupBox_WorkingDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_WorkingDays.Location = New System.Drawing.Point(7, 404)
        Me.GroupBox_WorkingDays.Name = "GroupBox_WorkingDays"
        Me.GroupBox_WorkingDays.Size = New System.Drawing.Size(377, 51)
        Me.GroupBox_WorkingDays.TabIndex = 7
        Me.GroupBox_WorkingDays.TabStop = False
        Me.GroupBox_WorkingDays.Tag = "Working Days"
        Me.GroupBox_WorkingDays.Text = "Working Days"
        '
        'CheckBox_Fri
        '
        Me.CheckBox_Fri.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckBox_Fri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Fri.Location = New System.Drawing.Point(218, 14)
        Me.CheckBox_Fri.Name = "CheckBox_Fri"
        Me.CheckBox_Fri.Size = New System.Drawing.Size(40, 32)
        Me.CheckBox_Fri.TabIndex = 4
        Me.CheckBox_Fri.Tag = "Fri"
        Me.CheckBox_Fri.Text = "Fri"
        Me.CheckBox_Fri.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox_Fri.UseVisualStyleBackColor = True
        '
        'CheckBox_Wed
        '
        Me.CheckBox_Wed.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckBox_Wed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Wed.Location = New System.Drawing.Point(112, 14)
        Me.CheckBox_Wed.Name = "CheckBox_Wed"
        Me.CheckBox_Wed.Size = New System.Drawing.Size(40, 32)
        Me.CheckBox_Wed.TabIndex = 2
        Me.CheckBox_Wed.Tag = "Wed"
        Me.CheckBox_Wed.Text = "Wed"
        Me.CheckBox_Wed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox_Wed.UseVisualStyleBackColor = True
        '
        'CheckBox_Sat
        '
        Me.CheckBox_Sat.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckBox_Sat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Sat.Location = New System.Drawing.Point(271, 14)
        Me.CheckBox_Sat.Name = "CheckBox_Sat"
        Me.CheckBox_Sat.Size = New System.Drawing.Size(40, 32)
        Me.CheckBox_Sat.TabIndex = 5
        Me.CheckBox_Sat.Tag = "Sat"
        Me.CheckBox_Sat.Text = "Sat"
        Me.CheckBox_Sat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox_Sat.UseVisualStyleBackColor = True
        '
        'CheckBox_Thu
        '
        Me.CheckBox_Thu.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckBox_Thu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Thu.Location = New System.Drawing.Point(165, 14)
        Me.CheckBox_Thu.Name = "CheckBox_Thu"
        Me.CheckBox_Thu.Size = New System.Drawing.Size(40, 32)
        Me.CheckBox_Thu.TabIndex = 3
        Me.CheckBox_Thu.Tag = "Thu"
        Me.CheckBox_Thu.Text = "Thu"
        Me.CheckBox_Thu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox_Thu.UseVisualStyleBackColor = True
        '
        'CheckBox_Sun
        '
        Me.CheckBox_Sun.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckBox_Sun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Sun.Location = New System.Drawing.Point(324, 14)
        Me.CheckBox_Sun.Name = "CheckBox_Sun"
        Me.CheckBox_Sun.Size = New System.Drawing.Size(40, 32)
        Me.CheckBox_Sun.TabIndex = 6
        Me.CheckBox_Sun.Tag = "Sun"
        Me.CheckBox_Sun.Text = "Sun"
        Me.CheckBox_Sun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckBox_Sun.UseVisualStyleBackColor = True
        '
        'CheckBox_Tue
        '
        Me.CheckBox_Tue.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckBox_Tue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Tue.Location = New System.Drawing.Point(59, 14)
        Me.CheckBox_Tue.Name = "CheckBox_Tue"
        Me.CheckBox_Tue.Size = New System.Drawing.Size(40, 32)
        Me.CheckBox_Tue.TabIndex = 1
        Me.CheckBox_Tue.Tag = "Tue"
        Me.CheckBox_Tue.Text = "Tue"
        Me.CheckBox_Tue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox_Tue.UseVisualStyleBackColor = True
        '
        'CheckBox_Mon
        '
        Me.CheckBox_Mon.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckBox_Mon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Mon.Location = New System.Drawing.Point(6, 14)
        Me.CheckBox_Mon.Name = "CheckBox_Mon"
        Me.CheckBox_Mon.Size = New System.Drawing.Size(40, 32)
        Me.CheckBox_Mon.TabIndex = 0
        Me.CheckBox_Mon.Tag = "Mon"
        Me.CheckBox_Mon.Text = "Mon"
        Me.CheckBox_Mon.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox_Mon.UseVisualStyleBackColor = True
        '
        'Button_Reset
        '
        Me.Button_Reset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Reset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Reset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Reset.Location = New System.Drawing.Point(286, 641)
        Me.Button_Reset.Name = "Button_Reset"
        Me.Button_Reset.Size = New System.Drawing.Size(103, 45)
        Me.Button_Reset.TabIndex = 13
        Me.Button_Reset.Tag = "Reset"
        Me.Button_Reset.Text = "Reset"
        Me.Button_Reset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Reset.UseVisualStyleBackColor = True
        '
        'Button_Find
        '
        Me.Button_Find.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Find.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Find.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Find.Location = New System.Drawing.Point(177, 641)
        Me.Button_Find.Name = "Button_Find"
        Me.Button_Find.Size = New System.Drawing.Size(103, 45)
        Me.Button_Find.TabIndex = 12
        Me.Button_Find.Tag = "Find"
        Me.Button_Find.Text = "Find"
        Me.Button_Find.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button_Find.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.MinimumSize = New System.Drawing.Size(200, 200)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox_Search)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1008, 691)
        Me.SplitContainer1.SplitterDistance = 400
        Me.SplitContainer1.TabIndex = 3
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox_SerchResult)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox_Info)
        Me.SplitContainer2.Size = New System.Drawing.Size(604, 691)
        Me.SplitContainer2.SplitterDistance = 218
        Me.SplitContainer2.TabIndex = 0
        '
        'GroupBox_Info
        '
        Me.GroupBox_Info.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_Info.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox_Info.Controls.Add(Me.Panel1)
        Me.GroupBox_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox_Info.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox_Info.Name = "GroupBox_Info"
        Me.GroupBox_Info.Size = New System.Drawing.Size(379, 691)
        Me.GroupBox_Info.TabIndex = 0
        Me.GroupBox_Info.TabStop = False
        Me.GroupBox_Info.Tag = "ORGANIZATION INFORMATION"
        Me.GroupBox_Info.Text = "ORGANIZATION INFORMATION"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.RadioButton_English)
        Me.Panel1.Controls.Add(Me.WebBrowser_General)
        Me.Panel1.Controls.Add(Me.RadioButton_Russian)
        Me.Panel1.Controls.Add(Me.RadioButton_Armenian)
        Me.Panel1.Location = New System.Drawing.Point(3, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(374, 668)
        Me.Panel1.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBox_InfoMain)
        Me.GroupBox1.Controls.Add(Me.CheckBox_InfoOther)
        Me.GroupBox1.Controls.Add(Me.CheckBox_InfoActivity)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(359, 34)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GroupBox_ViewFilter"
        Me.GroupBox1.Text = "GroupBox_ViewFilter"
        '
        'CheckBox_InfoMain
        '
        Me.CheckBox_InfoMain.Checked = True
        Me.CheckBox_InfoMain.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_InfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CheckBox_InfoMain.Location = New System.Drawing.Point(11, 13)
        Me.CheckBox_InfoMain.Name = "CheckBox_InfoMain"
        Me.CheckBox_InfoMain.Size = New System.Drawing.Size(114, 18)
        Me.CheckBox_InfoMain.TabIndex = 0
        Me.CheckBox_InfoMain.Tag = "General_Control"
        Me.CheckBox_InfoMain.Text = "General_Control"
        Me.CheckBox_InfoMain.UseVisualStyleBackColor = True
        '
        'CheckBox_InfoOther
        '
        Me.CheckBox_InfoOther.Checked = True
        Me.CheckBox_InfoOther.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_InfoOther.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CheckBox_InfoOther.Location = New System.Drawing.Point(246, 13)
        Me.CheckBox_InfoOther.Name = "CheckBox_InfoOther"
        Me.CheckBox_InfoOther.Size = New System.Drawing.Size(91, 18)
        Me.CheckBox_InfoOther.TabIndex = 2
        Me.CheckBox_InfoOther.Tag = "Other"
        Me.CheckBox_InfoOther.Text = "Other"
        Me.CheckBox_InfoOther.UseVisualStyleBackColor = True
        '
        'CheckBox_InfoActivity
        '
        Me.CheckBox_InfoActivity.Checked = True
        Me.CheckBox_InfoActivity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_InfoActivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CheckBox_InfoActivity.Location = New System.Drawing.Point(131, 13)
        Me.CheckBox_InfoActivity.Name = "CheckBox_InfoActivity"
        Me.CheckBox_InfoActivity.Size = New System.Drawing.Size(114, 18)
        Me.CheckBox_InfoActivity.TabIndex = 1
        Me.CheckBox_InfoActivity.Tag = "Activity"
        Me.CheckBox_InfoActivity.Text = "Activity"
        Me.CheckBox_InfoActivity.UseVisualStyleBackColor = True
        '
        'RadioButton_English
        '
        Me.RadioButton_English.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RadioButton_English.Location = New System.Drawing.Point(243, -3)
        Me.RadioButton_English.Name = "RadioButton_English"
        Me.RadioButton_English.Size = New System.Drawing.Size(91, 20)
        Me.RadioButton_English.TabIndex = 2
        Me.RadioButton_English.Tag = "3"
        Me.RadioButton_English.Text = "English"
        Me.RadioButton_English.UseVisualStyleBackColor = True
        '
        'WebBrowser_General
        '
        Me.WebBrowser_General.AllowWebBrowserDrop = False
        Me.WebBrowser_General.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser_General.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser_General.Location = New System.Drawing.Point(6, 53)
        Me.WebBrowser_General.Name = "WebBrowser_General"
        Me.WebBrowser_General.Size = New System.Drawing.Size(368, 613)
        Me.WebBrowser_General.TabIndex = 4
        '
        'RadioButton_Russian
        '
        Me.RadioButton_Russian.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RadioButton_Russian.Location = New System.Drawing.Point(128, -3)
        Me.RadioButton_Russian.Name = "RadioButton_Russian"
        Me.RadioButton_Russian.Size = New System.Drawing.Size(104, 20)
        Me.RadioButton_Russian.TabIndex = 1
        Me.RadioButton_Russian.Tag = "2"
        Me.RadioButton_Russian.Text = "Russian"
        Me.RadioButton_Russian.UseVisualStyleBackColor = True
        '
        'RadioButton_Armenian
        '
        Me.RadioButton_Armenian.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RadioButton_Armenian.Location = New System.Drawing.Point(14, -3)
        Me.RadioButton_Armenian.Name = "RadioButton_Armenian"
        Me.RadioButton_Armenian.Size = New System.Drawing.Size(104, 20)
        Me.RadioButton_Armenian.TabIndex = 0
        Me.RadioButton_Armenian.Tag = "1"
        Me.RadioButton_Armenian.Text = "Armenian"
        Me.RadioButton_Armenian.UseVisualStyleBackColor = True
        '
        'MenuStrip_main
        '
        Me.MenuStrip_main.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MenuStrip_main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.LanguageToolStripMenuItem, Me.InformationToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip_main.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip_main.Name = "MenuStrip_main"
        Me.MenuStrip_main.Size = New System.Drawing.Size(1008, 24)
        Me.MenuStrip_main.TabIndex = 0
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Tag = "File"
        Me.FileToolStripMenuItem.Text = "File"
        '
        'UpdateToolStripMenuItem
        '
        Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
        Me.UpdateToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.UpdateToolStripMenuItem.Tag = "Update"
        Me.UpdateToolStripMenuItem.Text = "Update"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.ExitToolStripMenuItem.Tag = "Exit"
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArmenianToolStripMenuItem, Me.RussianToolStripMenuItem, Me.EnglishToolStripMenuItem})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        Me.LanguageToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.LanguageToolStripMenuItem.Tag = "Language"
        Me.LanguageToolStripMenuItem.Text = "Language"
        '
        'ArmenianToolStripMenuItem
        '
        Me.ArmenianToolStripMenuItem.Checked = True
        Me.ArmenianToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ArmenianToolStripMenuItem.Name = "ArmenianToolStripMenuItem"
        Me.ArmenianToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ArmenianToolStripMenuItem.Tag = "Armenian"
        Me.ArmenianToolStripMenuItem.Text = "Armenian"
        '
        'RussianToolStripMenuItem
        '
        Me.RussianToolStripMenuItem.Name = "RussianToolStripMenuItem"
        Me.RussianToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.RussianToolStripMenuItem.Tag = "Russian"
        Me.RussianToolStripMenuItem.Text = "Russian"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.EnglishToolStripMenuItem.Tag = "English"
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'InformationToolStripMenuItem
        '
        Me.InformationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutJalmenoToolStripMenuItem, Me.HowToRegisterInJalmenoRegisterToolStripMenuItem, Me.ArmeniaToolStripMenuItem})
        Me.InformationToolStripMenuItem.Name = "InformationToolStripMenuItem"
        Me.InformationToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.InformationToolStripMenuItem.Tag = "Information"
        Me.InformationToolStripMenuItem.Text = "Information"
        '
        'AboutJalmenoToolStripMenuItem
        '
        Me.AboutJalmenoToolStripMenuItem.Name = "AboutJalmenoToolStripMenuItem"
        Me.AboutJalmenoToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.AboutJalmenoToolStripMenuItem.Tag = "About ""Jalmeno"""
        Me.AboutJalmenoToolStripMenuItem.Text = "About ""Jalmeno"""
        '
        'HowToRegisterInJalmenoRegisterToolStripMenuItem
        '
        Me.HowToRegisterInJalmenoRegisterToolStripMenuItem.Name = "HowToRegisterInJalmenoRegisterToolStripMenuItem"
        Me.HowToRegisterInJalmenoRegisterToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.HowToRegisterInJalmenoRegisterToolStripMenuItem.Tag = "How to register in ""Jalmeno-Register"""
        Me.HowToRegisterInJalmenoRegisterToolStripMenuItem.Text = "How to register in ""Jalmeno-Register"""
        '
        'ArmeniaToolStripMenuItem
        '
        Me.ArmeniaToolStripMenuItem.Name = "ArmeniaToolStripMenuItem"
        Me.ArmeniaToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.ArmeniaToolStripMenuItem.Tag = "Armenia"
        Me.ArmeniaToolStripMenuItem.Text = "Armenia"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ForuserToolStripMenuItem, Me.AboutTheEditionToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.HelpToolStripMenuItem.Tag = "Help"
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ForuserToolStripMenuItem
        '
        Me.ForuserToolStripMenuItem.Name = "ForuserToolStripMenuItem"
        Me.ForuserToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.ForuserToolStripMenuItem.Tag = "For user"
        Me.ForuserToolStripMenuItem.Text = "For user"
        '
        'AboutTheEditionToolStripMenuItem
        '
        Me.AboutTheEditionToolStripMenuItem.Name = "AboutTheEditionToolStripMenuItem"
        Me.AboutTheEditionToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.AboutTheEditionToolStripMenuItem.Tag = "About the release"
        Me.AboutTheEditionToolStripMenuItem.Text = "About the release"
        '
        'Form_Search
        '
        Me.AcceptButton = Me.Button_Find
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 715)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip_main)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "Form_Search"
        Me.Tag = "Armenia Business Directory and Yellow Pages"
        Me.Text = "Armenia Business Directory and Yellow Pages"
        Me.GroupBox_SerchResult.ResumeLayout(False)
        Me.GroupBox_SerchResult.PerformLayout()
        CType(Me.DataGridView_SearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_OrderBy.ResumeLayout(False)
        Me.GroupBox_OrderBy.PerformLayout()
        Me.Panel_SearchLang.ResumeLayout(False)
        Me.GroupBox_Search.ResumeLayout(False)
        Me.Panel_SearchCharacteristic.ResumeLayout(False)
        Me.GroupBox_Phone.ResumeLayout(False)
        Me.GroupBox_Phone.PerformLayout()
        Me.GroupBox_OrgName.ResumeLayout(False)
        Me.GroupBox_OrgName.PerformLayout()
        Me.GroupBox_ImportersExporters.ResumeLayout(False)
        Me.GroupBox_ImportersExporters.PerformLayout()
        Me.GroupBox_WorkerCount.ResumeLayout(False)
        Me.GroupBox_TradeMark.ResumeLayout(False)
        Me.GroupBox_PrivacyForm.ResumeLayout(False)
        Me.GroupBox_Offers.ResumeLayout(False)
        Me.GroupBox_Offers.PerformLayout()
        Me.GroupBox_WorkHour.ResumeLayout(False)
        Me.GroupBox_WorkHour.PerformLayout()
        Me.GroupBox_LegalForm.ResumeLayout(False)
        Me.GroupBox_Address.ResumeLayout(False)
        Me.GroupBox_Address.PerformLayout()
        Me.GroupBox_URL.ResumeLayout(False)
        Me.GroupBox_URL.PerformLayout()
        Me.GroupBox_CompanyExecutive.ResumeLayout(False)
        Me.GroupBox_CompanyExecutive.PerformLayout()
        Me.GroupBox_YearEstabl.ResumeLayout(False)
        Me.GroupBox_WorkingDays.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox_Info.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.MenuStrip_main.ResumeLayout(False)
        Me.MenuStrip_main.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
