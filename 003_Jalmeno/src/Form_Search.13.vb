Imports System.Net
Imports DataStructuresCS

Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

#Region " vars "

    Friend Const ThisVersion As String = "2026-04-16"

    Public Class ID_Name
        Implements IComparable(Of ID_Name)

        Private m_ID As Integer
        Private m_Text As String

        Public Sub New(ByVal i_ID As Integer, ByVal i_Text As String)
            m_ID = i_ID
            m_Text = i_Text
        End Sub

        Public ReadOnly Property Prop_ID As Integer
            Get
                Return m_ID
            End Get
        End Property
        Public ReadOnly Property Prop_Text As String
            Get
                Return m_Text
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return m_Text
        End Function

        Public Function CompareTo(ByVal other As ID_Name) As Integer Implements IComparable(Of ID_Name).CompareTo
            Return String.Compare(Organization.SweepCharacters(Prop_Text), Organization.SweepCharacters(other.Prop_Text), True)
        End Function
    End Class
#End Region

#Region " Print "
    Private Sub Button_ResetSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_PrintChecked.Click


        Dim CheckedCount As Integer = 0
        For Each Organization As Organization In m_Organisations
            If Organization.Prop_Checked Then CheckedCount += 1
        Next
        If CheckedCount = 0 Then
            MessageBox.Show(SmartTranslateForm.Ch.g_Translator.TranslateString("No company is selected"))
            Exit Sub
        End If


        Dim RestoreCursor As Cursor = Cursor
        Cursor = System.Windows.Forms.Cursors.WaitCursor


        Dim savedHTML As String = WebBrowser_General.Document.Body.InnerHtml

        Dim OldLanguage As SmartTranslateForm.En_InterfaceLanguages = m_OrgInfoDisplayingLan
        m_OrgInfoDisplayingLan = m_SearchResultLanguage
        Dim printedOrgInfos As String = ""
        For Each org As Organization In m_Organisations
            If org.Prop_Checked Then
                GetOrganizationInfo(org)
                m_ShowOrganizationInformation = True
                printedOrgInfos &= "<div style=""padding-left:12px; padding-right:12px; padding-bottom:15px; padding-top:2px; border-width:0; width:95%"">"
                ShowOrganizationInfo(org, En_ShowInfoMode.SHOW_PRINT)
                printedOrgInfos &= WebBrowser_General.Document.Body.InnerHtml
                printedOrgInfos &= "</div>"
            End If
        Next

        WebBrowser_General.Document.Body.InnerHtml = savedHTML
        m_OrgInfoDisplayingLan = OldLanguage

        If DataGridView_SearchResult.SelectedRows.Count = 0 Then
            Nonsense(True)
        End If


        If printedOrgInfos <> "" Then
            browser.DocumentText = ""
            browser.DocumentText = browser.DocumentText.Remove(0, browser.DocumentText.Length)

            Dim whole As String = "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01//EN"" ""http://www.w3.org/TR/html4/strict.dtd"">" & _
 "<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"" />" & _
 "<title>Jalmeno</title><style type=""text/css"">" & _
 "html, body, td{font-family:""Arian AMU"", ""Arial AMU"";}" & _
 ".header_div{font-size:21px; font-family:""Arian AMU"", ""Arial AMU"";font-weight:700;}" & _
 ".header_div2{font-size:18px; font-family:""Arian AMU"", ""Arial AMU"";font-weight:600;}" & _
 ".main_header{font-size:16px; font-family:""Arian AMU"", ""Arial AMU"";font-weight:800;}" & _
 ".sub_header2{font-size:14px; font-family:""Arian AMU"", ""Arial AMU"";font-weight:400;padding-left:75px;}" & _
 "</style></head><body>" & _
 "<div class=""header_div"" align=""center"">" & SmartTranslateForm.Ch.g_Translator.TranslateString("Jalmeno information center", m_SearchResultLanguage) & "</div>" & _
 "<div class=""header_div2"" align=""center"">" & SmartTranslateForm.Ch.g_Translator.TranslateString("Selected", m_SearchResultLanguage) & " " & CheckedCount & " </div>" _
& printedOrgInfos & "</body></html>"


            browser.Document.Write(whole)
            browser.ShowPrintPreviewDialog()
        End If
        Cursor = RestoreCursor
    End Sub

    Private Sub CheckBox_CheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_CheckAll.CheckedChanged
        If CheckBox_CheckAll.Checked Then
            For Each org As Organization In m_Organisations
                org.Prop_Checked = True
            Next
            If DataGridView_SearchResult.Columns.Count > 0 Then
                DataGridView_SearchResult.InvalidateColumn(0)
            End If
        Else
            For Each org As Organization In m_Organisations
                org.Prop_Checked = False
            Next
            If DataGridView_SearchResult.Columns.Count > 0 Then
                DataGridView_SearchResult.InvalidateColumn(0)
            End If
        End If

    End Sub

#End Region
    Private Sub Label_Street_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Label_Street.LinkClicked
        Dim l_renamings As New List(Of StreetRenaming)
        For Each id As Integer In m_Old_Street.Keys
            If id <> 1 AndAlso m_Streets.ContainsKey(id) Then l_renamings.Add(New StreetRenaming(id, m_Streets(id), m_Old_Street(id)))
        Next
        Dim l_f As New StreetRenamingForm
        Dim l_OldCurrentLanguage = MultiLanguageText.Prop_CurrentLanguage
        MultiLanguageText.Prop_CurrentLanguage = SmartTranslateForm.Ch.g_Translator.Current_Language
        l_renamings.Sort()
        MultiLanguageText.Prop_CurrentLanguage = l_OldCurrentLanguage
        l_f.Streets = l_renamings
        If l_f.ShowDialog = Windows.Forms.DialogResult.OK Then
            If l_f.SelectedStreet IsNot Nothing Then ComboBox_Street.Text = l_f.SelectedStreet
        End If


    End Sub
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        Try
            Dim l_request As WebRequest = WebRequest.Create("http://www.jalmeno.example/cd/cd_stat.php?type=cd_update")
            l_request.Proxy = New WebClient().Proxy
            Dim l_response As WebResponse = l_request.GetResponse()
            Dim l_newVersion As String = l_response.ResponseUri.AbsolutePath
            If l_newVersion.StartsWith("/downloads/jalmeno_cd_") Then l_newVersion = l_newVersion.Substring(20, 10).Replace("_", "-")
            If ThisVersion < l_newVersion Then
                If MessageBox.Show(SmartTranslateForm.Ch.g_Translator.TranslateString("New Version"), SmartTranslateForm.Ch.g_Translator.TranslateString("New Version Title"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(l_response.ResponseUri.AbsoluteUri)
                End If
            Else
                MessageBox.Show(SmartTranslateForm.Ch.g_Translator.TranslateString("No New Version"), SmartTranslateForm.Ch.g_Translator.TranslateString("No New Version Title"))
            End If
        Catch ex As Exception
            MessageBox.Show(SmartTranslateForm.Ch.g_Translator.TranslateString("Cannot connect to Internet."), SmartTranslateForm.Ch.g_Translator.TranslateString("New Version Title"))
        End Try
    End Sub

End Class
