Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities


Namespace Sales
''' <summary>
''' TRANSACTION TAX DETAIL TYPE VALUE OBJECT 
''' </summary>
<Serializable()> _
Public Class TaxDetailType
    Inherits EntityBase


    Public Overridable Property TransactionTaxDetailID As Long
        Get
            Return _transactionTaxDetailID
        End Get
        Set(value As Long)
            ' Boxing a Long never yields Nothing, so the null tests here are always false and only
            ' Equals decides. Setting the same ID again raises no PropertyChanged and keeps the
            ' Items cache.
            If CObj(_transactionTaxDetailID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _transactionTaxDetailID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_transactionTaxDetailID) Is Nothing) Then

                _transactionTaxDetailID = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("TransactionTaxDetailID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionTaxDetailID As Long

    Public Overridable Property TransactionSummaryID As Long
        Get
            Return _transactionSummaryID
        End Get
        Set(value As Long)
            If CObj(_transactionSummaryID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _transactionSummaryID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_transactionSummaryID) Is Nothing) Then

                _transactionSummaryID = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSummaryID As Long

    Public Overridable Property TaxDetailTypeID As Short
        Get
            Return _taxDetailTypeID
        End Get
        Set(value As Short)
            If CObj(_taxDetailTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _taxDetailTypeID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_taxDetailTypeID) Is Nothing) Then

                _taxDetailTypeID = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("TaxDetailTypeID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxDetailTypeID As Short

    Public Overridable Property Amount As Decimal
        Get
            Return _amount
        End Get
        Set(value As Decimal)
            ' Decimal equality ignores scale. Changing 1.0 to 1.00 counts as no change, so nothing
            ' is raised and the field keeps 1.0.
            If CObj(_amount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _amount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_amount) Is Nothing) Then

                _amount = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amount As Decimal

    Public Overridable Property Code As String
        Get
            Return _code
        End Get
        Set(value As String)
            ' String Equals is ordinal and case-sensitive. "vat" to "VAT" raises a change, Nothing
            ' to Nothing does not, and Nothing to "" does.
            If _code Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _code.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _code Is Nothing) Then

                _code = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("Code")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _code As String

    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            If _description Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _description Is Nothing) Then

                _description = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor for loading all the fields
    ''' </summary>
    Public Sub New(ByVal transactionTaxDetailID As Long, ByVal transactionSummaryID As Long, ByVal taxDetailTypeID As Short, ByVal amount As Decimal, ByVal code As String, ByVal description As String)
        ' Fields are written directly, so no PropertyChanged is raised while constructing.
        _transactionTaxDetailID = transactionTaxDetailID
        _transactionSummaryID = transactionSummaryID
        _taxDetailTypeID = taxDetailTypeID
        _amount = amount
        _code = code
        _description = description
    End Sub

    ''' <summary>
    ''' Constructor to build object from an IDataReader
    ''' </summary>
    ''' <param name="reader">IDataReader to read from</param>
    ''' <remarks>Closes the reader after processing.</remarks>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Constructor to build the object from an IDataReader and determine whether the reader should be closed afterwards or not
    ''' </summary>
    ''' <param name="reader">IDataReader to read</param>
    ''' <param name="closeAfterRead">boolean indicating whether or not to close the reader after reading</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads the row the reader is already on, so the caller must have called Read. Each third
        ' argument is the fallback, and the numeric fallbacks are the same MinValue sentinels that
        ' Empty uses.
        _transactionTaxDetailID = DataHelper.TryGetValueFromReader(reader, "TransactionTaxDetailID", Long.MinValue)
        _transactionSummaryID = DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", Long.MinValue)
        _taxDetailTypeID = DataHelper.TryGetValueFromReader(reader, "TaxDetailTypeID", [Int16].MinValue)
        _amount = DataHelper.TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
        ' Strings fall back to Nothing here, but to String.Empty in the dictionary constructor and
        ' in Empty. A missing Code therefore compares differently depending on where the object
        ' came from.
        _code = DataHelper.TryGetValueFromReader(reader, "Code", DirectCast(Nothing, String))
        _description = DataHelper.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))
        ' The list constructors pass False so that one reader can fill many objects row by row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' IDictionary based constructor
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same keys and numeric fallbacks as the reader constructor. Only the string
        ' fallback differs.
        _transactionTaxDetailID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionTaxDetailID", Long.MinValue)
        _transactionSummaryID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Long.MinValue)
        _taxDetailTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "TaxDetailTypeID", [Int16].MinValue)
        _amount = DataHelper.TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
        _code = DataHelper.TryGetValueFromDictionary(dictionary, "Code", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
    End Sub

    ''' <summary>
    ''' Returns the object as a dictionary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and kept until a setter changes a value. Keys equal the property
            ' names, and each value is boxed as it stood when the dictionary was built.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("TransactionTaxDetailID", _transactionTaxDetailID)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("TaxDetailTypeID", _taxDetailTypeID)
                _items.Add("Amount", _amount)
                _items.Add("Code", _code)
                _items.Add("Description", _description)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Empty Object
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TaxDetailType
        Get
            ' Built once on first access and shared by every caller, so setting a property on
            ' Empty changes it for all of them. The setters run here, so PropertyChanged fires
            ' while it is built.
            If _empty Is Nothing Then
                Dim emptyInstance As New TaxDetailType()
                With emptyInstance
                    .TransactionTaxDetailID = Long.MinValue
                    .TransactionSummaryID = Long.MinValue
                    .TaxDetailTypeID = [Int16].MinValue
                    .Amount = Decimal.MinValue
                    .Code = String.Empty
                    .Description = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TaxDetailType

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As New PropertyInfoCollection()
        Dim tType As Type = GetType(TaxDetailType)

        ' These names and this order are what ReaderPropertyInformation hands to CreateReader. A
        ' name that matches no public property makes GetProperty return Nothing.
        props.Add(tType.GetProperty("TransactionTaxDetailID"))
        props.Add(tType.GetProperty("TransactionSummaryID"))
        props.Add(tType.GetProperty("TaxDetailTypeID"))
        props.Add(tType.GetProperty("Amount"))
        props.Add(tType.GetProperty("Code"))
        props.Add(tType.GetProperty("Description"))
        Return props
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Readers get exactly the PropertyInformation set. Exposing different columns to readers
        ' only needs this method to change.
        Return PropertyInformation()
    End Function


End Class

''' <summary>
''' Collection class which is strongly typed for TaxDetailType objects
''' </summary>
<Serializable()> _
Public Class TaxDetailTypeList
    Inherits List(Of TaxDetailType)

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor which will initialize the list to the IEnumerable collection passed in
    ''' </summary>
    ''' <param name="collection">Items with which to seed the list</param>
    Public Sub New(ByVal collection As IEnumerable(Of TaxDetailType))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Constructor which loads the list with the contents of the passed-in IDataReader and
    ''' closes the reader after loading
    ''' </summary>
    ''' <param name="reader">IDataReader to be used in populating the TaxDetailTypeList</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Constructor which loads the list with the contents of the passed-in IDataReader and
    ''' determines whether or not the reader should be closed after the list is loaded.
    ''' </summary>
    ''' <param name="reader">IDataReader to be used in populating the TaxDetailTypeList</param>
    ''' <param name="closeAfterRead">boolean indicating whether or not the reader should be closed after being read</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row is read with closeAfterRead False so the reader stays open for the next Read. A
        ' result with no rows gives an empty list.
        Try
            While reader.Read()
                MyBase.Add(New TaxDetailType(reader, False))
            End While
        Finally
            ' The IsClosed check skips Close on a reader that is already closed.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts this list into a list of EntityBase objects
    ''' </summary>
    ''' <returns>A new List(Of EntityBase) object</returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same item instances, so edits to an item show in both lists.
        ' Adding or removing items does not.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Creates a <see cref="MxBusinessObjectDataReader">MxBusinessObjectDataReader</see> 
    ''' object around the current collection.
    ''' </summary>
    ''' <returns>A new <c>MxBusinessObjectDataReader</c> object</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of TaxDetailType)
        ' Columns come from TaxDetailType.ReaderPropertyInformation, in that order.
        Return New MxBusinessObjectDataReader(Of TaxDetailType)(Me, TaxDetailType.ReaderPropertyInformation())
    End Function

End Class

''' <summary>
''' Collection class which is strongly typed for TransactionTaxDetail objects
''' </summary>
<Serializable()> _
Public Class TransactionTaxDetailList
    Inherits List(Of TransactionTaxDetail)

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor which will initialize the list to the IEnumerable collection passed in
    ''' </summary>
    ''' <param name="collection">Items with which to seed the list</param>
    Public Sub New(ByVal collection As IEnumerable(Of TransactionTaxDetail))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Constructor which loads the list with the contents of the passed-in IDataReader and
    ''' closes the reader after loading
    ''' </summary>
    ''' <param name="reader">IDataReader to be used in populating the TransactionTaxDetailList</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Constructor which loads the list with the contents of the passed-in IDataReader and
    ''' determines whether or not the reader should be closed after the list is loaded.
    ''' </summary>
    ''' <param name="reader">IDataReader to be used in populating the TransactionTaxDetailList</param>
    ''' <param name="closeAfterRead">boolean indicating whether or not the reader should be closed after being read</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Uses the same loading rule as TaxDetailTypeList. Rows are read without closing, then the
        ' reader is closed once if asked and still open.
        Try
            While reader.Read()
                MyBase.Add(New TransactionTaxDetail(reader, False))
            End While
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts this list into a list of EntityBase objects
    ''' </summary>
    ''' <returns>A new List(Of EntityBase) object</returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same item instances as this one.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Creates a <see cref="MxBusinessObjectDataReader">MxBusinessObjectDataReader</see> 
    ''' object around the current collection.
    ''' </summary>
    ''' <returns>A new <c>MxBusinessObjectDataReader</c> object</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionTaxDetail)
        Return New MxBusinessObjectDataReader(Of TransactionTaxDetail)(Me, TransactionTaxDetail.ReaderPropertyInformation())
    End Function

End Class

End Namespace
