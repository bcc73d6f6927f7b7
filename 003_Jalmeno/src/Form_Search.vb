' Holds the search form's logic for printing checked companies, checking or clearing them all,
' picking a street from a list of renamings, and checking for a newer release. Printing renders
' each checked organization in turn into WebBrowser_General, collects each rendered body, then
' restores the page and the info language it found. The combined HTML is written into the separate
' browser field, which must already exist, and a print preview is shown from it. The update check
' follows the server's redirect and compares the version in the final path with ThisVersion.
Imports SmartTranslateForm
Imports System.ComponentModel

Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared as a string with the version cut from the update server's redirect path, so it must
    ''' keep the same hyphen-joined layout for the ordering to hold.
    ''' </summary>
    Friend Const ThisVersion As String = "2026-07-23"
    '1.31.0 - Bus Info on the map update
    '1.30.0 - Phone Search option
    '1.29.0 - code updated with .net 4.8
    '1.28.0 - bug fix
    '1.27.0 - contains the entrance photo taken on Street View
    '1.26.0 - Contains Metro info
    '1.25.0 - equipped with the new Lali map
    '1.24.0 - shows working time details in the details about company
    '1.23.0 - doesn't contain the jalmeno link in the description of company
    '1.22.0 - contains Information About Bus Routes on the screen
    '1.21.0 - contains Tutorial on Registry

#Region "Classes ID_Name"

    ''' <summary>
    ''' Pairs an integer ID with display text and sorts by that text.
    ''' </summary>
    Public Class ID_Name
        Implements IComparable(Of ID_Name)

        Private m_ID As Integer
        Private m_Text As String

        Public Sub New(ByVal i_ID As Integer, ByVal i_Text As String)
            Me.m_ID = i_ID
            Me.m_Text = i_Text
        End Sub

        Public ReadOnly Property Prop_ID() As Integer
            Get
                Return Me.m_ID
            End Get
        End Property

        Public ReadOnly Property Prop_Text() As String
            Get
                Return Me.m_Text
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Me.m_Text
        End Function

#Region "IComparable ID_Name Members"

        Public Function CompareTo(ByVal other As ID_Name) As Integer Implements System.IComparable(Of ID_Name).CompareTo
            ' Both texts pass through SweepCharacters before a case-insensitive compare, so the ID
            ' never affects the order.
            Return String.Compare(DataStructuresCS.Organization.SweepCharacters(Me.Prop_Text), DataStructuresCS.Organization.SweepCharacters(other.Prop_Text), True)
        End Function

#End Region
    End Class

#End Region

#Region "Variables"

    ''' <summary>
    ''' Language used when rendering organization info; printing swaps it for the search-result
    ''' language and then restores it.
    ''' </summary>
    Private m_OrgInfoDisplayingLan As SmartTranslateForm.En_InterfaceLanguages
    Private browser As WebBrowser

#End Region

#Region "Functions"

    Private Sub Button_PrintChecked_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_PrintChecked.Click
        Dim l_NSelected As Integer = 0
        ' Counted first so an empty selection stops before any dialog or rendering, and so the
        ' page header can state the count.
        For Each Org As DataStructuresCS.Organization In Me.m_Organisations
            If Org.Prop_Checked Then
                l_NSelected += 1
            End If
        Next

        If l_NSelected = 0 Then
            MessageBox.Show(Ch.g_Translator.TranslateString("No company is selected"))
            Exit Sub
        End If

        ' The dialog asks for the print mode: short info or full info.
        Dim l_PrintMode As En_ShowInfoMode
        Using l_PrintModeDialog As New PrintModeDialog
            If l_PrintModeDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            l_PrintMode = l_PrintModeDialog.PrintMode
        End Using

        Dim l_OldCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        ' The visible page is saved here because each render below overwrites WebBrowser_General's
        ' body.
        Dim l_CurrentPageInnerHTML As String = Me.WebBrowser_General.Document.Body.InnerHtml
        Dim l_OldDisplayingLan As SmartTranslateForm.En_InterfaceLanguages = Me.m_OrgInfoDisplayingLan
        Me.m_OrgInfoDisplayingLan = Me.m_SearchResultLanguage

        Dim l_Html As String = ""

        For Each Org As DataStructuresCS.Organization In Me.m_Organisations

            If Not Org.Prop_Checked Then
                Continue For
            End If

            ' Each checked organization is rendered into WebBrowser_General, and its body HTML is
            ' then read back and wrapped in a padded div, so the shared browser serves as a
            ' scratch renderer.
            Me.GetOrganizationInfo(Org)
            Me.m_ShowOrganizationInformation = True
            l_Html &= "<div style=""padding-left:12px; padding-right:12px; padding-bottom:15px; padding-top:2px; border-width:0; width:95%"">"
            Me.ShowOrganizationInfo(Org, l_PrintMode)
            l_Html &= Me.WebBrowser_General.Document.Body.InnerHtml
            l_Html &= "</div>"
        Next

        ' Restores the page and language the user had. If no grid row is selected, the info
        ' language choice is hidden again.
        Me.WebBrowser_General.Document.Body.InnerHtml = l_CurrentPageInnerHTML
        Me.m_OrgInfoDisplayingLan = l_OldDisplayingLan
        If Me.DataGridView_SearchResult.SelectedRows.Count = 0 Then
            Me.HideInfoLanguageChoice(True)
        End If

        ' The print document is built only if at least one block was collected.
        If l_Html <> "" Then
            browser.DocumentText = ""
            browser.DocumentText = browser.DocumentText.Remove(0, browser.DocumentText.Length)
            Dim l_str As String = "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01//EN"" ""http://www.w3.org/TR/html4/strict.dtd"">" & _
                                  "<html><head>" & _
                                  "<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"" />" & _
                                  "<title>Jalmeno</title>" & _
                                  "<style type=""text/css"">" & _
                                  "html, body, td{font-family:""Arian AMU"", ""Arial AMU"";}" & _
                                  ".header_div{font-size:21px; font-family:""Arian AMU"", ""Arial AMU"";font-weight:700;}" & _
                                  ".header_div2{font-size:18px; font-family:""Arian AMU"", ""Arial AMU"";font-weight:600;}" & _
                                  ".main_header{font-size:16px; font-family:""Arian AMU"", ""Arial AMU"";font-weight:800;}" & _
                                  ".sub_header2{font-size:14px; font-family:""Arian AMU"", ""Arial AMU"";font-weight:400;padding-left:75px;}" & _
                                  "</style></head>" & "<body>" & _
                                  "<div class=""header_div"" align=""center"">" & Ch.g_Translator.TranslateString("Jalmeno information center", Me.m_SearchResultLanguage) & "</div>" & _
                                  "<div class=""header_div2"" align=""center"">" & Ch.g_Translator.TranslateString("Selected", Me.m_SearchResultLanguage) & " " & l_NSelected & " </div>" & _
                                  l_Html & _
                                  "</body></html>"


            ' Writing through Document puts the full page, with its title and the translated
            ' header and count lines, into the hidden browser before the preview opens.
            browser.Document.Write(l_str)
            browser.ShowPrintPreviewDialog()
        End If

        ' The cursor is restored here only on the normal path; the early exits above return before
        ' the wait cursor is set.
        Me.Cursor = l_OldCursor
    End Sub

    Private Sub CheckBox_CheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_CheckAll.CheckedChanged
        Dim Org As DataStructuresCS.Organization
        ' Both branches set every organization's flag and then invalidate column 0, so the grid
        ' repaints its cells from the new flags.
        If Me.CheckBox_CheckAll.Checked Then
            For Each Org In Me.m_Organisations
                Org.Prop_Checked = True
            Next

            If Me.DataGridView_SearchResult.Columns.Count > 0 Then
                Me.DataGridView_SearchResult.InvalidateColumn(0)
            End If
        Else
            For Each Org In Me.m_Organisations
                Org.Prop_Checked = False
            Next

            If Me.DataGridView_SearchResult.Columns.Count > 0 Then
                Me.DataGridView_SearchResult.InvalidateColumn(0)
            End If
        End If
    End Sub

    Private Sub Label_Street_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Label_Street.LinkClicked
        Dim StreetsList As New List(Of StreetRenaming)
        For Each l_Street_index As Integer In Me.m_Old_Street.Keys
            ' Key 1 is skipped, as is any old-street key that has no current street in m_Streets.
            If l_Street_index <> 1 AndAlso Me.m_Streets.ContainsKey(l_Street_index) Then
                StreetsList.Add(New StreetRenaming(l_Street_index, Me.m_Streets(l_Street_index), Me.m_Old_Street(l_Street_index)))
            End If
        Next

        Dim l_StreetRenamingForm As New StreetRenamingForm

        ' The shared current language is set to the interface language only for the sort, so
        ' whatever reads it while sorting uses that language; the previous value is then put back.
        Dim l_OldLan As SmartTranslateForm.En_InterfaceLanguages = DataStructuresCS.MultiLanguageText.Prop_CurrentLanguage
        DataStructuresCS.MultiLanguageText.Prop_CurrentLanguage = Ch.g_Translator.Current_Language
        StreetsList.Sort()
        DataStructuresCS.MultiLanguageText.Prop_CurrentLanguage = l_OldLan

        l_StreetRenamingForm.Streets = StreetsList

        If l_StreetRenamingForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The street box is filled only when the dialog returns OK and actually has a
            ' selection.
            If l_StreetRenamingForm.SelectedStreet IsNot Nothing Then
                Me.ComboBox_Street.Text = l_StreetRenamingForm.SelectedStreet
            End If
        End If
    End Sub

    '1.20.1
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        Try
            Dim l_Request As System.Net.WebRequest
            l_Request = System.Net.WebRequest.Create("http://updates.directory.example/cd/cd_stat.php?type=cd_update")

            ' A fresh WebClient's proxy is reused, so the request goes through the same proxy as
            ' other web clients.
            l_Request.Proxy = New System.Net.WebClient().Proxy

            Dim l_res As System.Net.WebResponse
            l_res = l_Request.GetResponse

            ' ResponseUri is the address after any redirects, so the server can point the request
            ' to the latest download.
            Dim l_Path As String = l_res.ResponseUri.AbsolutePath
            ' The address is kept and the response closed, so its connection goes back to the pool.
            Dim l_Uri As System.Uri = l_res.ResponseUri
            l_res.Close()
            ' The path prefix is 22 characters long, so Substring(22, 10) takes the next ten
            ' characters and turns underscores into hyphens, matching ThisVersion's layout. Any
            ' other path is compared as it is.
            If l_Path.StartsWith("/downloads/jalmeno_cd_") Then
                l_Path = l_Path.Substring(22, 10).Replace("_", "-")
            End If

            ' Plain string comparison: a greater version string counts as newer.
            If ThisVersion < l_Path Then
                If MessageBox.Show(Ch.g_Translator.TranslateString("New Version"), Ch.g_Translator.TranslateString("New Version Title"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    ' Only absolute http or https addresses are handed to the shell to open.
                    If l_Uri.IsAbsoluteUri AndAlso (l_Uri.Scheme = System.Uri.UriSchemeHttp OrElse l_Uri.Scheme = System.Uri.UriSchemeHttps) Then
                        System.Diagnostics.Process.Start(l_Uri.AbsoluteUri)
                    End If
                End If
            Else
                MessageBox.Show(Ch.g_Translator.TranslateString("No New Version"), Ch.g_Translator.TranslateString("No New Version Title"))
            End If
        Catch ex As System.Exception
            MessageBox.Show(Ch.g_Translator.TranslateString("Cannot connect to Internet."), Ch.g_Translator.TranslateString("New Version Title"))
        End Try
    End Sub

#End Region

#Region "Designer Declarations"

    ''' <summary>
    ''' WithEvents lets the Handles clauses above bind to these controls' events.
    ''' </summary>
    Friend WithEvents WebBrowser_General As System.Windows.Forms.WebBrowser
    Friend WithEvents DataGridView_SearchResult As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox_CheckAll As System.Windows.Forms.CheckBox

#End Region

End Class
