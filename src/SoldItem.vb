' SoldItem holds one sold-line record (summary id, entity, date, quantity, price and three
' description texts). It can be built from explicit values, a data reader row, a dictionary or
' another SoldItem. Each property setter stores a value only when it differs from the current one,
' then discards the cached Items dictionary and raises a change notification through the base
' class. Reader construction reads every column with a typed fallback, then splits a comma-joined
' description when Description is empty. Items rebuilds its name-to-value map lazily after any
' change, and Empty hands out one shared instance filled with fallback values.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

#End Region

<Serializable()> _
Public Class SoldItem
    Inherits EntityBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' Backing fields are hidden from the debugger so that only the public properties show. The
    ''' constructors write these fields directly, bypassing the change checks in the setters.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSummaryID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _price As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _jointDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _alternateDescription As String
    ''' <summary>
    ''' Cache for the Empty property. It is created on first access and reused after that.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SoldItem

#End Region

#Region " Public Properties "

    Public Overridable Property TransactionSummaryID As Int64
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal value As Int64)
            ' Boxing a value type never yields Nothing, so only the middle Equals test can be true
            ' here. Setting 5 when the field already holds 5 leaves the field and the cache alone
            ' and raises no notification.
            If (CObj(_transactionSummaryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionSummaryID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionSummaryID) IsNot Nothing) Then
                _transactionSummaryID = value
                ' This drops the cached Items dictionary so that the next read of Items rebuilds
                ' it with the new value.
                _items = Nothing
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property

    Public Overridable Property Entity As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' This is a null-safe comparison. Nothing to Nothing is not a change, while Nothing to
            ' "" is. String.Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a
            ' change.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property TransactionDate As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing) Then
                _transactionDate = value
                _items = Nothing
                OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property

    Public Overridable Property Quantity As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            If (CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _quantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing) Then
                _quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property

    Public Overridable Property Price As Decimal
        Get
            Return _price
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_price) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _price.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_price) IsNot Nothing) Then
                _price = value
                _items = Nothing
                OnPropertyChanged("Price")
            End If
        End Set
    End Property

    Public Overridable Property JointDescription As String
        Get
            Return _jointDescription
        End Get
        Set(ByVal value As String)
            If (_jointDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _jointDescription.Equals(value)) OrElse (value Is Nothing AndAlso _jointDescription IsNot Nothing) Then
                _jointDescription = value
                _items = Nothing
                OnPropertyChanged("JointDescription")
            End If
        End Set
    End Property

    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property AlternateDescription As String
        Get
            Return _alternateDescription
        End Get
        Set(ByVal value As String)
            If (_alternateDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _alternateDescription.Equals(value)) OrElse (value Is Nothing AndAlso _alternateDescription IsNot Nothing) Then
                _alternateDescription = value
                _items = Nothing
                OnPropertyChanged("AlternateDescription")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' This leaves every field at its type default (0, Nothing, DateTime.MinValue) rather than the
    ''' fallback values used by Empty and the reader constructor.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Values are stored as given, with no change check and no notification. Nothing is still
    ''' allowed for the string arguments.
    ''' </summary>
    Public Sub New(ByVal transactionSummaryID As Int64, _
    ByVal entity As String, _
    ByVal transactionDate As DateTime, _
    ByVal quantity As Double, _
    ByVal price As Decimal, _
    ByVal jointDescription As String, _
    ByVal description As String, _
    ByVal alternateDescription As String)

        Me._transactionSummaryID = transactionSummaryID
        Me._entity = entity
        Me._transactionDate = transactionDate
        Me._quantity = quantity
        Me._price = price
        Me._jointDescription = jointDescription
        Me._description = description
        Me._alternateDescription = alternateDescription

    End Sub


    Public Sub New(ByVal reader As IDataReader)
        ' The reader is closed after this one row. When looping over a multi-row reader, use the
        ' two-argument overload with False instead.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' The third argument is the fallback handed to the helper. Numbers fall back to their
        ' type's MinValue, the date to MxConstants.DATETIME_NULL and the strings to Nothing. These
        ' match Empty except for the strings, where Empty uses String.Empty.
        Me._transactionSummaryID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "TransactionSummaryID", Int64.MinValue)
        Me._entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        Me._transactionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        Me._quantity = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)
        Me._price = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Price", Decimal.MinValue)
        Me._jointDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "JointDescription", Nothing)
        Me._description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._alternateDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AlternateDescription", Nothing)

        ' This runs after every field is loaded, because it inspects JointDescription and
        ' Description. It also runs before the reader can be closed.
        Call Me.NewExtended(reader)

        If closeAfterRead Then
            reader.Close()
        End If

    End Sub


    ''' <summary>
    ''' Unlike the reader overload, a missing string key falls back to String.Empty here, not
    ''' Nothing. Code that tests for Nothing will therefore see different results depending on the
    ''' source. NewExtended is not called, so no description splitting happens on this path.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        Me._transactionSummaryID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionSummaryID", Int64.MinValue)
        Me._entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        Me._transactionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        Me._quantity = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
        Me._price = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Price", Decimal.MinValue)
        Me._jointDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "JointDescription", String.Empty)
        Me._description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._alternateDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AlternateDescription", String.Empty)

    End Sub


    ''' <summary>
    ''' This copies through the setters, so source must not be Nothing. Only values that differ from
    ''' this instance's defaults raise notifications. For example, a source Quantity of 0 matches
    ''' the new field's 0 and stays silent.
    ''' </summary>
    Public Sub New(ByVal source As SoldItem)
        Me.TransactionSummaryID = source.TransactionSummaryID
        Me.Entity = source.Entity
        Me.TransactionDate = source.TransactionDate
        Me.Quantity = source.Quantity
        Me.Price = source.Price
        Me.JointDescription = source.JointDescription
        Me.Description = source.Description
        Me.AlternateDescription = source.AlternateDescription

    End Sub


#End Region

#Region " Custom Methods "

    ''' <summary>
    ''' The reader argument is not consulted. The split works only on the values already loaded into
    ''' the properties.
    ''' </summary>
    Private Sub NewExtended(ByVal reader As IDataReader)

        ' The split applies only when a joined text exists and no separate Description was loaded.
        ' A non-empty Description from the row is kept untouched.
        If Not String.IsNullOrEmpty(Me.JointDescription) AndAlso String.IsNullOrEmpty(Me.Description) Then
            ' For "Widget,Gadget" this gives Description "Widget" and AlternateDescription
            ' "Gadget". For "Widget" both become "Widget". For "A,B,C" the third part is ignored.
            ' Parts are not trimmed, so "A, B" yields " B" with a leading space.
            Dim localDescription = Me.JointDescription.Split(New Char() {","c})
            Me.Description = localDescription(0)
            Me.AlternateDescription = If(localDescription.Length > 1, localDescription(1), localDescription(0))
        End If

    End Sub


#End Region

#Region " Serialization & Deserialization Methods "

    ''' <summary>
    ''' This cached map is rebuilt only when it is Nothing, and every setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' The map snapshots the current field values under the property names. It is the
            ' cached object itself, so edits made to it do not flow back into the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionSummaryID", Me._transactionSummaryID)
                _items.Add("Entity", Me._entity)
                _items.Add("TransactionDate", Me._transactionDate)
                _items.Add("Quantity", Me._quantity)
                _items.Add("Price", Me._price)
                _items.Add("JointDescription", Me._jointDescription)
                _items.Add("Description", Me._description)
                _items.Add("AlternateDescription", Me._alternateDescription)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Factory Properties "

    ''' <summary>
    ''' Every caller receives the same instance. A change made through its setters is therefore seen
    ''' by all later users of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty As SoldItem
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New SoldItem
                With emptyInstance
                    ' These values are the same fallbacks the reader constructor uses, so a
                    ' comparison against Empty can detect columns that the reader lacked.
                    .TransactionSummaryID = Int64.MinValue
                    .Entity = String.Empty
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .Quantity = Double.MinValue
                    .Price = Decimal.MinValue
                    .JointDescription = String.Empty
                    .Description = String.Empty
                    .AlternateDescription = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' Reflection finds each property by its name string. If a property is renamed and its string
    ''' here is not updated, GetProperty returns Nothing and Nothing is added to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        With GetType(SoldItem)
            pic.Add(.GetProperty("TransactionSummaryID"))
            pic.Add(.GetProperty("Entity"))
            pic.Add(.GetProperty("TransactionDate"))
            pic.Add(.GetProperty("Quantity"))
            pic.Add(.GetProperty("Price"))
            pic.Add(.GetProperty("JointDescription"))
            pic.Add(.GetProperty("Description"))
            pic.Add(.GetProperty("AlternateDescription"))
        End With
        Return pic
    End Function

    ''' <summary>
    ''' This returns the same eight properties as PropertyInformation. The reader path exposes no
    ''' extra or different columns.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
