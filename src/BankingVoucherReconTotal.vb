' Holds one record made of a banking close ID, a transaction date, a collected flag and six
' decimal totals, split into daily and weekly amount, collected amount and variance. An instance
' is filled from explicit values, from the current row of a data reader, from a dictionary keyed
' by the same names, or copied from another instance. Each property setter stores a value only
' when it differs, then drops the cached Items dictionary and raises OnPropertyChanged, so Items
' is rebuilt from the latest values. Empty gives a shared sentinel instance, and
' PropertyInformation gives the ordered property list that readers over
' BankingVoucherReconTotalList use.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Exceptions
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Associations

#End Region

#Region " BankingVoucherReconTotal Class "

''' -----------------------------------------------------------------------------
''' <summary>
''' BankingVoucherReconTotal domain class.
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class BankingVoucherReconTotal
    Inherits EntityBase

#Region " Private Members "

    ''' <summary>
    ''' Lazily built name-to-value map returned by Items; it is Nothing until Items is first read
    ''' and is set back to Nothing by each setter that changes a value, which forces the next read
    ''' to rebuild it from the fields.
    ''' </summary>
    Private m_items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates an empty BankingVoucherReconTotal object.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates an initialized BankingVoucherReconTotal object.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal bankingCloseID As Int64, ByVal transactionDate As DateTime, ByVal collected As Boolean, ByVal dailyAmountTotal As Decimal, ByVal dailyAmountCollectedTotal As Decimal, ByVal dailyVarianceTotal As Decimal, ByVal weeklyAmountTotal As Decimal, ByVal weeklyAmountCollectedTotal As Decimal, ByVal weeklyVarianceTotal As Decimal)
        ' Writes the backing fields directly rather than through the properties, so no
        ' OnPropertyChanged is raised, and m_items, still Nothing on a new object, needs no reset.
        _bankingCloseID = bankingCloseID
        _transactionDate = transactionDate
        _collected = collected
        _dailyAmountTotal = dailyAmountTotal
        _dailyAmountCollectedTotal = dailyAmountCollectedTotal
        _dailyVarianceTotal = dailyVarianceTotal
        _weeklyAmountTotal = weeklyAmountTotal
        _weeklyAmountCollectedTotal = weeklyAmountCollectedTotal
        _weeklyVarianceTotal = weeklyVarianceTotal
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates an initialized BankingVoucherReconTotal object.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal reader As IDataReader)
        ' The single-argument form always closes the reader afterwards; callers that go on reading
        ' more rows, such as the list constructor, use the two-argument form with False.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads the row the reader is already positioned on and never calls Read, so the caller
        ' must have advanced it first; each column name matches the property name, and the
        ' fallbacks passed here are the same sentinels Empty assigns.
        _bankingCloseID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "BankingCloseID", Int64.MinValue)
        _transactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _collected = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Collected", False)
        _dailyAmountTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "DailyAmountTotal", Decimal.MinValue)
        _dailyAmountCollectedTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "DailyAmountCollectedTotal", Decimal.MinValue)
        _dailyVarianceTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "DailyVarianceTotal", Decimal.MinValue)
        _weeklyAmountTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WeeklyAmountTotal", Decimal.MinValue)
        _weeklyAmountCollectedTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WeeklyAmountCollectedTotal", Decimal.MinValue)
        _weeklyVarianceTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "WeeklyVarianceTotal", Decimal.MinValue)
        ' Closing here ends use of the reader for any later rows, which is why the list
        ' constructor passes False.
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same key names and fallback values as the reader constructor, so the keys
        ' produced by Items line up with what this constructor looks up.
        _bankingCloseID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "BankingCloseID", Int64.MinValue)
        _transactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _collected = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Collected", False)
        _dailyAmountTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DailyAmountTotal", Decimal.MinValue)
        _dailyAmountCollectedTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DailyAmountCollectedTotal", Decimal.MinValue)
        _dailyVarianceTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DailyVarianceTotal", Decimal.MinValue)
        _weeklyAmountTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WeeklyAmountTotal", Decimal.MinValue)
        _weeklyAmountCollectedTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WeeklyAmountCollectedTotal", Decimal.MinValue)
        _weeklyVarianceTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WeeklyVarianceTotal", Decimal.MinValue)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Copy constructor for BankingVoucherReconTotal object.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal source As BankingVoucherReconTotal)
        ' Copies through the property setters on a fresh instance, so each value that differs from
        ' its type default raises OnPropertyChanged: a source DailyAmountTotal of 150.25 differs
        ' from 0 and is stored with an event, while a source Collected of False matches the
        ' default and is skipped without an event, though the field already holds False.
        BankingCloseID = source.BankingCloseID
        TransactionDate = source.TransactionDate
        Collected = source.Collected
        DailyAmountTotal = source.DailyAmountTotal
        DailyAmountCollectedTotal = source.DailyAmountCollectedTotal
        DailyVarianceTotal = source.DailyVarianceTotal
        WeeklyAmountTotal = source.WeeklyAmountTotal
        WeeklyAmountCollectedTotal = source.WeeklyAmountCollectedTotal
        WeeklyVarianceTotal = source.WeeklyVarianceTotal
    End Sub

#End Region

#Region " Public Methods "

#End Region

#Region " Public Shared Methods "

#End Region

#Region " Properties "

    Private _bankingCloseID As Int64
    Public Overridable Property BankingCloseID() As Int64
        Get
            Return _bankingCloseID
        End Get
        Set(ByVal value As Int64)
            ' CObj boxes the Int64, and a boxed value type is never Nothing, so the Nothing
            ' branches cannot fire and the test comes down to Not _bankingCloseID.Equals(value);
            ' setting 42 when the field already holds 42 leaves the object untouched and raises no
            ' event.
            If (CObj(_bankingCloseID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _bankingCloseID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_bankingCloseID) IsNot Nothing)) Then
                _bankingCloseID = value
                ' Clearing the cache here keeps Items in step with the fields; without it Items
                ' would keep returning the values from before this change.
                m_items = Nothing
                OnPropertyChanged("BankingCloseID")
            End If
        End Set
    End Property

    Private _transactionDate As DateTime
    Public Overridable Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _transactionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing)) Then
                _transactionDate = value
                m_items = Nothing
                OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property

    Private _collected As Boolean
    Public Overridable Property Collected() As Boolean
        Get
            Return _collected
        End Get
        Set(ByVal value As Boolean)
            ' For a Boolean the test is a plain inequality check: assigning True to a False field
            ' stores it and raises the Collected event, while assigning False again does nothing.
            If (CObj(_collected) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _collected.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_collected) IsNot Nothing)) Then
                _collected = value
                m_items = Nothing
                OnPropertyChanged("Collected")
            End If
        End Set
    End Property

    Private _dailyAmountTotal As Decimal
    Public Overridable Property DailyAmountTotal() As Decimal
        Get
            Return _dailyAmountTotal
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale, so changing 1.0 to 1.00 counts as
            ' no change: the field keeps its original scale and no event is raised.
            If (CObj(_dailyAmountTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _dailyAmountTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dailyAmountTotal) IsNot Nothing)) Then
                _dailyAmountTotal = value
                m_items = Nothing
                OnPropertyChanged("DailyAmountTotal")
            End If
        End Set
    End Property

    Private _dailyAmountCollectedTotal As Decimal
    Public Overridable Property DailyAmountCollectedTotal() As Decimal
        Get
            Return _dailyAmountCollectedTotal
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_dailyAmountCollectedTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _dailyAmountCollectedTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dailyAmountCollectedTotal) IsNot Nothing)) Then
                _dailyAmountCollectedTotal = value
                m_items = Nothing
                OnPropertyChanged("DailyAmountCollectedTotal")
            End If
        End Set
    End Property

    Private _dailyVarianceTotal As Decimal
    Public Overridable Property DailyVarianceTotal() As Decimal
        Get
            Return _dailyVarianceTotal
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_dailyVarianceTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _dailyVarianceTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dailyVarianceTotal) IsNot Nothing)) Then
                _dailyVarianceTotal = value
                m_items = Nothing
                OnPropertyChanged("DailyVarianceTotal")
            End If
        End Set
    End Property

    Private _weeklyAmountTotal As Decimal
    Public Overridable Property WeeklyAmountTotal() As Decimal
        Get
            Return _weeklyAmountTotal
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_weeklyAmountTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _weeklyAmountTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weeklyAmountTotal) IsNot Nothing)) Then
                _weeklyAmountTotal = value
                m_items = Nothing
                OnPropertyChanged("WeeklyAmountTotal")
            End If
        End Set
    End Property

    Private _weeklyAmountCollectedTotal As Decimal
    Public Overridable Property WeeklyAmountCollectedTotal() As Decimal
        Get
            Return _weeklyAmountCollectedTotal
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_weeklyAmountCollectedTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _weeklyAmountCollectedTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weeklyAmountCollectedTotal) IsNot Nothing)) Then
                _weeklyAmountCollectedTotal = value
                m_items = Nothing
                OnPropertyChanged("WeeklyAmountCollectedTotal")
            End If
        End Set
    End Property

    Private _weeklyVarianceTotal As Decimal
    Public Overridable Property WeeklyVarianceTotal() As Decimal
        Get
            Return _weeklyVarianceTotal
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_weeklyVarianceTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
               ((CObj(value) IsNot Nothing AndAlso Not _weeklyVarianceTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weeklyVarianceTotal) IsNot Nothing)) Then
                _weeklyVarianceTotal = value
                m_items = Nothing
                OnPropertyChanged("WeeklyVarianceTotal")
            End If
        End Set
    End Property

#End Region

#Region " Conversion Methods "

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the map only on the first read after construction or after a setter cleared
            ' it, and returns the same Dictionary object until then; edits a caller makes to the
            ' returned map are not written back to the fields.
            If (m_items Is Nothing) Then
                m_items = New Dictionary(Of String, Object)()
                ' Keys use the property names and are added in the same order PropertyInformation
                ' lists them; the values are boxed copies of the fields taken at build time.
                m_items.Add("BankingCloseID", _bankingCloseID)
                m_items.Add("TransactionDate", _transactionDate)
                m_items.Add("Collected", _collected)
                m_items.Add("DailyAmountTotal", _dailyAmountTotal)
                m_items.Add("DailyAmountCollectedTotal", _dailyAmountCollectedTotal)
                m_items.Add("DailyVarianceTotal", _dailyVarianceTotal)
                m_items.Add("WeeklyAmountTotal", _weeklyAmountTotal)
                m_items.Add("WeeklyAmountCollectedTotal", _weeklyAmountCollectedTotal)
                m_items.Add("WeeklyVarianceTotal", _weeklyVarianceTotal)
            End If
            Return m_items
        End Get
    End Property

    Private Shared m_empty As BankingVoucherReconTotal
    Public Shared ReadOnly Property Empty() As BankingVoucherReconTotal
        Get
            ' The sentinel is created on first access and kept in a shared field, so each later
            ' call returns that same instance and any change made to it is seen by all callers.
            If (m_empty Is Nothing) Then
                Dim emptyInstance As New BankingVoucherReconTotal()
                With emptyInstance
                    ' Assigned through the setters on a default instance: BankingCloseID moves
                    ' from 0 to Int64.MinValue and raises a change event, and each decimal
                    ' likewise moves from 0 to Decimal.MinValue.
                    .BankingCloseID = Int64.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    ' False already equals the Boolean default, so this setter call changes
                    ' nothing and raises no event.
                    .Collected = False
                    .DailyAmountTotal = Decimal.MinValue
                    .DailyAmountCollectedTotal = Decimal.MinValue
                    .DailyVarianceTotal = Decimal.MinValue
                    .WeeklyAmountTotal = Decimal.MinValue
                    .WeeklyAmountCollectedTotal = Decimal.MinValue
                    .WeeklyVarianceTotal = Decimal.MinValue
                End With
                m_empty = emptyInstance
            End If
            Return m_empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' PropertyInformation
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on every call from reflection lookups by name; Type.GetProperty
        ' returns Nothing for a name that no longer matches a public property, so renaming a
        ' property needs the string here, in Items and in both loading constructors changed
        ' together.
        Dim pic As New PropertyInfoCollection()
        Dim type As Type = GetType(BankingVoucherReconTotal)
        pic.Add(type.GetProperty("BankingCloseID"))
        pic.Add(type.GetProperty("TransactionDate"))
        pic.Add(type.GetProperty("Collected"))
        pic.Add(type.GetProperty("DailyAmountTotal"))
        pic.Add(type.GetProperty("DailyAmountCollectedTotal"))
        pic.Add(type.GetProperty("DailyVarianceTotal"))
        pic.Add(type.GetProperty("WeeklyAmountTotal"))
        pic.Add(type.GetProperty("WeeklyAmountCollectedTotal"))
        pic.Add(type.GetProperty("WeeklyVarianceTotal"))
        Return pic
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' ReaderPropertyInformation
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Readers get exactly the same nine properties, in the same order, as PropertyInformation.
        Return BankingVoucherReconTotal.PropertyInformation()
    End Function

#End Region

End Class

#End Region
