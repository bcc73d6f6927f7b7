' Pairs a street id with its new and old multi-language names and shows both in the language
' currently set on MultiLanguageText. DisplayName and Browsable attributes control how the members
' appear in components that read them through TypeDescriptor, such as property grids and bound
' grids. Instances sort by old name.
Imports System.Reflection
Imports System.ComponentModel

<Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class StreetRenaming
    Implements IComparable

    Private m_id As Integer
    Private m_name As DataStructuresCS.MultiLanguageText
    Private m_oldname As DataStructuresCS.MultiLanguageText

    Public Sub New(ByVal id As Integer, ByVal name As DataStructuresCS.MultiLanguageText, ByVal oldName As DataStructuresCS.MultiLanguageText)
        ' Requiring both names up front means the Name and OldName getters never dereference
        ' Nothing. A single message is used whichever name is missing.
        If (name Is Nothing OrElse oldName Is Nothing) Then
            Throw New ArgumentNullException("Street name is Nothing")
        End If
        m_id = id
        m_name = name
        m_oldname = oldName
    End Sub

    ''' <summary>
    ''' Browsable(False) hides the id from components that honor BrowsableAttribute, while code can
    ''' still read it.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ID() As Integer
        Get
            Return m_id
        End Get
    End Property

    <DisplayName("Old street name")> _
    Public ReadOnly Property OldName() As String
        Get
            ' The language comes from MultiLanguageText's own shared setting, not from
            ' GeoInfo.Language, so the two can differ.
            Return m_oldname.Prop_Text(DataStructuresCS.MultiLanguageText.Prop_CurrentLanguage)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property OldNameMultiText() As DataStructuresCS.MultiLanguageText
        Get
            Return m_oldname
        End Get
    End Property

    <DisplayName("New street name")> _
    Public ReadOnly Property Name() As String
        Get
            Return m_name.Prop_Text(DataStructuresCS.MultiLanguageText.Prop_CurrentLanguage)
        End Get
    End Property

    ''' <summary>
    ''' Gives access to the full MultiLanguageText when a language other than the current one is
    ''' needed.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property NameMultiText() As DataStructuresCS.MultiLanguageText
        Get
            Return m_name
        End Get
    End Property

#Region " IComparable Members "

    ''' <summary>
    ''' Only the old names are compared. Nothing or a different type throws ArgumentException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If (TypeOf obj Is StreetRenaming) Then
            Dim para As StreetRenaming = obj
            Return m_oldname.CompareTo(para.m_oldname)
        Else
            Throw New ArgumentException("Object is not a StreetRenaming")
        End If
    End Function

#End Region

End Class
