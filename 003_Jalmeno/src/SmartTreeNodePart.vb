' Stores one colored run of a tree node's label: its character range, its text and its color.
' Parts order by the start of their range, and when two parts start at the same position the
' longer range comes first.
Imports System.Drawing

''' <summary>
''' This class is used to store information about the current part of the node
''' </summary>
Public Class SmartTreeNodePart
    Implements IComparable

#Region " Variables "

    ''' <summary>
    ''' No property exposes this field. It is used only by CompareTo for ordering.
    ''' </summary>
    Private m_range As CharacterRange
    Private m_text As String
    Private m_text_color As Color

#End Region

#Region " Constructor "

    Public Sub New(ByVal i_range As CharacterRange, ByVal i_text As String, ByVal i_color As Color)
        m_range = i_range
        m_text = i_text
        m_text_color = i_color
    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property Text() As String
        Get
            Return m_text
        End Get
    End Property

    Public ReadOnly Property Color() As Color
        Get
            Return m_text_color
        End Get
    End Property

#End Region

#Region " IComparable Implementation "

    ''' <summary>
    ''' Example with Me at First 2, Length 5 and other at First 2, Length 3: the starts tie, so
    ''' 3.CompareTo(5) = -1 and Me sorts before other. Nothing or any other type throws
    ''' ArgumentException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If (TypeOf obj Is SmartTreeNodePart) Then
            ' The TypeOf test above guarantees that this implicit conversion from Object succeeds.
            Dim other As SmartTreeNodePart = obj
            Dim x1 As Integer = Me.m_range.First.CompareTo(other.m_range.First)
            If (x1 <> 0) Then
                Return x1
            Else
                Return other.m_range.Length.CompareTo(Me.m_range.Length)
            End If
        Else
            Throw New ArgumentException("object is not a SmartTreeNodePart")
        End If
    End Function

#End Region

End Class
