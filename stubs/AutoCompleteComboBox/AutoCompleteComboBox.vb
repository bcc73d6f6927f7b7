' Stand-in for WinForms.AutoComplete.Controls.AutoCompleteComboBox, an outside control that no
' registry serves. It is a ComboBox that completes typed text to the first item whose text, or
' whose OtherSource entry (the item's other-language texts joined with "-"), starts with it.
Namespace WinForms.AutoComplete.Controls

    Public Class AutoCompleteComboBox
        Inherits ComboBox

        Private m_Typed As String = ""

        ''' <summary>
        ''' Index-aligned with the items: each entry holds the item's texts in all languages.
        ''' </summary>
        Public Property OtherSource As String()

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            m_Typed = ""
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse DropDownStyle = ComboBoxStyle.DropDownList Then Return
            If e.KeyChar = ControlChars.Back Then
                If m_Typed.Length > 0 Then m_Typed = m_Typed.Substring(0, m_Typed.Length - 1)
            ElseIf Not Char.IsControl(e.KeyChar) Then
                m_Typed &= e.KeyChar
            ElseIf e.KeyChar = ChrW(Keys.Escape) Then
                ' Escape keeps the choice, as it does in the control this stands in for.
                e.Handled = True
                Return
            Else
                Return
            End If
            e.Handled = True
            Complete(m_Typed)
        End Sub

        ''' <summary>
        ''' Shows the matching item with the part not typed selected, or the typed text alone
        ''' when nothing matches.
        ''' </summary>
        Private Sub Complete(ByVal typed As String)
            Dim index As Integer = FindMatch(typed)
            If index < 0 Then
                Text = typed
                [Select](typed.Length, 0)
                Return
            End If
            SelectedIndex = index
            If Text.StartsWith(typed, StringComparison.CurrentCultureIgnoreCase) Then
                [Select](typed.Length, Text.Length - typed.Length)
            Else
                SelectAll()
            End If
        End Sub

        Private Function FindMatch(ByVal typed As String) As Integer
            If typed.Length = 0 Then Return -1
            For i As Integer = 0 To Items.Count - 1
                If GetItemText(Items(i)).StartsWith(typed, StringComparison.CurrentCultureIgnoreCase) Then Return i
            Next
            If OtherSource Is Nothing Then Return -1
            For i As Integer = 0 To Math.Min(Items.Count, OtherSource.Length) - 1
                Dim other As String = If(OtherSource(i), "")
                If other.StartsWith(typed, StringComparison.CurrentCultureIgnoreCase) OrElse other.IndexOf("-" & typed, StringComparison.CurrentCultureIgnoreCase) >= 0 Then Return i
            Next
            Return -1
        End Function
    End Class
End Namespace
