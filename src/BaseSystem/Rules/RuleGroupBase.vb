' Defines the common base for rule groups and the collection that holds them inside a ruleset. A
' group carries its name, sequence and flags, plus a lazily created RuleCollection. It computes an
' integer Key from its runtime type, and that Key drives hashing, equality and ToString. The
' collection keys groups by Name and sums their Keys into the value LabourRulesetBase appends to
' its CacheKey. Each group's Parent link, which is not written to XML, lets FindByLevel pick out
' the groups belonging to a ruleset at a given level.
Imports Brinofen.BusinessObjects.Labour
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Linq
Imports System.Reflection


Namespace BaseSystem.Rules

    <Serializable()> _
    Public MustInherit Class RuleGroupBase
        Inherits ValidatableEntityBase
        Implements ILabourRuleGroup

        ''' <summary>
        ''' Lazily computed Key, kept once worked out.
        ''' </summary>
        Private _cacheKey As Integer?
        Private _name As String
        Private _sequence As Integer
        Private _isOverride As Boolean
        Private _isClient As Boolean
        Private _isStore As Boolean
        Private _isHeadOffice As Boolean
        ''' <summary>
        ''' Back reference to the owning ruleset; the ruleset sets it after deserialising its
        ''' groups.
        ''' </summary>
        Private _parent As ILabourRuleset
        Private _validationDirective As ValidationDirectiveCollection = New ValidationDirectiveCollection

        Public Sub New()
        End Sub

        Public Sub New(parent As ILabourRuleset)
            Me.Parent = parent
        End Sub

        ''' <summary>
        ''' init function for this base class - called from derived class constructors
        ''' </summary>
        ''' <param name="dictionary"></param>
        Protected Sub InitFromDictionary(ByVal dictionary As IDictionary)
            ' Missing entries fall back to Nothing for Name, 999 for Sequence and False for
            ' IsOverride; IsClient, IsStore and IsHeadOffice are not read here.
            Name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", Nothing)
            Sequence = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sequence", 999)
            IsOverride = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsOverride", False)
        End Sub


#Region "Properties"

        ''' <summary>
        ''' Left out of XML, so groups coming back from serialisation have no parent until the owner
        ''' assigns one.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property Parent As ILabourRuleset
            Get
                Return _parent
            End Get
            Set(ByVal value As ILabourRuleset)
                _parent = value
            End Set
        End Property

        Public Property Name As String Implements ILabourRuleGroup.Name
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public Property Sequence As Integer Implements ILabourRuleGroup.Sequence
            Get
                Return _sequence
            End Get
            Set(ByVal value As Integer)
                _sequence = value
            End Set
        End Property

        Public Property IsOverride As Boolean Implements ILabourRuleGroup.IsOverride
            Get
                Return _isOverride
            End Get
            Set(ByVal value As Boolean)
                _isOverride = value
            End Set
        End Property

        Public Property IsClient As Boolean Implements ILabourRuleGroup.IsClient
            Get
                Return _isClient
            End Get
            Set(ByVal value As Boolean)
                _isClient = value
            End Set
        End Property

        Public Property IsStore As Boolean Implements ILabourRuleGroup.IsStore
            Get
                Return _isStore
            End Get
            Set(ByVal value As Boolean)
                _isStore = value
            End Set
        End Property

        Public Property IsHeadOffice As Boolean Implements ILabourRuleGroup.IsHeadOffice
            Get
                Return _isHeadOffice
            End Get
            Set(ByVal value As Boolean)
                _isHeadOffice = value
            End Set
        End Property

        Private _rules As RuleCollection
        Public Property Rules As RuleCollection

            Get
                ' Created on first read and again after being set to Nothing, so the getter never
                ' returns Nothing.
                If _rules Is Nothing Then
                    _rules = New RuleCollection
                End If
                Return _rules
            End Get

            Set(value As RuleCollection)
                _rules = value
            End Set
        End Property

        Public Overridable Sub AddDefaultPolicy()
            ' do nothing in the base implementation; must be overridden by the derived class but Overridable is 
            ' more convenient so we can skip rule group types that has nothing in AddDefaultPolicy
        End Sub

        Public ReadOnly Property Key As Integer

            Get
                ' Key is the sum of the character codes of the runtime type's full name plus those
                ' of the first property name reflection returns. A type named "Ab" whose first
                ' property is "X" gives 65 + 98 + 88 = 251. The Key depends only on the type, so
                ' every instance of one class shares it.
                If _cacheKey Is Nothing Then
                    _cacheKey = 0
                    Dim fullName As String = MyBase.GetType.FullName
                    For i As Integer = 0 To fullName.Length - 1
                        _cacheKey += Asc(fullName.Chars(i))
                    Next
                    Dim firstProperty As PropertyInfo = MyBase.GetType.GetProperties.First
                    For i As Integer = 0 To firstProperty.Name.Length - 1
                        _cacheKey += Asc(firstProperty.Name.Chars(i))
                    Next

                End If
                Return CInt(_cacheKey)
            End Get
        End Property

#End Region

#Region "Operators"

        ''' <summary>
        ''' Two groups are equal here when they have the same runtime type, whatever their names or
        ''' rules; both Nothing counts as equal.
        ''' </summary>
        Public Shared Shadows Operator =(a As RuleGroupBase, b As RuleGroupBase) As Boolean
            If ReferenceEquals(a, Nothing) Then
                Return ReferenceEquals(b, Nothing)
            End If

            If ReferenceEquals(b, Nothing) Then
                Return False
            End If
            If a.GetType Is b.GetType Then
                Return True
            End If
            Return False
        End Operator

        Public Shared Shadows Operator <>(a As RuleGroupBase, b As RuleGroupBase) As Boolean
            Return Not (a = b)
        End Operator

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Hash and Equals both rest on the type-derived Key, so Equals treats any object with the
        ''' same hash code as equal, even one of a different class.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return Key
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then Return False
            Return GetHashCode() = obj.GetHashCode
        End Function

        Public Overrides Function ToString() As String
            Return Key.ToString
        End Function
#End Region

    End Class

    <Serializable()> _
    Public Class RuleGroupCollection
        Inherits Brinofen.Common.Collections.KeyedCollection(Of String, RuleGroupBase)

        Private _parent As ILabourRuleset

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Groups are keyed by Name, so names act as the lookup key within one collection.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(item As RuleGroupBase) As String
            Return item.Name
        End Function

        ''' <summary>
        ''' Sum of the members' Keys; order does not matter, so the same set of group types gives
        ''' the same value.
        ''' </summary>
        Public ReadOnly Property Key As Integer
            Get
                Dim count As Integer
                For Each rg As RuleGroupBase In Me
                    count += rg.Key
                Next

                Return count
            End Get
        End Property

        ''' <summary>
        ''' Returns a filtered collection that only contains rule groups that match the requested level.
        ''' </summary>
        ''' <param name="level">
        ''' The level to which to match
        ''' </param>
        ''' <returns>
        ''' The requested filtered collection.
        ''' </returns>
        ''' <remarks>
        ''' Used primarily for saving configurations to the database.
        ''' </remarks>
        Public Function FindByLevel(ByVal level As RulesetLevel) As RuleGroupCollection
            ' Groups with no Parent are left out, so freshly deserialised groups that have not
            ' been given a parent never match.
            Dim filteredCollection As IEnumerable(Of RuleGroupBase) = _
                Me.Where(Function(rg) rg.Parent IsNot Nothing AndAlso _
                             rg.Parent.Level = level)

            Dim newCollection As RuleGroupCollection = New RuleGroupCollection
            newCollection.AddRange(filteredCollection)

            Return newCollection
        End Function

        ''' <summary>
        ''' Returns the first occurrence of a specific type from the collection, or null if none found.
        ''' </summary>
        ''' <param name="type">
        ''' The requested type
        ''' </param>
        ''' <returns>
        ''' The first occurrence of the requested type from the collection, or null if none found
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Public Function FindByType(type As Type) As RuleGroupBase
            For Each rg As RuleGroupBase In Me
                ' Exact type match; a subclass of type is not returned.
                If rg.GetType Is type Then
                    Return rg
                End If
            Next

            Return Nothing
        End Function

        Public Function FindByType(Of T As {RuleGroupBase, New})() As T


            For Each rg As RuleGroupBase In Me
                ' Unlike the overload above, TypeOf also matches subclasses of T.
                If TypeOf rg Is T Then
                    Return DirectCast(rg, T)
                End If
            Next

            Return Nothing

        End Function

        Public Sub UpdateItem(key As String, newValue As RuleGroupBase)
            ' The replacement takes the old group's Parent and its position: the index is found
            ' before removal, so Insert puts the new group back in the same slot.
            newValue.Parent = MyBase.Item(key).Parent
            Dim index As Integer = IndexOf(MyBase.Item(key))
            MyBase.Remove(key)
            MyBase.Insert(index, newValue)
        End Sub


    End Class

End Namespace
