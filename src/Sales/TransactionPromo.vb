' Holds one record of eleven typed values that can be filled from a data reader, from a dictionary
' or from explicit arguments. Each property setter stores a new value only when it differs from
' the old one, clears the cached Items dictionary and raises OnPropertyChanged, so Items is
' rebuilt from the fields on its next read. The shared Empty instance, the Items keys, the loading
' constructors and PropertyInformation all use the same eleven names, so a new field has to be
' added in each of those places.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Text
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Sales

<Serializable()> Public Class TransactionPromo
    Inherits EntityBase
    Implements IFinancialDetail
#Region "Properties"

    ''' <summary>
    ''' Reads the same backing field as TransactionPromoID, so it follows every change to that
    ''' property but raises no change notification of its own.
    ''' </summary>
    Public ReadOnly Property FinancialRecordID() As Long Implements IFinancialDetail.FinancialRecordID
        Get
            Return _transactionPromoID
        End Get
    End Property

    Private _transactionPromoID As Long
    Public Overridable Property TransactionPromoID() As Long
        Get
            Return _transactionPromoID
        End Get
        Set(ByVal Value As Long)
            ' Comparing before assigning means setting the same value again neither discards the
            ' Items cache nor fires a notification.
            If Not _transactionPromoID = Value Then
                _transactionPromoID = Value
                ' Clearing _items here, as every setter does, is what keeps Items in step with the
                ' fields; a setter that skipped it would leave Items reporting the old value.
                _items = Nothing
                OnPropertyChanged("TransactionPromoID")
            End If
        End Set
    End Property

    Private _transactionSummaryID As Long
    Public Overridable Property TransactionSummaryID() As Long
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal Value As Long)
            If Not _transactionSummaryID = Value Then
                _transactionSummaryID = Value
                _items = Nothing
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property

    Private _promoTypeID As Short
    Public Overridable Property PromoTypeID() As Short
        Get
            Return _promoTypeID
        End Get
        Set(ByVal Value As Short)
            If Not _promoTypeID = Value Then
                _promoTypeID = Value
                _items = Nothing
                OnPropertyChanged("PromoTypeID")
            End If
        End Set
    End Property

    Private _amount As Decimal
    Public Overridable Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal Value As Decimal)
            If Not _amount = Value Then
                _amount = Value
                _items = Nothing
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property

    Private _quantity As Double
    Public Overridable Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal Value As Double)
            ' Equals is used instead of = because Double.Equals treats NaN as equal to itself, so
            ' storing NaN twice counts as unchanged, while = would report a change every time.
            If Not _quantity.Equals(Value) Then
                _quantity = Value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property

    Private _sequenceNo As Integer
    Public Overridable Property SequenceNo() As Integer
        Get
            Return _sequenceNo
        End Get
        Set(ByVal Value As Integer)
            If Not _sequenceNo = Value Then
                _sequenceNo = Value
                _items = Nothing
                OnPropertyChanged("SequenceNo")
            End If
        End Set
    End Property

    Private _transactionSalesItemID As Nullable(Of Long)
    Public Overridable Property TransactionSalesItemID() As Nullable(Of Long)
        Get
            Return _transactionSalesItemID
        End Get
        Set(ByVal Value As Nullable(Of Long))
            ' A change is detected when exactly one side has a value, or when the stored value
            ' exists and differs; both Nothing counts as unchanged. For example, going from 5 to
            ' Nothing gives HasValue True against False, so it assigns and notifies.
            If (_transactionSalesItemID.HasValue <> Value.HasValue OrElse (_transactionSalesItemID.HasValue AndAlso Not _transactionSalesItemID.Value.Equals(Value))) Then
                _transactionSalesItemID = Value
                _items = Nothing
                OnPropertyChanged("TransactionSalesItemID")
            End If
        End Set
    End Property

    Private _code As String
    Public Overridable Property Code() As String
        Get
            Return _code
        End Get
        Set(ByVal Value As String)
            ' String.Equals compares ordinally and case-sensitively, so "abc" to "ABC" is a
            ' change, and Nothing and String.Empty count as different values. The null checks come
            ' first so Equals is never called on a Nothing field.
            If _code Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _code.Equals(Value)) OrElse Value Is Nothing AndAlso _code IsNot Nothing Then
                _code = Value
                _items = Nothing
                OnPropertyChanged("Code")
            End If
        End Set
    End Property

    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            ' Same null-aware ordinal test as Code, so Nothing to String.Empty also raises a
            ' notification here.
            If _description Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _description.Equals(Value)) OrElse Value Is Nothing AndAlso _description IsNot Nothing Then
                _description = Value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Private _authoriserID As Nullable(Of Integer)
    Public Overridable Property AuthoriserID() As Nullable(Of Integer)
        Get
            Return _authoriserID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            ' Same HasValue-first test as TransactionSalesItemID: both Nothing is unchanged, and
            ' one side Nothing is always a change.
            If (_authoriserID.HasValue <> Value.HasValue OrElse (_authoriserID.HasValue AndAlso Not _authoriserID.Value.Equals(Value))) Then
                _authoriserID = Value
                _items = Nothing
                OnPropertyChanged("AuthoriserID")
            End If
        End Set
    End Property

    Private _authoriserName As String
    Public Overridable Property AuthoriserName() As String
        Get
            Return _authoriserName
        End Get
        Set(ByVal Value As String)
            ' Same null-aware ordinal test as Code and Description.
            If _authoriserName Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _authoriserName.Equals(Value)) OrElse Value Is Nothing AndAlso _authoriserName IsNot Nothing Then
                _authoriserName = Value
                _items = Nothing
                OnPropertyChanged("AuthoriserName")
            End If
        End Set
    End Property

#End Region
#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly and bypasses the setters, so no PropertyChanged events fire and
    ''' Items is first built from these values when it is read.
    ''' </summary>
    Public Sub New(ByVal transactionPromoID As Long, ByVal transactionSummaryID As Long, ByVal promoTypeID As Short, ByVal amount As Decimal, ByVal quantity As Double, ByVal sequenceNo As Integer, ByVal transactionSalesItemID As Nullable(Of Long), ByVal code As String, ByVal description As String, ByVal authoriserID As Nullable(Of Integer), ByVal authoriserName As String)
        _transactionPromoID = transactionPromoID
        _transactionSummaryID = transactionSummaryID
        _promoTypeID = promoTypeID
        _amount = amount
        _quantity = quantity
        _sequenceNo = sequenceNo
        _transactionSalesItemID = transactionSalesItemID
        _code = code
        _description = description
        _authoriserID = authoriserID
        _authoriserName = authoriserName
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' This overload always closes the reader after taking the current row, so a caller looping
        ' over several rows needs the two-argument form with False.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each read passes the type's MinValue, or Nothing for nullable and string columns, as the
        ' third argument. These are the same numeric values that Empty holds, so a field left at
        ' MinValue matches Empty's field.
        _transactionPromoID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionPromoID", Long.MinValue)
        _transactionSummaryID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSummaryID", Long.MinValue)
        _promoTypeID = DataHelper.TryGetValueFromReader(Of Short)(reader, "PromoTypeID", Short.MinValue)
        _amount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
        _quantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)
        _sequenceNo = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SequenceNo", Integer.MinValue)
        _transactionSalesItemID = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "TransactionSalesItemID", Nothing)
        _code = DataHelper.TryGetValueFromReader(Of String)(reader, "Code", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _authoriserID = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "AuthoriserID", Nothing)
        _authoriserName = DataHelper.TryGetValueFromReader(Of String)(reader, "AuthoriserName", Nothing)

        ' The close comes only after all eleven columns are read, because reading from a closed
        ' reader would fail.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, this one passes String.Empty rather than Nothing for Code,
    ''' Description and AuthoriserName. The string fallbacks of a dictionary-built instance
    ''' therefore match Empty, while a reader-built one holds Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _transactionPromoID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionPromoID", Long.MinValue)
        _transactionSummaryID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSummaryID", Long.MinValue)
        _promoTypeID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "PromoTypeID", Short.MinValue)
        _amount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
        _quantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
        _sequenceNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SequenceNo", Integer.MinValue)
        _transactionSalesItemID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "TransactionSalesItemID", Nothing)
        _code = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Code", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _authoriserID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "AuthoriserID", Nothing)
        _authoriserName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuthoriserName", String.Empty)

    End Sub


#End Region
#Region "EntityBase Overrides"

    ''' <summary>
    ''' Stays Nothing until Items is first read, and goes back to Nothing whenever a setter changes
    ''' a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is rebuilt from the current fields, with keys in the same order as
            ' PropertyInformation. The dictionary itself is returned, so a caller editing it
            ' alters the cache but not the fields, and the edit is lost at the next setter change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionPromoID", _transactionPromoID)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("PromoTypeID", _promoTypeID)
                _items.Add("Amount", _amount)
                _items.Add("Quantity", _quantity)
                _items.Add("SequenceNo", _sequenceNo)
                _items.Add("TransactionSalesItemID", _transactionSalesItemID)
                _items.Add("Code", _code)
                _items.Add("Description", _description)
                _items.Add("AuthoriserID", _authoriserID)
                _items.Add("AuthoriserName", _authoriserName)
            End If
            Return _items
        End Get
    End Property

#End Region
    Public Shared ReadOnly Property Empty() As TransactionPromo
        Get
            ' Built once on first access, and the same instance is returned afterwards, so a
            ' change made to it through any caller is seen by every later caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionPromo()
                With emptyInstance
                    ' These assignments go through the setters, so each changed value raises
                    ' OnPropertyChanged on the new instance. TransactionSalesItemID and
                    ' AuthoriserID are already Nothing and raise nothing, while Code and friends
                    ' go from Nothing to String.Empty and do notify.
                    .TransactionPromoID = Long.MinValue
                    .TransactionSummaryID = Long.MinValue
                    .PromoTypeID = Short.MinValue
                    .Amount = Decimal.MinValue
                    .Quantity = Double.MinValue
                    .SequenceNo = Integer.MinValue
                    .TransactionSalesItemID = Nothing
                    .Code = String.Empty
                    .Description = String.Empty
                    .AuthoriserID = Nothing
                    .AuthoriserName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    Private Shared _empty As TransactionPromo
    ''' <summary>
    ''' Builds a fresh list by reflection on each call, in the same order as the Items keys.
    ''' Type.GetProperty returns Nothing for an unknown name, so renaming a property requires
    ''' renaming the string here as well.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim t As Type = GetType(TransactionPromo)

        properties.Add(t.GetProperty("TransactionPromoID"))
        properties.Add(t.GetProperty("TransactionSummaryID"))
        properties.Add(t.GetProperty("PromoTypeID"))
        properties.Add(t.GetProperty("Amount"))
        properties.Add(t.GetProperty("Quantity"))
        properties.Add(t.GetProperty("SequenceNo"))
        properties.Add(t.GetProperty("TransactionSalesItemID"))
        properties.Add(t.GetProperty("Code"))
        properties.Add(t.GetProperty("Description"))
        properties.Add(t.GetProperty("AuthoriserID"))
        properties.Add(t.GetProperty("AuthoriserName"))
        Return properties
    End Function
    ''' <summary>
    ''' Returns exactly the full property list, so the properties mapped from a reader are the same
    ''' eleven as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return TransactionPromo.PropertyInformation()
    End Function

End Class
End Namespace
