' A TreeView whose nodes are drawn by hand, so that search terms show in red inside the node text
' and text separators show in gray. OnDrawNode splits each node's text at the translated " see too
' " marker and at the translated "- see" marker. It measures where each piece falls using GDI+
' character ranges, then draws the pieces one by one inside the node bounds. The search terms come
' from Prop_SearchArray, which sorts them longest first, and DefWndProc invalidates the control
' after scrolling so the pieces are repainted. The two ChangeNodeState overloads push a state
' image index or a check state down a node's subtree.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Collections.Generic

Public Class SmartTreeView
    Inherits TreeView

    Private m_SearchWord As String = ""
    ''' <summary>
    ''' Search terms used by OnDrawNode. The array starts empty, and with no terms every non-root
    ''' node counts as a match.
    ''' </summary>
    Private _SearchStringArray As String() = New String() {}
    ''' <summary>
    ''' SB_ENDSCROLL is the scroll messages' WParam value once scrolling ends. The three WM_
    ''' constants are the Win32 message numbers for horizontal scroll, vertical scroll and the mouse
    ''' wheel.
    ''' </summary>
    Private Const SB_ENDSCROLL As Integer = 8
    Private Const WM_HSCROLL As Integer = 276
    Private Const WM_VSCROLL As Integer = 277
    Private Const WM_MOUSEWHEEL As Integer = 522

    ''' <summary>
    ''' Raised only by the integer ChangeNodeState overload, and only for nodes at level 0 or 3.
    ''' </summary>
    Public Event e_NodeStateChanged(ByVal node As TreeNode)

    ''' <summary>
    ''' Sets the state image on the node and each descendant, depth first. The event fires for a
    ''' level 0 or 3 node after its own image is set but before its children are visited, so
    ''' handlers see that node updated while its children still hold the old index.
    ''' </summary>
    Public Sub ChangeNodeState(ByVal node As TreeNode, ByVal state As Integer)
        node.StateImageIndex = state
        If node.Level = 0 OrElse node.Level = 3 Then
            RaiseEvent e_NodeStateChanged(node)
        End If
        For Each child As TreeNode In node.Nodes
            ChangeNodeState(child, state)
        Next
    End Sub

    ''' <summary>
    ''' Unlike the integer overload, this leaves the given node's own Checked value untouched and
    ''' sets only its descendants, depth first.
    ''' </summary>
    Public Sub ChangeNodeState(ByVal node As TreeNode, ByVal state As Boolean)
        For Each child As TreeNode In node.Nodes
            child.Checked = state
            ChangeNodeState(child, state)
        Next
    End Sub

    Public Sub New()
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' Orders ranges by start index only. Ranges with the same start stay in no guaranteed order,
    ''' because List.Sort is not stable.
    ''' </summary>
    Private Function ComparerRange(ByVal char1 As CharacterRange, ByVal char2 As CharacterRange) As Integer
        Return char1.First.CompareTo(char2.First)
    End Function

    ''' <summary>
    ''' Number of ranges measured per MeasureCharacterRanges call. GDI+ rejects more than 32
    ''' measurable ranges in one StringFormat, so ranges are measured in batches of this size.
    ''' </summary>
    Private Const DrawRange As Integer = 10
    Protected Overrides Sub OnDrawNode(ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)
        If Not e.Node Is Nothing Then
            ' Nodes with zero height are skipped, but root nodes are drawn whatever their height.
            If e.Node.Bounds.Height <> 0 OrElse e.Node.Parent Is Nothing Then

                Dim ga As Graphics = e.Graphics
                Dim sText As String = e.Node.Text
                ' Both markers come from the translator, so the split points follow the strings it
                ' returns.
                Dim see As String = SmartTranslateForm.Ch.g_Translator.TranslateString("- see")
                Dim seeAlso As String = SmartTranslateForm.Ch.g_Translator.TranslateString(" see too ")
                ' Text before the first see-also marker gets search highlighting, and text after
                ' it is drawn plainly. With no marker, seeParts holds the whole text as one item.
                ' Empty node text gives zero parts, and nothing is drawn.
                Dim seeParts As String() = e.Node.Text.Split(New String() {seeAlso}, StringSplitOptions.RemoveEmptyEntries)
                If seeParts.Length <> 0 Then
                    ' The trailing suffix from the last '(' on is split off as version, which is
                    ' never highlighted. For example, 'Foo (2)' gives sText 'Foo ' and version
                    ' '(2)'.
                    Dim firstBracket As Integer = seeParts(0).LastIndexOf("("c)
                    Dim version As String = ""
                    If firstBracket > -1 Then
                        version = seeParts(0).Substring(firstBracket)
                        sText = seeParts(0).Substring(0, firstBracket)
                    End If


                    ' A node matches only when every search term is non-empty and occurs in sText,
                    ' ignoring case. An empty term array leaves isMatch True.
                    Dim isMatch As Boolean = True
                    For Each find As String In _SearchStringArray
                        If find = "" OrElse Not sText.ToLower().Contains(find.ToLower()) Then
                            isMatch = False
                            Exit For
                        End If
                    Next

                    ' The highlight fill is painted over the node bounds before any text, so every
                    ' later piece is drawn on top of it.
                    If e.Node.IsSelected Then
                        e.Graphics.FillRectangle(New SolidBrush(SystemColors.Highlight), e.Node.Bounds)
                    End If

                    ' Roots, and non-matching nodes with no see marker and no see-also part, are
                    ' drawn as whole text in a single call, and the method returns. Every other
                    ' node goes through piece-by-piece drawing below.
                    If e.Node.Parent Is Nothing OrElse ((Not isMatch) AndAlso Not sText.Contains(see) AndAlso seeParts.Length = 1) Then
                        Dim uFont As Font = Me.Font
                        If e.Node.Parent Is Nothing AndAlso e.Node.Nodes.Count > 0 Then
                            uFont = New Font(Me.Font, FontStyle.Bold)
                        End If

                        If e.Node.IsSelected Then
                            e.Graphics.DrawString(e.Node.Text, uFont, New Drawing.Pen(SystemColors.HighlightText).Brush, e.Node.Bounds.X, e.Node.Bounds.Y)
                        Else
                            e.Graphics.DrawString(e.Node.Text, uFont, New Drawing.Pen(Me.ForeColor).Brush, e.Node.Bounds.X, e.Node.Bounds.Y)
                        End If
                        ' Only the bold font created above is disposed, because Me.Font belongs to
                        ' the control.
                        If uFont IsNot Me.Font Then
                            uFont.Dispose()
                        End If
                        Return
                    End If

                    ' Offset into e.Node.Text where the current segment starts. Ranges are built
                    ' as offsets into the full node text, because MeasureCharacterRanges is given
                    ' e.Node.Text rather than the segment.
                    Dim counterStart As Integer = 0
                    Dim drawRect As New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
                    Dim seeArray As String() = sText.Split(New String() {see}, StringSplitOptions.RemoveEmptyEntries)

                    For k As Integer = 0 To seeArray.Length - 1
                        Dim seeItem As String = seeArray(k)

                        Dim rgSearch As New List(Of CharacterRange)
                        Dim rgNoSearch As New List(Of CharacterRange)
                        Dim printPartList As New List(Of String)
                        ' caut toate cuvintele cautate
                        For Each term As String In _SearchStringArray
                            ' caut seeItem pt 
                            Dim seInx As Integer = seeItem.ToLower().IndexOf(term.ToLower())
                            While seInx >= 0 AndAlso seInx + 1 < seeItem.Length
                                printPartList.Add(seeItem.Substring(seInx, term.Length))
                                seInx = seeItem.ToLower().IndexOf(term.ToLower(), seInx + 1)
                            End While
                        Next

                        Dim lsTerm As New List(Of String)
                        Dim lsTermToSort As New List(Of String)
                        ' Every occurrence of every term is recorded, overlapping ones included.
                        ' An empty term would match at index 0 forever, so for it the loop only
                        ' steps inx forward until it runs off the end.
                        For Each term As String In _SearchStringArray
                            Dim inx As Integer = seeItem.ToLower().IndexOf(term.ToLower())
                            ' cat timp gasesc cuvantul caut
                            While inx >= 0 AndAlso inx < seeItem.Length
                                If term.Length = 0 Then
                                    inx += 1
                                Else
                                    rgSearch.Add(New CharacterRange(counterStart + inx, term.Length))
                                    inx = seeItem.ToLower().IndexOf(term.ToLower(), inx + 1)
                                End If
                            End While
                        Next

                        rgSearch.Sort(New Comparison(Of CharacterRange)(AddressOf ComparerRange))
                        ' verific daca cuvintele nu mai sunt cumva intre ele
                        For i As Integer = 0 To rgSearch.Count - 1
                            Dim j As Integer = i + 1
                            ' Ranges that start inside range i are merged. A range lying wholly
                            ' inside i is removed, and one running past i's end is cut to start
                            ' where i ends. For example, in 'abcdef', 'bcd' (1,3) and 'cdef' (2,4)
                            ' become (1,3) and (4,2), so no letter is drawn twice.
                            While j < rgSearch.Count AndAlso rgSearch(j).First >= rgSearch(i).First AndAlso rgSearch(j).First < rgSearch(i).First + rgSearch(i).Length
                                ' if right word did not finish
                                If rgSearch(j).First + rgSearch(j).Length <= rgSearch(i).First + rgSearch(i).Length Then
                                    ' the range from the second 
                                    rgSearch.RemoveAt(j)
                                Else
                                    rgSearch(j) = New CharacterRange(rgSearch(i).First + rgSearch(i).Length, rgSearch(j).First + rgSearch(j).Length - rgSearch(i).First - rgSearch(i).Length)
                                    ' Later ranges may start inside word i too, so they are trimmed as well.
                                    j += 1
                                End If
                            End While
                        Next


                        For Each rg As CharacterRange In rgSearch
                            ' The text under each merged range is kept in the same order as
                            ' rgSearch, so the drawing loop can pair strings and ranges by index.
                            lsTermToSort.Add(e.Node.Text.Substring(rg.First, rg.Length))
                        Next

                        ' Walks the sorted ranges and records each gap before a match as plain
                        ' text, with cMaxText holding the end of the last match. For example,
                        ' segment 'hello world' with term 'wor' gives gap (0,6) 'hello ', match
                        ' (6,3) and tail (9,2) 'ld'.
                        Dim cMaxText As Integer = counterStart
                        For i As Integer = 0 To rgSearch.Count - 1
                            If rgSearch(i).First > cMaxText Then
                                rgNoSearch.Add(New CharacterRange(cMaxText, rgSearch(i).First - cMaxText))
                                lsTerm.Add(e.Node.Text.Substring(cMaxText, rgSearch(i).First - cMaxText))
                            End If
                            cMaxText = rgSearch(i).First + rgSearch(i).Length
                        Next

                        If cMaxText < seeItem.Length + counterStart Then
                            rgNoSearch.Add(New CharacterRange(cMaxText, seeItem.Length + counterStart - cMaxText))
                            lsTerm.Add(e.Node.Text.Substring(cMaxText, seeItem.Length + counterStart - cMaxText))
                        End If

                        ' Only the last see segment carries the version suffix, which is placed
                        ' right after it.
                        If k = seeArray.Length - 1 Then
                            lsTerm.Add(version)
                            rgNoSearch.Add(New CharacterRange(seeItem.Length + counterStart, version.Length))
                        End If

                        Dim objSF As StringFormat
                        Dim ctr As Integer

                        objSF = New StringFormat

                        ctr = 0
                        If isMatch Then
                            ' The batch loop runs Floor(Count/10) + 1 times. For 23 ranges the
                            ' batches hold 10, 10 and 3. For exactly 20 ranges the third batch is
                            ' empty and measures nothing.
                            For j As Integer = 0 To CInt(Math.Floor(rgSearch.Count / DrawRange))
                                objSF.SetMeasurableCharacterRanges(rgSearch.GetRange(j * DrawRange, CInt(IIf((j + 1) * DrawRange < rgSearch.Count, DrawRange, rgSearch.Count - j * DrawRange))).ToArray())
                                ' Measuring the full text with this batch's ranges returns one
                                ' Region per range, in range order, laid out inside drawRect.
                                Dim rg As Region() = e.Graphics.MeasureCharacterRanges(e.Node.Text, Me.Font, drawRect, objSF)
                                For Each item As Region In rg
                                    Dim rf As RectangleF = item.GetBounds(ga)
                                    ' A zero-size region means the range was not laid out visibly.
                                    ' The counter still advances, so lsTermToSort stays paired
                                    ' with its ranges.
                                    If rf.Width = 0 OrElse rf.Height = 0 Then
                                        ctr += 1
                                        Continue For
                                    End If
                                    e.Graphics.DrawString(lsTermToSort(ctr), Me.Font, System.Drawing.Brushes.Red, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                    ctr += 1
                                Next item
                            Next
                        End If

                        ' Set up string format object.
                        objSF = New StringFormat

                        ' For a non-matching node, the term pieces are drawn in the normal colour
                        ' too. Match ranges and their strings are appended to the plain lists in
                        ' the same order, so the two lists stay paired.
                        If isMatch = False Then
                            lsTerm.AddRange(lsTermToSort)
                            rgNoSearch.AddRange(rgSearch)
                        End If

                        ctr = 0
                        ' Plain pieces are drawn in batches the same way, in the highlight text
                        ' colour when the node is selected and otherwise in the control's fore
                        ' colour.
                        For j As Integer = 0 To CInt(Math.Floor(rgNoSearch.Count / DrawRange))
                            objSF.SetMeasurableCharacterRanges(rgNoSearch.GetRange(j * DrawRange, CInt(IIf((j + 1) * DrawRange < rgNoSearch.Count, DrawRange, rgNoSearch.Count - j * DrawRange))).ToArray())
                            Dim rg As Region() = e.Graphics.MeasureCharacterRanges(e.Node.Text, Me.Font, drawRect, objSF)
                            For Each item As Drawing.Region In rg
                                Dim rf As RectangleF = item.GetBounds(ga)
                                If rf.Width = 0 OrElse rf.Height = 0 Then
                                    ctr += 1
                                    Continue For
                                End If

                                If e.Node.IsSelected Then
                                    e.Graphics.DrawString(lsTerm(ctr), Me.Font, New Drawing.Pen(SystemColors.HighlightText).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                Else
                                    e.Graphics.DrawString(lsTerm(ctr), Me.Font, New Drawing.Pen(Me.ForeColor).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                End If
                                ctr += 1
                            Next
                        Next

                        ' Between segments, the see marker itself is drawn in gray just after the
                        ' segment, whether or not the node is selected.
                        If k <> seeArray.Length - 1 Then
                            Dim rgList As New List(Of CharacterRange)
                            rgList.Add(New CharacterRange(counterStart + seeItem.Length, see.Length))

                            Dim objSFPart As StringFormat
                            objSFPart = New StringFormat
                            objSFPart.SetMeasurableCharacterRanges(rgList.ToArray())


                            Dim rgPart As Region() = e.Graphics.MeasureCharacterRanges(e.Node.Text, Me.Font, drawRect, objSFPart)
                            For Each item As Drawing.Region In rgPart
                                Dim rf As RectangleF = item.GetBounds(ga)
                                If rf.Width = 0 OrElse rf.Height = 0 Then
                                    Continue For
                                End If
                                If e.Node.IsSelected Then
                                    e.Graphics.DrawString(see, Me.Font, New Drawing.Pen(Color.Gray).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                Else
                                    e.Graphics.DrawString(see, Me.Font, New Drawing.Pen(Color.Gray).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                End If
                            Next
                        End If

                        ' Moves past the segment and the marker that Split removed.
                        counterStart += seeItem.Length + see.Length
                    Next
                    ' The see-also part gets no search highlighting. Its marker is drawn in gray,
                    ' then the text after it is split at see markers, and each piece is drawn
                    ' plainly with gray see markers between pieces.
                    If seeParts.Length > 1 Then

                        Dim rgList As New List(Of CharacterRange)
                        rgList.Add(New CharacterRange(seeParts(0).Length, seeAlso.Length))

                        Dim objSFPart As StringFormat
                        objSFPart = New StringFormat
                        objSFPart.SetMeasurableCharacterRanges(rgList.ToArray())

                        Dim rgPart As Region() = e.Graphics.MeasureCharacterRanges(e.Node.Text, Me.Font, drawRect, objSFPart)
                        For Each item As Drawing.Region In rgPart
                            Dim rf As RectangleF = item.GetBounds(ga)
                            If rf.Width = 0 OrElse rf.Height = 0 Then
                                Continue For
                            End If
                            e.Graphics.DrawString(seeAlso, Me.Font, New Drawing.Pen(Color.Gray).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                        Next

                        ' Offsets are again into e.Node.Text, and the remainder is everything
                        ' after the first see-also marker, with no version split off.
                        counterStart = seeParts(0).Length + seeAlso.Length
                        seeArray = e.Node.Text.Substring(counterStart).Split(New String() {see}, StringSplitOptions.RemoveEmptyEntries)

                        For k As Integer = 0 To seeArray.Length - 1
                            Dim seeItem As String = seeArray(k)

                            ' Set up ranges and strings to measure.
                            Dim rgSeeAlso As New CharacterRange(counterStart, seeItem.Length)

                            ' Set up string format object.
                            Dim objSFSeeAlso As New StringFormat

                            Dim ctr1 As Integer = 0

                            ' Set up string format object.
                            objSFSeeAlso = New StringFormat

                            ' Set measurable ranges.
                            objSFSeeAlso.SetMeasurableCharacterRanges(New CharacterRange() {rgSeeAlso})

                            ' Only one range is measured, so the region array holds at most one
                            ' entry, covering the whole piece.
                            Dim rg As Region() = e.Graphics.MeasureCharacterRanges(e.Node.Text, Me.Font, drawRect, objSFSeeAlso)
                            ctr1 = 0
                            For Each item As Drawing.Region In rg
                                Dim rf As RectangleF = item.GetBounds(ga)
                                If rf.Width = 0 OrElse rf.Height = 0 Then
                                    ctr1 += 1
                                    Continue For
                                End If

                                If e.Node.IsSelected Then
                                    e.Graphics.DrawString(seeItem, Me.Font, New Drawing.Pen(SystemColors.HighlightText).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                Else
                                    e.Graphics.DrawString(seeItem, Me.Font, New Drawing.Pen(Me.ForeColor).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                End If
                                ctr1 += 1
                            Next

                            If k <> seeArray.Length - 1 Then
                                Dim rgList1 As New List(Of CharacterRange)
                                rgList1.Add(New CharacterRange(counterStart + seeItem.Length, see.Length))

                                Dim objSFPart1 As StringFormat
                                objSFPart1 = New StringFormat
                                objSFPart1.SetMeasurableCharacterRanges(rgList1.ToArray())


                                Dim rgPart1 As Region() = e.Graphics.MeasureCharacterRanges(e.Node.Text, Me.Font, drawRect, objSFPart1)
                                For Each item As Drawing.Region In rgPart1
                                    Dim rf As RectangleF = item.GetBounds(ga)
                                    If rf.Width = 0 OrElse rf.Height = 0 Then
                                        Continue For
                                    End If
                                    If e.Node.IsSelected Then
                                        e.Graphics.DrawString(see, Me.Font, New Drawing.Pen(Color.Gray).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                    Else
                                        e.Graphics.DrawString(see, Me.Font, New Drawing.Pen(Color.Gray).Brush, Rectangle.Round(rf).X, Rectangle.Round(rf).Y)
                                    End If
                                Next
                            End If

                            counterStart += seeItem.Length + see.Length
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        Dim i As Integer = 0
        ' IntPtr.ToInt32 throws OverflowException when the value does not fit in 32 bits, which
        ' can happen in a 64-bit process. In that case i stays 0, and only the wheel case can
        ' invalidate.
        Try
            i = m.WParam.ToInt32()
        Catch ex As Exception

        End Try

        ' For the scroll messages WParam is SB_ENDSCROLL once scrolling finishes; a wheel message
        ' scrolls at once. The whole control is then invalidated so the owner-drawn pieces are
        ' drawn again at their new places.
        If i = SB_ENDSCROLL OrElse m.Msg = WM_MOUSEWHEEL Then
            Select Case m.Msg
                Case WM_HSCROLL
                    Me.Invalidate()

                Case WM_VSCROLL
                    Me.Invalidate()

                Case WM_MOUSEWHEEL
                    Me.Invalidate()
            End Select
        End If
        ' The base handler always runs, so scrolling itself is unchanged and only an extra repaint
        ' is queued.
        MyBase.DefWndProc(m)
    End Sub

    Public Property Prop_SearchWord() As String
        Get
            Return m_SearchWord
        End Get
        Set(ByVal Value As String)
            m_SearchWord = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns a negative value when s1 is longer. For 'abc' and 'a' it returns 1.CompareTo(3) =
    ''' -1, so 'abc' sorts first.
    ''' </summary>
    Private Function CompareByLengthDescending(ByVal s1 As String, ByVal s2 As String) As Integer
        Return s2.Length.CompareTo(s1.Length)
    End Function


    Public Property Prop_SearchArray() As String()
        Get
            Return _SearchStringArray
        End Get
        Set(ByVal Value As String())
            ' Stores the caller's array reference itself and then sorts it in place, longest
            ' first, so the caller sees its own array reordered. A Nothing value makes Array.Sort
            ' throw.
            _SearchStringArray = Value
            Array.Sort(_SearchStringArray, New Comparison(Of String)(AddressOf CompareByLengthDescending))
        End Set
    End Property
End Class
