' Holds one customer survey record as an EntityBase subclass: identifiers, store-visit and survey
' times, a recommendation flag, comments, six integer answers and contact details. An instance is
' filled from a full argument list, from the current row of an IDataReader, from an IDictionary,
' or from another instance; Empty hands out one shared instance with minimum-value placeholders.
' Each property setter stores a value only when it differs, then discards the cached Items
' dictionary and calls OnPropertyChanged, so Items is rebuilt lazily from the fields on its next
' read. PropertyInformation names the same sixteen properties in the same order as Items, and
' ReaderPropertyInformation returns that set for building data readers over lists of surveys.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Diagnostics
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace ZallaNor
'------------------------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Represents a <see cref="Brinofen.Common.Domain.EntityBase">EntityBase</see> parent class for <see cref="Brinofen.BusinessObjects.ZallaNor.CustomerSurveyList">CustomerSurveyList</see>.
    ''' </summary>
    ''' <remarks>
    ''' This Business Object is automatically generated and should only be modified when necessary.
    ''' </remarks>
    <Serializable()> _
    Public Class CustomerSurvey
        Inherits EntityBase
#Region " Properties "
        ''' <summary>
        ''' Property for SurveyID
        ''' </summary>
        ''' <value>Type is <see cref="System.Int64">Int64</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _surveyID As Int64
        Public Overridable Property SurveyID() As Int64
            Get
                Return _surveyID
            End Get
            Set(ByVal value As Int64)
                ' Assigning the value already held does nothing: the cache is kept and no
                ' notification is raised. For example, setting SurveyID to 42 when it is already
                ' 42 skips the whole block.
                If Not _surveyID.Equals(value) Then
                    _surveyID = value
                    ' Dropping the cached dictionary forces Items to rebuild from the fields on
                    ' its next read; without this, Items would keep returning the old value after
                    ' the change.
                    _items = Nothing
                    OnPropertyChanged("SurveyID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for EntityID
        ''' </summary>
        ''' <value>Type is <see cref="System.Int64">Int64</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Int64
        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                If Not _entityID.Equals(value) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for StoreVisitTime
        ''' </summary>
        ''' <value>Type is <see cref="System.DateTime">DateTime</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeVisitTime As DateTime
        Public Overridable Property StoreVisitTime() As DateTime
            Get
                Return _storeVisitTime
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so a new value that differs only in its
                ' Kind counts as unchanged and is not stored.
                If Not _storeVisitTime.Equals(value) Then
                    _storeVisitTime = value
                    _items = Nothing
                    OnPropertyChanged("StoreVisitTime")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for DestinationType
        ''' </summary>
        ''' <value>Type is <see cref="System.String">String</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _destinationType As String
        Public Overridable Property DestinationType() As String
            Get
                Return _destinationType
            End Get
            Set(ByVal value As String)
                ' Three cases count as a change: Nothing to text, text to different text, and text
                ' to Nothing. OrElse evaluates left to right and stops at the first true clause,
                ' so the second clause's Equals call is never reached while the field is Nothing.
                ' String.Equals is ordinal and case-sensitive, so "Drive" to "drive" is a change,
                ' and String.Empty to Nothing is also a change.
                If (_destinationType Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _destinationType.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _destinationType IsNot Nothing) Then
                    _destinationType = value
                    _items = Nothing
                    OnPropertyChanged("DestinationType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for SurveyTime
        ''' </summary>
        ''' <value>Type is <see cref="System.DateTime">DateTime</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _surveyTime As DateTime
        Public Overridable Property SurveyTime() As DateTime
            Get
                Return _surveyTime
            End Get
            Set(ByVal value As DateTime)
                If Not _surveyTime.Equals(value) Then
                    _surveyTime = value
                    _items = Nothing
                    OnPropertyChanged("SurveyTime")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for Recommended
        ''' </summary>
        ''' <value>Type is <see cref="System.Boolean">Boolean</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _recommended As Nullable(Of Boolean)
        Public Overridable Property Recommended() As Nullable(Of Boolean)
            Get
                Return _recommended
            End Get
            Set(ByVal value As Nullable(Of Boolean))
                ' Same three cases as the string setters, applied to a nullable: no value to a
                ' value, a value to no value, and one value to a different value. The Value
                ' property is read only in the last clause, after both sides are known to hold
                ' values. Nothing to Nothing, or True to True, leaves the field and the cache
                ' alone.
                If _recommended Is Nothing AndAlso value IsNot Nothing Or _
                   Not _recommended Is Nothing AndAlso value Is Nothing OrElse _
                   Not _recommended Is Nothing AndAlso value IsNot Nothing AndAlso Not _recommended.Value.Equals(value.Value) Then
                    _recommended = value
                    _items = Nothing
                    OnPropertyChanged("Recommended")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for Comments
        ''' </summary>
        ''' <value>Type is <see cref="System.String">String</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _comments As String
        Public Overridable Property Comments() As String
            Get
                Return _comments
            End Get
            Set(ByVal value As String)
                ' Follows the same Nothing-safe, case-sensitive comparison as DestinationType.
                If (_comments Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _comments.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _comments IsNot Nothing) Then
                    _comments = value
                    _items = Nothing
                    OnPropertyChanged("Comments")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for Answer1
        ''' </summary>
        ''' <value>Type is <see cref="System.Int32">Int32</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _answer1 As Int32
        ''' <summary>
        ''' The reader constructor, the dictionary constructor and Empty all pass Int32.MinValue for
        ''' Answer1 through Answer6, so code reading answers should not treat that value as a real
        ''' score.
        ''' </summary>
        Public Overridable Property Answer1() As Int32
            Get
                Return _answer1
            End Get
            Set(ByVal value As Int32)
                If Not _answer1.Equals(value) Then
                    _answer1 = value
                    _items = Nothing
                    OnPropertyChanged("Answer1")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for Answer2
        ''' </summary>
        ''' <value>Type is <see cref="System.Int32">Int32</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _answer2 As Int32
        Public Overridable Property Answer2() As Int32
            Get
                Return _answer2
            End Get
            Set(ByVal value As Int32)
                If Not _answer2.Equals(value) Then
                    _answer2 = value
                    _items = Nothing
                    OnPropertyChanged("Answer2")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for Answer3
        ''' </summary>
        ''' <value>Type is <see cref="System.Int32">Int32</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _answer3 As Int32
        Public Overridable Property Answer3() As Int32
            Get
                Return _answer3
            End Get
            Set(ByVal value As Int32)
                If Not _answer3.Equals(value) Then
                    _answer3 = value
                    _items = Nothing
                    OnPropertyChanged("Answer3")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for Answer4
        ''' </summary>
        ''' <value>Type is <see cref="System.Int32">Int32</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _answer4 As Int32
        Public Overridable Property Answer4() As Int32
            Get
                Return _answer4
            End Get
            Set(ByVal value As Int32)
                If Not _answer4.Equals(value) Then
                    _answer4 = value
                    _items = Nothing
                    OnPropertyChanged("Answer4")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for Answer5
        ''' </summary>
        ''' <value>Type is <see cref="System.Int32">Int32</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _answer5 As Int32
        Public Overridable Property Answer5() As Int32
            Get
                Return _answer5
            End Get
            Set(ByVal value As Int32)
                If Not _answer5.Equals(value) Then
                    _answer5 = value
                    _items = Nothing
                    OnPropertyChanged("Answer5")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for Answer6
        ''' </summary>
        ''' <value>Type is <see cref="System.Int32">Int32</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _answer6 As Int32
        Public Overridable Property Answer6() As Int32
            Get
                Return _answer6
            End Get
            Set(ByVal value As Int32)
                If Not _answer6.Equals(value) Then
                    _answer6 = value
                    _items = Nothing
                    OnPropertyChanged("Answer6")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for CustomerName
        ''' </summary>
        ''' <value>Type is <see cref="System.String">String</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _customerName As String
        Public Overridable Property CustomerName() As String
            Get
                Return _customerName
            End Get
            Set(ByVal value As String)
                ' CustomerName, PhoneNumber and EmailAddress use the same three-clause string
                ' comparison.
                If (_customerName Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _customerName.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _customerName IsNot Nothing) Then
                    _customerName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerName")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for PhoneNumber
        ''' </summary>
        ''' <value>Type is <see cref="System.String">String</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _phoneNumber As String
        Public Overridable Property PhoneNumber() As String
            Get
                Return _phoneNumber
            End Get
            Set(ByVal value As String)
                If (_phoneNumber Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _phoneNumber.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _phoneNumber IsNot Nothing) Then
                    _phoneNumber = value
                    _items = Nothing
                    OnPropertyChanged("PhoneNumber")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Property for EmailAddress
        ''' </summary>
        ''' <value>Type is <see cref="System.String">String</see></value>
        ''' <remarks></remarks>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _emailAddress As String
        Public Overridable Property EmailAddress() As String
            Get
                Return _emailAddress
            End Get
            Set(ByVal value As String)
                If (_emailAddress Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _emailAddress.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _emailAddress IsNot Nothing) Then
                    _emailAddress = value
                    _items = Nothing
                    OnPropertyChanged("EmailAddress")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the single instance handed out by Empty. It is built on first use and then reused
        ''' for the life of the process.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As CustomerSurvey
        ''' <summary>
        ''' Cache behind Items. Nothing means it must be rebuilt. Every setter resets it when a
        ''' value changes, and the constructors write fields before it is ever built.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region
#Region " Constructors "
        ''' <summary>
        ''' Default constructor for a new record
        ''' </summary>
        Public Sub New()
            ' Fields keep their type defaults: zero for the numbers and answers, DateTime.MinValue
            ' for the times, Nothing for the strings, and no value for Recommended. This differs
            ' from Empty, which uses Int64.MinValue, Int32.MinValue and String.Empty.
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Full Loading constructor
        ''' </summary>
        Public Sub New(ByVal surveyID As Int64, ByVal entityID As Int64, ByVal storeVisitTime As DateTime, ByVal destinationType As String, ByVal surveyTime _
                       As DateTime, ByVal recommended As Nullable(Of Boolean), ByVal comments As String, ByVal answer1 As Int32, ByVal answer2 As Int32, ByVal answer3 _
                       As Int32, ByVal answer4 As Int32, ByVal answer5 As Int32, ByVal answer6 As Int32, ByVal customerName As String, ByVal phoneNumber As String, _
                       ByVal emailAddress As String)
            ' Fields are written directly rather than through the setters, so no OnPropertyChanged
            ' calls are made and the Items cache is left unbuilt.
            MyBase.New()
            _surveyID = surveyID
            _entityID = entityID
            _storeVisitTime = storeVisitTime
            _destinationType = destinationType
            _surveyTime = surveyTime
            _recommended = recommended
            _comments = comments
            _answer1 = answer1
            _answer2 = answer2
            _answer3 = answer3
            _answer4 = answer4
            _answer5 = answer5
            _answer6 = answer6
            _customerName = customerName
            _phoneNumber = phoneNumber
            _emailAddress = emailAddress
        End Sub
        ''' <summary>
        ''' Reader loading constructor
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after this single row is read; to read several rows, use the
            ' two-argument form with False.
            Me.New(reader, True)
        End Sub
        ''' <summary>
        '''  Reader loading Constructor with an option
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            ' Reads the row the reader is already on and never calls Read, so the caller must
            ' position it first. Column names must match these strings exactly. The last argument
            ' is Int64.MinValue, DateTime.MinValue, Int32.MinValue or Nothing depending on the
            ' field's type.
            _surveyID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "SurveyID", Int64.MinValue)
            _entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
            _storeVisitTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StoreVisitTime", DateTime.MinValue)
            ' String fields pass Nothing as the last argument here, while the dictionary
            ' constructor passes String.Empty, so the two loaders can leave different values for
            ' the same absent field.
            _destinationType = DataHelper.TryGetValueFromReader(Of String)(reader, "DestinationType", Nothing)
            _surveyTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "SurveyTime", DateTime.MinValue)
            _recommended = DataHelper.TryGetValueFromReader(Of Nullable(Of Boolean))(reader, "Recommended", Nothing)
            _comments = DataHelper.TryGetValueFromReader(Of String)(reader, "Comments", Nothing)
            _answer1 = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Answer1", Int32.MinValue)
            _answer2 = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Answer2", Int32.MinValue)
            _answer3 = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Answer3", Int32.MinValue)
            _answer4 = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Answer4", Int32.MinValue)
            _answer5 = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Answer5", Int32.MinValue)
            _answer6 = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Answer6", Int32.MinValue)
            _customerName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerName", Nothing)
            _phoneNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "PhoneNumber", Nothing)
            _emailAddress = DataHelper.TryGetValueFromReader(Of String)(reader, "EmailAddress", Nothing)

            ' The reader is closed only after every field has been read.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub
        ''' <summary>
        ''' Dictionary loading Constructor
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            ' Uses the same key names as the reader columns and as the Items keys, so a dictionary
            ' taken from another instance's Items loads back into an equal set of fields.
            _surveyID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SurveyID", Int64.MinValue)
            _entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
            _storeVisitTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StoreVisitTime", DateTime.MinValue)
            _destinationType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DestinationType", String.Empty)
            _surveyTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "SurveyTime", DateTime.MinValue)
            _recommended = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Boolean))(dictionary, "Recommended", Nothing)
            _comments = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comments", String.Empty)
            _answer1 = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Answer1", Int32.MinValue)
            _answer2 = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Answer2", Int32.MinValue)
            _answer3 = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Answer3", Int32.MinValue)
            _answer4 = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Answer4", Int32.MinValue)
            _answer5 = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Answer5", Int32.MinValue)
            _answer6 = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Answer6", Int32.MinValue)
            _customerName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerName", String.Empty)
            _phoneNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PhoneNumber", String.Empty)
            _emailAddress = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmailAddress", String.Empty)

        End Sub
        ''' <summary>
        ''' Copies through the property setters, after the implicit parameterless base constructor.
        ''' A value equal to the fresh instance's default does nothing; for example, Answer1 = 0 or
        ''' Recommended with no value. Any other value clears the cache and raises OnPropertyChanged
        ''' for that property. Passing Nothing as source throws NullReferenceException on the first
        ''' line.
        ''' </summary>
        Public Sub New(ByVal source As CustomerSurvey)
            SurveyID = source.SurveyID
            EntityID = source.EntityID
            StoreVisitTime = source.StoreVisitTime
            DestinationType = source.DestinationType
            SurveyTime = source.SurveyTime
            Recommended = source.Recommended
            Comments = source.Comments
            Answer1 = source.Answer1
            Answer2 = source.Answer2
            Answer3 = source.Answer3
            Answer4 = source.Answer4
            Answer5 = source.Answer5
            Answer6 = source.Answer6
            CustomerName = source.CustomerName
            PhoneNumber = source.PhoneNumber
            EmailAddress = source.EmailAddress
        End Sub
#End Region
#Region " Standard Methods "

        ''' <summary>
        ''' Excluded from XmlSerializer output, since the dictionary only restates the properties
        ''' that are serialized already.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Builds the dictionary on first read and after any setter has changed a value.
                ' Keys follow the declaration order of the properties. Value types are boxed as
                ' copies, so the dictionary reflects the fields at the moment it was built.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("SurveyID", _surveyID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("StoreVisitTime", _storeVisitTime)
                    _items.Add("DestinationType", _destinationType)
                    _items.Add("SurveyTime", _surveyTime)
                    ' Boxing a Nullable with no value yields Nothing, so a missing recommendation
                    ' appears as Nothing, and a set one appears as a boxed Boolean.
                    _items.Add("Recommended", _recommended)
                    _items.Add("Comments", _comments)
                    _items.Add("Answer1", _answer1)
                    _items.Add("Answer2", _answer2)
                    _items.Add("Answer3", _answer3)
                    _items.Add("Answer4", _answer4)
                    _items.Add("Answer5", _answer5)
                    _items.Add("Answer6", _answer6)
                    _items.Add("CustomerName", _customerName)
                    _items.Add("PhoneNumber", _phoneNumber)
                    _items.Add("EmailAddress", _emailAddress)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Returns a placeholder survey whose identifiers, times and answers hold the minimum value
        ''' of their type and whose strings are String.Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As CustomerSurvey
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New CustomerSurvey()
                    ' Set through the setters, so only values that differ from the defaults
                    ' trigger OnPropertyChanged. StoreVisitTime and SurveyTime already equal
                    ' DateTime.MinValue and Recommended already has no value, so those three lines
                    ' change nothing.
                    With emptyInstance
                        .SurveyID = Int64.MinValue
                        .EntityID = Int64.MinValue
                        .StoreVisitTime = DateTime.MinValue
                        .DestinationType = String.Empty
                        .SurveyTime = DateTime.MinValue
                        .Recommended = Nothing
                        .Comments = String.Empty
                        .Answer1 = Int32.MinValue
                        .Answer2 = Int32.MinValue
                        .Answer3 = Int32.MinValue
                        .Answer4 = Int32.MinValue
                        .Answer5 = Int32.MinValue
                        .Answer6 = Int32.MinValue
                        .CustomerName = String.Empty
                        .PhoneNumber = String.Empty
                        .EmailAddress = String.Empty
                    End With
                    ' The shared field is assigned only after every property has been set, so a
                    ' completed build never exposes a half-filled instance.
                    _empty = emptyInstance
                End If

                ' The same instance is returned on every call, so setting a property on it changes
                ' what every later caller of Empty sees.
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Shadows hides the base class member of the same name, so the result depends on the
        ''' declared type of the call. A new collection is built on each call. If a property is
        ''' renamed without updating its string here, Type.GetProperty returns Nothing and that
        ''' Nothing is passed to Add.
        ''' </summary>
        Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            Dim type As Type = GetType(CustomerSurvey)
            pic.Add(type.GetProperty("SurveyID"))
            pic.Add(type.GetProperty("EntityID"))
            pic.Add(type.GetProperty("StoreVisitTime"))
            pic.Add(type.GetProperty("DestinationType"))
            pic.Add(type.GetProperty("SurveyTime"))
            pic.Add(type.GetProperty("Recommended"))
            pic.Add(type.GetProperty("Comments"))
            pic.Add(type.GetProperty("Answer1"))
            pic.Add(type.GetProperty("Answer2"))
            pic.Add(type.GetProperty("Answer3"))
            pic.Add(type.GetProperty("Answer4"))
            pic.Add(type.GetProperty("Answer5"))
            pic.Add(type.GetProperty("Answer6"))
            pic.Add(type.GetProperty("CustomerName"))
            pic.Add(type.GetProperty("PhoneNumber"))
            pic.Add(type.GetProperty("EmailAddress"))


            Return pic

        End Function
        ' Except for special cases, all column names should directly match properties and only those properties specified here.
        Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Column names match the property names one for one, so the reader mapping reuses the
            ' full property list unchanged.
            Return PropertyInformation()
        End Function


#End Region
    End Class

End Namespace
