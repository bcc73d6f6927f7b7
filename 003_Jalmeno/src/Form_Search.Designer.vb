Partial Class Form_Search
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox_Address As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Home As System.Windows.Forms.Label
    Friend WithEvents ComboBox_House As WinForms.AutoComplete.Controls.AutoCompleteComboBox
    Friend WithEvents ComboBox_Community As WinForms.AutoComplete.Controls.AutoCompleteComboBox
    Friend WithEvents ComboBox_Street As WinForms.AutoComplete.Controls.AutoCompleteComboBox
    Friend WithEvents ComboBox_Town As WinForms.AutoComplete.Controls.AutoCompleteComboBox
    Friend WithEvents Label_Community As System.Windows.Forms.Label
    Friend WithEvents Label_Town As System.Windows.Forms.Label
    Friend WithEvents Label_Marz As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Marz As WinForms.AutoComplete.Controls.AutoCompleteComboBox
    Friend WithEvents GroupBox_WorkHour As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_AroundClock As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_WorkHourTo As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_WorkHourFrom As System.Windows.Forms.ComboBox
    Friend WithEvents Label_WorkHourTo As System.Windows.Forms.Label
    Friend WithEvents Label_WorkHourFrom As System.Windows.Forms.Label
    Friend WithEvents GroupBox_OrderBy As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_ByRating As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ByName As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox_District As WinForms.AutoComplete.Controls.AutoCompleteComboBox
    Friend WithEvents Lable_District As System.Windows.Forms.Label
    Friend WithEvents MenuStrip_main As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArmenianToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RussianToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_OfferYPText As System.Windows.Forms.Label
    Friend WithEvents Label_OfferBDText As System.Windows.Forms.Label
    Friend WithEvents Label_OfferYPCount As System.Windows.Forms.Label
    Friend WithEvents Label_OfferBDCount As System.Windows.Forms.Label
    Friend WithEvents Panel_SearchLang As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button_Filter As System.Windows.Forms.Button
    Friend WithEvents TextBox_OffersFilter As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForuserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutJalmenoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HowToRegisterInJalmenoRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArmeniaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox_Phone As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_Phone As System.Windows.Forms.TextBox
    Friend WithEvents AboutTheEditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox_LegalForm As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_LegalForm As System.Windows.Forms.ComboBox

End Class
