''' <summary>
''' Shows a list of street renamings in a grid and ends with OK when Close is clicked or a data row
''' is double-clicked; SelectedStreet returns the second cell's text only when exactly one row is
''' selected, and the Streets setter ignores Nothing. On load every column is set to programmatic
''' sorting with an ascending glyph. A header click flips that column's glyph, then sorts the list
''' in place: column 0 compares old names, any other column compares new names, and the result is
''' negated when the glyph is descending. The grid is then rebound, the previously selected renaming
''' is found again by ID and reselected, and the form is translated again.
''' </summary>
Public Class StreetRenamingForm

  Private m_streets As New List(Of StreetRenaming)
  Private m_sortcolindex As Int32

  Public Property Streets() As List(Of StreetRenaming)
    Get
      Return m_streets
    End Get
    Set(ByVal value As List(Of StreetRenaming))
      If Not value Is Nothing Then
        m_streets = value
      End If
    End Set
  End Property

  Public ReadOnly Property SelectedStreet() As String
    Get

      If DataGridView_Streets.SelectedRows.Count = 1 Then
        Return DataGridView_Streets.SelectedRows(0).Cells(1).Value.ToString()
      End If

      Return Nothing
    End Get
  End Property

  Private Function StreetRenamingComparer(ByVal strRem1 As StreetRenaming, ByVal strRem2 As StreetRenaming) As Int32

    Dim result As Int32 = 0

    ' compare by the sorting column
    If m_sortcolindex = 0 Then
      result = strRem1.OldNameMultiText.CompareTo(strRem2.OldNameMultiText)
    Else
      result = strRem1.NameMultiText.CompareTo(strRem2.NameMultiText)
    End If

    ' changing the sort order

    If DataGridView_Streets.Columns(m_sortcolindex).HeaderCell.SortGlyphDirection = SortOrder.Descending Then
      result *= -1
    End If

    Return result
  End Function

  Private Sub StreetRenamingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.CancelButton = Button_CloseForm
    DataGridView_Streets.DataSource = m_streets
    Dim col As DataGridViewColumn
    For Each col In DataGridView_Streets.Columns
      col.SortMode = DataGridViewColumnSortMode.Programmatic
      col.HeaderCell.SortGlyphDirection = SortOrder.Ascending
    Next

    SmartTranslateForm.Ch.g_Translator.TranslateMe(Me)
  End Sub

  Private Sub Button_CloseForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CloseForm.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub DataGridView_Streets_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_Streets.ColumnHeaderMouseClick
    m_sortcolindex = e.ColumnIndex
    ' changing the sorting direction
    If DataGridView_Streets.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
      DataGridView_Streets.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
    Else
      DataGridView_Streets.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
    End If


    ' remember the current selected street
    Dim strRem As StreetRenaming = Nothing
    If DataGridView_Streets.SelectedRows.Count > 0 Then
      strRem = m_streets(DataGridView_Streets.SelectedRows(0).Index)
    End If


    m_streets.Sort(AddressOf StreetRenamingComparer)
    DataGridView_Streets.DataSource = m_streets
    ' select the previously selected street
    If Not strRem Is Nothing Then
      For i As Int32 = 0 To m_streets.Count - 1
        If strRem.ID = m_streets(i).ID Then
          DataGridView_Streets.ClearSelection()
          DataGridView_Streets.Rows(i).Selected = True
          Exit For
        End If
      Next
    End If

    SmartTranslateForm.Ch.g_Translator.TranslateMe(Me)
    DataGridView_Streets.Invalidate()

  End Sub

  Private Sub DataGridView_Streets_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_Streets.CellDoubleClick
    If e.RowIndex >= 0 Then
      Me.DialogResult = Windows.Forms.DialogResult.OK
    End If
  End Sub
End Class
