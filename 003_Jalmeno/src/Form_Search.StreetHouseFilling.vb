' Builds cached, sorted lists of the streets and houses used in addresses of two countries. Each
' loader queries the distinct ids once and pairs each id with its text from m_Streets or m_Houses,
' and later calls reuse the form-level list.
Imports DataStructuresCS
Partial Public Class Form_Search
    Inherits System.Windows.Forms.Form


#Region "Privates"

#Region "Base Information"
#End Region

  
#Region "Filling"

    Private Sub GetFillingStreet()
        ' The query runs only while the cached list is empty.
        If m_FillStreet.Count = 0 Then
            Dim Query As New System.Text.StringBuilder
            Query.AppendLine(" SELECT street_id ")
            Query.AppendLine(" FROM address ")
            Query.AppendFormat(" WHERE country_id = {0} OR country_id = {1} ", ArmeniaID, KarabaxID)
            Query.AppendLine(" GROUP BY street_id ")
            Dim Tbl As DataTable = ExecuteQuery(Query.ToString)
            For Each R As DataRow In Tbl.Rows
                ' Ids of 1 or below are not looked up. Id 1 gets the text "<empty>", while id 7
                ' takes m_Streets(7).
                If CInt(R(0)) > 1 Then
                    m_FillStreet.Add(New Street(CInt(R(0)), m_Streets(CInt(R(0)))))
                Else
                    m_FillStreet.Add(New Street(CInt(R(0)), New MultiLanguageText(1, True, "<empty>")))
                End If

            Next R
        End If
        ' Sorting runs on every call, including when the list came from the cache.
        m_FillStreet.Sort()
    End Sub

    Private Sub GetFillingHouse()
        If m_FillHouse.Count = 0 Then
            Dim Query As New System.Text.StringBuilder
            Query.AppendLine(" SELECT house_id ")
            Query.AppendLine(" FROM address ")
            Query.AppendFormat(" WHERE country_id = {0} OR country_id = {1} ", ArmeniaID, KarabaxID)
            Query.AppendLine(" GROUP BY house_id ")
            Dim Tbl As DataTable = ExecuteQuery(Query.ToString)
            For Each R As DataRow In Tbl.Rows
                ' Same id rule as for streets: only ids above 1 are looked up in m_Houses.
                If CInt(R(0)) > 1 Then
                    m_FillHouse.Add(New House(CInt(R(0)), m_Houses(CInt(R(0)))))
                Else
                    m_FillHouse.Add(New House(CInt(R(0)), New MultiLanguageText(1, True, "<empty>")))
                End If
            Next R
        End If
        m_FillHouse.Sort()
    End Sub

    Private Function IntToStr(ByVal i As Integer) As String
        Return i.ToString
    End Function

#End Region


#End Region

End Class
