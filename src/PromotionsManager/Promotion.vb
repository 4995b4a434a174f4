' Models a promotion record, made of a numeric ID and eleven string fields, as a business object
' built from a data reader row, a dictionary, another Promotion or explicit values. Every property
' setter clears a cached dictionary that Items rebuilds from the fields, and a shared Empty
' instance holds sentinel values. PropertyInformation describes the same twelve properties through
' reflection. PromotionList.CreateReader hands that description to MxBusinessObjectDataReader so a
' list can be read back as a data reader, and PromotionList.Copy builds each element with the copy
' constructor.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace PromotionsManager

    ''' <summary>
    ''' Promotion business object.
    ''' </summary>
    <Serializable()> _
    Public Class Promotion
        Inherits MxBusinessObject

#Region " Member Variables "

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _promotionID As Int64
        ''' <summary>
        ''' All eleven text fields share one declaration; only _promotionID is numeric, which is why
        ''' it alone gets a MinValue sentinel.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _promotionGroup, _promotionTitle, _promotionType, _promotionFor, _objective, _mechanics, _costs, _outcome, _tips, _recommentDuration, _imageURL As String

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Properties are Overridable, so a derived class can replace them; clearing _items happens
        ''' in this base setter, so an override that does not call it leaves the Items snapshot
        ''' stale.
        ''' </summary>
        Public Overridable Property [PromotionID]() As Int64
            Get
                Return _promotionID
            End Get
            Set(ByVal value As Int64)
                _promotionID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [PromotionGroup]() As String
            Get
                Return _promotionGroup
            End Get
            Set(ByVal value As String)
                _promotionGroup = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [PromotionTitle]() As String
            Get
                Return _promotionTitle
            End Get
            Set(ByVal value As String)
                _promotionTitle = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [PromotionType]() As String
            Get
                Return _promotionType
            End Get
            Set(ByVal value As String)
                _promotionType = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [PromotionFor]() As String
            Get
                Return _promotionFor
            End Get
            Set(ByVal value As String)
                _promotionFor = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [Objective]() As String
            Get
                Return _objective
            End Get
            Set(ByVal value As String)
                _objective = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [Mechanics]() As String
            Get
                Return _mechanics
            End Get
            Set(ByVal value As String)
                _mechanics = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [Costs]() As String
            Get
                Return _costs
            End Get
            Set(ByVal value As String)
                _costs = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [Outcome]() As String
            Get
                Return _outcome
            End Get
            Set(ByVal value As String)
                _outcome = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [Tips]() As String
            Get
                Return _tips
            End Get
            Set(ByVal value As String)
                _tips = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' RecommentDuration is spelled the same way in the field, the reader column, the
        ''' dictionary key, the Items key and the PropertyInformation lookup; renaming it in one
        ''' place alone breaks that match.
        ''' </summary>
        Public Overridable Property [RecommentDuration]() As String
            Get
                Return _recommentDuration
            End Get
            Set(ByVal value As String)
                _recommentDuration = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [ImageURL]() As String
            Get
                Return _imageURL
            End Get
            Set(ByVal value As String)
                _imageURL = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Constructor.  ( 12 )
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor.  ( 12 )
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(
            ByVal promotionID As Int64,
            ByVal promotionGroup As String,
            ByVal promotionTitle As String,
            ByVal promotionType As String,
            ByVal promotionFor As String,
            ByVal objective As String,
            ByVal mechanics As String,
            ByVal costs As String,
            ByVal outcome As String,
            ByVal tips As String,
            ByVal recommentDuration As String,
            ByVal imageURL As String
        )
            ' Stores the arguments directly in the fields; _items is still Nothing, so no cache
            ' needs clearing.
            MyBase.New()
            _promotionID = promotionID
            _promotionGroup = promotionGroup
            _promotionTitle = promotionTitle
            _promotionType = promotionType
            _promotionFor = promotionFor
            _objective = objective
            _mechanics = mechanics
            _costs = costs
            _outcome = outcome
            _tips = tips
            _recommentDuration = recommentDuration
            _imageURL = imageURL
        End Sub

        ''' <summary>
        ''' Constructor.  ( 12 )
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Takes values from the reader's current row without calling Read; PromotionList calls
            ' Read itself and passes False so the reader is not closed mid-loop. The default True
            ' closes the reader after this single row.
            MyBase.New()
            _promotionID = MxDataUtility.TryGetValueFromReader(reader, "PromotionID", Int64.MinValue)
            ' Strings default to a typed Nothing here, while the dictionary constructor and Empty
            ' use String.Empty; the ID defaults to Int64.MinValue in all three.
            _promotionGroup = MxDataUtility.TryGetValueFromReader(reader, "PromotionGroup", CType(Nothing, String))
            _promotionTitle = MxDataUtility.TryGetValueFromReader(reader, "PromotionTitle", CType(Nothing, String))
            _promotionType = MxDataUtility.TryGetValueFromReader(reader, "PromotionType", CType(Nothing, String))
            _promotionFor = MxDataUtility.TryGetValueFromReader(reader, "PromotionFor", CType(Nothing, String))
            _objective = MxDataUtility.TryGetValueFromReader(reader, "Objective", CType(Nothing, String))
            _mechanics = MxDataUtility.TryGetValueFromReader(reader, "Mechanics", CType(Nothing, String))
            _costs = MxDataUtility.TryGetValueFromReader(reader, "Costs", CType(Nothing, String))
            _outcome = MxDataUtility.TryGetValueFromReader(reader, "Outcome", CType(Nothing, String))
            _tips = MxDataUtility.TryGetValueFromReader(reader, "Tips", CType(Nothing, String))
            _recommentDuration = MxDataUtility.TryGetValueFromReader(reader, "RecommentDuration", CType(Nothing, String))
            _imageURL = MxDataUtility.TryGetValueFromReader(reader, "ImageURL", CType(Nothing, String))
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Constructor.  ( 12 )
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            ' Uses the same key names as the reader columns, so one set of names serves both
            ' sources; only the string defaults differ.
            _promotionID = MxDataUtility.TryGetValueFromDictionary(dictionary, "PromotionID", Int64.MinValue)
            _promotionGroup = MxDataUtility.TryGetValueFromDictionary(dictionary, "PromotionGroup", String.Empty)
            _promotionTitle = MxDataUtility.TryGetValueFromDictionary(dictionary, "PromotionTitle", String.Empty)
            _promotionType = MxDataUtility.TryGetValueFromDictionary(dictionary, "PromotionType", String.Empty)
            _promotionFor = MxDataUtility.TryGetValueFromDictionary(dictionary, "PromotionFor", String.Empty)
            _objective = MxDataUtility.TryGetValueFromDictionary(dictionary, "Objective", String.Empty)
            _mechanics = MxDataUtility.TryGetValueFromDictionary(dictionary, "Mechanics", String.Empty)
            _costs = MxDataUtility.TryGetValueFromDictionary(dictionary, "Costs", String.Empty)
            _outcome = MxDataUtility.TryGetValueFromDictionary(dictionary, "Outcome", String.Empty)
            _tips = MxDataUtility.TryGetValueFromDictionary(dictionary, "Tips", String.Empty)
            _recommentDuration = MxDataUtility.TryGetValueFromDictionary(dictionary, "RecommentDuration", String.Empty)
            _imageURL = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImageURL", String.Empty)
        End Sub

        ''' <summary>
        ''' Copy constructor.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal source As Promotion)
            ' Assigns through the properties, so a derived class's overrides run here; each setter
            ' clears _items, so the copy never shares the source's Items dictionary.
            ' PromotionList.Copy relies on this constructor to copy every element.
            MyBase.New()
            Me.PromotionID = source.PromotionID
            Me.PromotionGroup = source.PromotionGroup
            Me.PromotionTitle = source.PromotionTitle
            Me.PromotionType = source.PromotionType
            Me.PromotionFor = source.PromotionFor
            Me.Objective = source.Objective
            Me.Mechanics = source.Mechanics
            Me.Costs = source.Costs
            Me.Outcome = source.Outcome
            Me.Tips = source.Tips
            Me.RecommentDuration = source.RecommentDuration
            Me.ImageURL = source.ImageURL
        End Sub

#End Region

#Region " Items Property "

        ''' <summary>
        ''' Lazily built name-to-value snapshot of all twelve fields, set to Nothing by every
        ''' setter.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore leaves this derived dictionary out of XML serialization, since it can be
        ''' rebuilt from the fields.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Rebuilt only after a setter clears it. After PromotionTitle is set, for example,
                ' the next read creates a fresh twelve-entry dictionary holding the new title, and
                ' later reads return that same object until another setter runs. Add throws on a
                ' duplicate key, so the twelve names must stay distinct.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("PromotionID", _promotionID)
                    _items.Add("PromotionGroup", _promotionGroup)
                    _items.Add("PromotionTitle", _promotionTitle)
                    _items.Add("PromotionType", _promotionType)
                    _items.Add("PromotionFor", _promotionFor)
                    _items.Add("Objective", _objective)
                    _items.Add("Mechanics", _mechanics)
                    _items.Add("Costs", _costs)
                    _items.Add("Outcome", _outcome)
                    _items.Add("Tips", _tips)
                    _items.Add("RecommentDuration", _recommentDuration)
                    _items.Add("ImageURL", _imageURL)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Empty Property "

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As Promotion

        ''' <summary>
        ''' Promotion object with all properties set to their "empty" non-null values.
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Empty() As Promotion
            Get
                ' First access creates the instance and stores it in the shared field; every later
                ' call returns that same object, so assigning its properties changes what all
                ' callers see as Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New Promotion()
                    With emptyInstance
                        ' Int64.MinValue stands in for an absent ID, matching the reader and
                        ' dictionary constructors' default, and each string is String.Empty rather
                        ' than Nothing.
                        .PromotionID = Int64.MinValue
                        .PromotionGroup = String.Empty
                        .PromotionTitle = String.Empty
                        .PromotionType = String.Empty
                        .PromotionFor = String.Empty
                        .Objective = String.Empty
                        .Mechanics = String.Empty
                        .Costs = String.Empty
                        .Outcome = String.Empty
                        .Tips = String.Empty
                        .RecommentDuration = String.Empty
                        .ImageURL = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Metadata "

        ''' <summary>
        ''' Get the properties of this class.
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Builds a new collection on every call by looking up each property by name;
            ' GetProperty returns Nothing for a name that does not exist, so a renamed property
            ' would add a Nothing entry here instead of failing.
            Dim returnValue As PropertyInfoCollection = New PropertyInfoCollection()
            Dim dataType As Type = GetType([Promotion])
            ' The order matches the constructors and Items: PromotionID first, then the eleven
            ' strings ending with ImageURL, for twelve entries.
            returnValue.Add(dataType.GetProperty("PromotionID"))
            returnValue.Add(dataType.GetProperty("PromotionGroup"))
            returnValue.Add(dataType.GetProperty("PromotionTitle"))
            returnValue.Add(dataType.GetProperty("PromotionType"))
            returnValue.Add(dataType.GetProperty("PromotionFor"))
            returnValue.Add(dataType.GetProperty("Objective"))
            returnValue.Add(dataType.GetProperty("Mechanics"))
            returnValue.Add(dataType.GetProperty("Costs"))
            returnValue.Add(dataType.GetProperty("Outcome"))
            returnValue.Add(dataType.GetProperty("Tips"))
            returnValue.Add(dataType.GetProperty("RecommentDuration"))
            returnValue.Add(dataType.GetProperty("ImageURL"))
            Return returnValue
        End Function

        ''' <summary>
        ''' PropertyInfoCollection of properties that match the readers properties.
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns the full set because the reader constructor reads a column for every
            ' property under the same name; PromotionList.CreateReader passes this to
            ' MxBusinessObjectDataReader.
            Return PropertyInformation()
        End Function

#End Region


    End Class

End Namespace
