' Models a tree of geographic levels in which each node holds an id, a parent id, a multi-language
' name and a dictionary of child nodes, all declared in the abstract GeoInfo base. Country, Marz,
' Town, Community, District and Street each expose that one child dictionary under the name of the
' next level down, and House exposes none. Every node of every subclass reads the one Shared
' language, through ToString, CurrentText and CompareSort, so changing it changes what all nodes
' display and how they sort. The language should be set through InitializeLanguage or Language
' before nodes are shown.
Option Strict On

Imports SmartTranslateForm
Imports SmartTranslateForm.En_InterfaceLanguages
Imports DataStructuresCS.MultiLanguageText

#Region " GeoInfo Class Definition "

''' <summary>
''' This class defines the interface of geographical level and allows working with them
''' </summary>
Public MustInherit Class GeoInfo
    Implements IComparable

#Region " Variables "

    ''' <summary>
    ''' Assigned only by the subclass constructors and exposed read-only through ID, so a node's id
    ''' cannot change after construction.
    ''' </summary>
    Protected m_id As Integer
    ''' <summary>
    ''' No subclass constructor leaves this Nothing, because a Nothing argument is replaced with a
    ''' new MultiLanguageText. ToString, Text, CurrentText and both comparisons dereference it
    ''' without a check.
    ''' </summary>
    Protected m_text As DataStructuresCS.MultiLanguageText
    ''' <summary>
    ''' Stays 0 unless the three-argument constructor or the Parent_ID setter supplies a value.
    ''' </summary>
    Protected m_parent_id As Integer
    ''' <summary>
    ''' The field initializer gives every instance its own empty dictionary. The subclass properties
    ''' return this same reference, so adding through Country.Marz, for example, fills this node's
    ''' children. Nothing checks that the keys match the children's IDs or that children belong to
    ''' the expected level.
    ''' </summary>
    Protected m_children As New System.Collections.Generic.Dictionary(Of Integer, GeoInfo)
    ''' <summary>
    ''' Shared across all GeoInfo subclasses, so a single assignment affects every node. Until it is
    ''' assigned it holds the enum's zero value.
    ''' </summary>
    Protected Shared m_language As SmartTranslateForm.En_InterfaceLanguages

#End Region

#Region " Shared Initialization, ToString "

    ''' <summary>
    ''' Overwrites any value set earlier through Language.
    ''' </summary>
    Public Shared Sub InitializeLanguage()
        m_language = ARM
    End Sub

    ''' <summary>
    ''' List controls that display items via ToString show the name in the shared language, and the
    ''' result changes as soon as Language is reassigned.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return m_text.Prop_Text(m_language)
    End Function

#End Region

#Region " Properties "

    Public ReadOnly Property ID() As Integer
        Get
            Return Me.m_id
        End Get
    End Property

    ''' <summary>
    ''' Each instance gets its own empty list, which is separate from ID and from the child
    ''' dictionary.
    ''' </summary>
    Public Property IDs() As System.Collections.Generic.List(Of Integer) = New System.Collections.Generic.List(Of Integer)

    Public Property Parent_ID() As Integer
        Get
            Return m_parent_id
        End Get
        Set(ByVal Value As Integer)
            m_parent_id = Value
        End Set
    End Property

    ''' <summary>
    ''' As the Default property, node(lang) returns the name in an explicit language and ignores the
    ''' shared setting.
    ''' </summary>
    Default Public ReadOnly Property Text(ByVal currentLanguage As En_InterfaceLanguages) As String
        Get
            Return m_text.Prop_Text(currentLanguage)
        End Get
    End Property

    <System.Reflection.Obfuscation(Feature:="renaming")> _
    Public ReadOnly Property CurrentText() As String
        Get
            ' Same value as ToString.
            Return m_text.Prop_Text(m_language)
        End Get
    End Property

    Public Shared Property Language() As En_InterfaceLanguages
        Get
            Return m_language
        End Get
        Set(ByVal Value As En_InterfaceLanguages)
            m_language = Value
        End Set
    End Property

#End Region

#Region " IComparable Members "

    ''' <summary>
    ''' Delegates to MultiLanguageText.CompareTo and does not pass the shared language. DirectCast
    ''' throws InvalidCastException for a non-GeoInfo argument. A Nothing argument causes a
    ''' NullReferenceException when its m_text is read.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Return m_text.CompareTo(DirectCast(obj, GeoInfo).m_text)
    End Function

    ''' <summary>
    ''' Has the Comparison(Of GeoInfo) shape, so it can be passed to List.Sort with AddressOf. It
    ''' compares the Prop_Sort values for the shared language, so sort order follows Language.
    ''' Neither argument may be Nothing.
    ''' </summary>
    Public Shared Function CompareSort(ByVal x As Jalmeno.GeoInfo, ByVal y As Jalmeno.GeoInfo) As Integer
        Return (x.m_text.Prop_Sort(m_language)).CompareTo(y.m_text.Prop_Sort(m_language))
    End Function

#End Region

End Class

#End Region

#Region " Country class implementation "

''' <summary>
''' Subclass - represents a geographical level - Country [Root]
''' </summary>
Public Class Country
    Inherits GeoInfo

#Region " Variables "

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Produces id 0 and parent 0, with a name built from that id.
    ''' </summary>
    Public Sub New()
        m_id = 0
        m_parent_id = 0
        m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
    End Sub
    ''' <summary>
    ''' The parent is reset to 0 here. A Nothing text is replaced so that m_text is never Nothing.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        m_id = id
        m_parent_id = 0
        If (Not text Is Nothing) Then
            m_text = text
        Else
            m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
        End If
    End Sub
    ''' <summary>
    ''' Chains first, because the two-argument constructor sets the parent to 0. Assigning the
    ''' parent after the chained call is what keeps the caller's value.
    ''' </summary>
    Public Sub New(ByVal parent_id As Integer, ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        Me.New(id, text)
        m_parent_id = parent_id
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Gets or replaces the inherited child dictionary. Assigning a new dictionary drops the old
    ''' children from this node, and assigning Nothing makes later reads return Nothing.
    ''' </summary>
    Public Property Marz() As System.Collections.Generic.Dictionary(Of Integer, GeoInfo)
        Get
            Return m_children
        End Get
        Set(ByVal Value As System.Collections.Generic.Dictionary(Of Integer, GeoInfo))
            m_children = Value
        End Set
    End Property

#End Region

End Class

#End Region

#Region " Marz class definition "

''' <summary>
''' Subclass - represents a geographical level - Marzes
''' </summary>
Public Class Marz
    Inherits GeoInfo

#Region " Variables "

#End Region

#Region " Constructor "

    Public Sub New()
        m_id = 0
        m_parent_id = 0
        m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
    End Sub
    ''' <summary>
    ''' Same null handling as Country: a Nothing text gets a new MultiLanguageText built from the
    ''' id.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        m_id = id
        m_parent_id = 0
        If (Not text Is Nothing) Then
            m_text = text
        Else
            m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
        End If
    End Sub
    ''' <summary>
    ''' The parent is assigned after the chained call, which would otherwise leave it at 0.
    ''' </summary>
    Public Sub New(ByVal parent_id As Integer, ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        Me.New(id, text)
        m_parent_id = parent_id
    End Sub

#End Region

#Region " Public properties "

    ''' <summary>
    ''' Returns the inherited child dictionary itself, so callers add children to this node
    ''' directly.
    ''' </summary>
    Public Property Town() As System.Collections.Generic.Dictionary(Of Integer, GeoInfo)
        Get
            Return m_children
        End Get
        Set(ByVal Value As System.Collections.Generic.Dictionary(Of Integer, GeoInfo))
            m_children = Value
        End Set
    End Property

#End Region

End Class

#End Region

#Region " Town class implementation "

''' <summary>
''' Subclass - represents a geographical level - Towns
''' </summary>
Public Class Town
    Inherits GeoInfo

#Region " Variables "

#End Region

#Region " Constructor "

    Public Sub New()
        m_id = 0
        m_parent_id = 0
        m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
    End Sub
    Public Sub New(ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        m_id = id
        m_parent_id = 0
        If (Not text Is Nothing) Then
            m_text = text
        Else
            m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
        End If
    End Sub
    ''' <summary>
    ''' The chained constructor zeroes the parent before it is set here.
    ''' </summary>
    Public Sub New(ByVal parent_id As Integer, ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        Me.New(id, text)
        m_parent_id = parent_id
    End Sub

#End Region

#Region " Public properties "

    ''' <summary>
    ''' Same shared child dictionary as the other levels, exposed under the next level's name.
    ''' </summary>
    Public Property Community() As System.Collections.Generic.Dictionary(Of Integer, GeoInfo)
        Get
            Return m_children
        End Get
        Set(ByVal Value As System.Collections.Generic.Dictionary(Of Integer, GeoInfo))
            m_children = Value
        End Set
    End Property

#End Region

End Class

#End Region

#Region " Community class implementation "

''' <summary>
''' Subclass - represents a geographical level - Communities
''' </summary>
Public Class Community
    Inherits GeoInfo

#Region " Variables "

#End Region

#Region " Constructor "

    Public Sub New()
        m_id = 0
        m_parent_id = 0
        m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
    End Sub
    Public Sub New(ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        m_id = id
        m_parent_id = 0
        If (Not text Is Nothing) Then
            m_text = text
        Else
            m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
        End If
    End Sub
    Public Sub New(ByVal parent_id As Integer, ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        Me.New(id, text)
        m_parent_id = parent_id
    End Sub

#End Region

#Region " Public properties "

    ''' <summary>
    ''' Gets or replaces the inherited child dictionary.
    ''' </summary>
    Public Property District() As System.Collections.Generic.Dictionary(Of Integer, GeoInfo)
        Get
            Return m_children
        End Get
        Set(ByVal Value As System.Collections.Generic.Dictionary(Of Integer, GeoInfo))
            m_children = Value
        End Set
    End Property

#End Region

End Class

#End Region

#Region " District class implementation "

''' <summary>
''' Subclass - represents a geographical level - Districts
''' </summary>
Public Class District
    Inherits GeoInfo

#Region " Variables "

#End Region

#Region " Constructor "

    Public Sub New()
        m_id = 0
        m_parent_id = 0
        m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
    End Sub
    Public Sub New(ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        m_id = id
        m_parent_id = 0
        If (Not text Is Nothing) Then
            m_text = text
        Else
            m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
        End If
    End Sub
    Public Sub New(ByVal parent_id As Integer, ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        Me.New(id, text)
        m_parent_id = parent_id
    End Sub

#End Region

#Region " Public properties "

    ''' <summary>
    ''' Same reference semantics as the other level properties.
    ''' </summary>
    Public Property Street() As System.Collections.Generic.Dictionary(Of Integer, GeoInfo)
        Get
            Return m_children
        End Get
        Set(ByVal Value As System.Collections.Generic.Dictionary(Of Integer, GeoInfo))
            m_children = Value
        End Set
    End Property

#End Region

End Class

#End Region

#Region " Street class implementation "

''' <summary>
''' Subclass - represents a geographical level - Streets
''' </summary>
Public Class Street
    Inherits GeoInfo

#Region " Variables "

#End Region

#Region " Constructor "

    Public Sub New()
        m_id = 0
        m_parent_id = 0
        m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
    End Sub
    Public Sub New(ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        m_id = id
        m_parent_id = 0
        If (Not text Is Nothing) Then
            m_text = text
        Else
            m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
        End If
    End Sub
    Public Sub New(ByVal parent_id As Integer, ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        Me.New(id, text)
        m_parent_id = parent_id
    End Sub

#End Region

#Region " Public properties "

    ''' <summary>
    ''' The lowest level that exposes children.
    ''' </summary>
    Public Property House() As System.Collections.Generic.Dictionary(Of Integer, GeoInfo)
        Get
            Return m_children
        End Get
        Set(ByVal Value As System.Collections.Generic.Dictionary(Of Integer, GeoInfo))
            m_children = Value
        End Set
    End Property

#End Region

End Class

#End Region

#Region " House class implementation "

''' <summary>
''' Subclass - represents a geographical level - Houses
''' </summary>
Public Class House
    Inherits GeoInfo

#Region " Variables "

#End Region

#Region " Constructor "

    ''' <summary>
    ''' House declares no child property, but it still owns the inherited m_children dictionary,
    ''' reachable only through code inside GeoInfo's hierarchy.
    ''' </summary>
    Public Sub New()
        m_id = 0
        m_parent_id = 0
        m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
    End Sub
    Public Sub New(ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        m_id = id
        m_parent_id = 0
        If (Not text Is Nothing) Then
            m_text = text
        Else
            m_text = New DataStructuresCS.MultiLanguageText(m_id, True)
        End If
    End Sub
    Public Sub New(ByVal parent_id As Integer, ByVal id As Integer, ByVal text As DataStructuresCS.MultiLanguageText)
        Me.New(id, text)
        m_parent_id = parent_id
    End Sub

#End Region

End Class

#End Region
