' Holds one row of a cash banking reconciliation result as thirteen typed values, with a companion
' list type that loads many such rows from a data reader. A record can be filled from constructor
' arguments, from the current row of an IDataReader, or from a dictionary keyed by the same column
' names. Each property setter compares the new value with the old, stores it, drops the cached
' Items dictionary and raises a change notification. Items is rebuilt from the fields on the next
' read. PropertyInformation lists the properties by name for CreateReader, which exposes a list
' through the utility reader type.
Namespace Reporting
''' <summary>
''' One record of thirteen values; the class is Serializable, while Items is marked XmlIgnore so XML
''' serialization skips the cache.
''' </summary>
<Serializable()> _
Public Class CashReconciliationBanking
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Constructors "

    ' Default constructor.
    Public Sub New()


    End Sub


    ' Constructor which accepts initialization of properties.
    Public Sub New(ByVal Entity As System.String, ByVal SumActualAmount As System.Decimal, ByVal ReceiptNo As System.String, ByVal chubbGroup As System.String, ByVal chubbGroupOrder As System.String, ByVal DropDateTime As System.DateTime, ByVal TransactionDate As System.DateTime, ByVal StartWeek As System.DateTime, ByVal EndWeek As System.DateTime, ByVal DroppedByUserName As System.String, ByVal DroppedByName As System.String, ByVal WitnessUserName As System.String, ByVal WitnessName As System.String)
        ' Fields are assigned directly rather than through the setters, so no change notification
        ' is raised here; _Items is still Nothing at this point, so Items will build from these
        ' values on first read.
        _Entity = Entity
        _SumActualAmount = SumActualAmount
        _ReceiptNo = ReceiptNo
        _chubbGroup = chubbGroup
        _chubbGroupOrder = chubbGroupOrder
        _DropDateTime = DropDateTime
        _TransactionDate = TransactionDate
        _StartWeek = StartWeek
        _EndWeek = EndWeek
        _DroppedByUserName = DroppedByUserName
        _DroppedByName = DroppedByName
        _WitnessUserName = WitnessUserName
        _WitnessName = WitnessName
    End Sub


    ''' <summary>
    ''' Passing True means the reader is closed once this one record is filled, so this overload
    ''' suits a reader holding a single wanted row, not a loop over many rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ' Constructor which initializes itself from a data reader.
    Public Sub New(ByVal reader As IDataReader, ByVal CloseAfterRead As Boolean)
        ' No Read call is made here, so the caller must already have moved the reader onto the
        ' wanted row. Each column is looked up by the exact string given, and the last argument is
        ' the fallback handed to the helper.
        _Entity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "Entity", Nothing)
        _SumActualAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "SumActualAmount", Decimal.Zero)
        _ReceiptNo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "ReceiptNo", Nothing)
        _chubbGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "chubbGroup", Nothing)
        _chubbGroupOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "chubbGroupOrder", Nothing)
        _DropDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "DropDateTime", DateTime.MinValue)
        _TransactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "TransactionDate", DateTime.MinValue)
        _StartWeek = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "StartWeek", DateTime.MinValue)
        _EndWeek = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "EndWeek", DateTime.MinValue)
        _DroppedByUserName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "DroppedByUserName", Nothing)
        _DroppedByName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "DroppedByName", Nothing)
        _WitnessUserName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "WitnessUserName", Nothing)
        _WitnessName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "WitnessName", Nothing)
        ' Closing comes after every field has been read. CashReconciliationBankingList passes
        ' False so the reader stays open for the next row.
        If (CloseAfterRead) Then reader.Close()
    End Sub

    ' Constructor which initializes itself from a dictionary.
    Public Sub New(ByVal dictionary As IDictionary)
        ' Keys match the reader column names, so a dictionary built from Items can be fed back
        ' through this constructor.
        _Entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Entity", Nothing)
        _SumActualAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SumActualAmount", Decimal.Zero)
        ' Unlike the reader constructor, a missing ReceiptNo falls back to String.Empty here. A
        ' record built from a dictionary without that key therefore holds "", while one built from
        ' a reader holds Nothing; Empty also uses String.Empty.
        _ReceiptNo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "ReceiptNo", String.Empty)
        _chubbGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "chubbGroup", Nothing)
        _chubbGroupOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "chubbGroupOrder", Nothing)
        _DropDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "DropDateTime", DateTime.MinValue)
        _TransactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "TransactionDate", DateTime.MinValue)
        _StartWeek = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "StartWeek", DateTime.MinValue)
        _EndWeek = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "EndWeek", DateTime.MinValue)
        _DroppedByUserName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "DroppedByUserName", Nothing)
        _DroppedByName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "DroppedByName", Nothing)
        _WitnessUserName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "WitnessUserName", Nothing)
        _WitnessName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "WitnessName", Nothing)
    End Sub

#End Region 'Constructors

#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _Entity As System.String
    Public Overridable Property Entity() As System.String
        Get
            Return _Entity
        End Get
        Set(ByVal value As System.String)
            ' AndAlso binds tighter than OrElse, so there are three cases: old Nothing and new
            ' set; both set and unequal; or new Nothing and old set. The first case is tested
            ' before _Entity.Equals runs, so Equals is never called on a Nothing field. For
            ' example, Nothing to "A" fires, and "A" to "a" fires because String.Equals is ordinal
            ' and case-sensitive. Nothing to Nothing and "A" to "A" change nothing and raise
            ' nothing.
            If _Entity Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing AndAlso Not _Entity.Equals(value)) OrElse _
                     (value Is Nothing AndAlso Not _Entity Is Nothing)) Then
                _Entity = value
                ' Clearing the cache makes the next Items read rebuild from current fields;
                ' without it Items would keep returning the old value. Every setter in this class
                ' does the same.
                _Items = Nothing
                ' Raised only after both the field and the cache are updated, so anything
                ' triggered by the notification that reads the property or Items sees the new
                ' value.
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _SumActualAmount As System.Decimal
    Public Overridable Property SumActualAmount() As System.Decimal
        Get
            Return _SumActualAmount
        End Get
        Set(value As System.Decimal)
            ' CObj boxes a Decimal, so it is never Nothing. The first and third cases are always
            ' false, and the decision rests on Equals alone. Decimal.Equals compares numeric value
            ' regardless of scale, so setting 10.50 over 10.5 raises nothing, while 10.5 to 10.6
            ' fires.
            If CObj(_SumActualAmount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _SumActualAmount.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_SumActualAmount) Is Nothing)) Then
                _SumActualAmount = value
                _Items = Nothing
                OnPropertyChanged("SumActualAmount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ReceiptNo As System.String
    Public Overridable Property ReceiptNo() As System.String
        Get
            Return _ReceiptNo
        End Get
        Set(ByVal value As System.String)
            If _ReceiptNo Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing AndAlso Not _ReceiptNo.Equals(value)) OrElse _
                     (value Is Nothing AndAlso Not _ReceiptNo Is Nothing)) Then
                _ReceiptNo = value
                _Items = Nothing
                OnPropertyChanged("ReceiptNo")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _chubbGroup As System.String
    Public Overridable Property chubbGroup() As System.String
        Get
            Return _chubbGroup
        End Get
        Set(ByVal value As System.String)
            If _chubbGroup Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing AndAlso Not _chubbGroup.Equals(value)) OrElse _
                     (value Is Nothing AndAlso Not _chubbGroup Is Nothing)) Then
                _chubbGroup = value
                _Items = Nothing
                OnPropertyChanged("chubbGroup")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _chubbGroupOrder As System.String
    Public Overridable Property chubbGroupOrder() As System.String
        Get
            Return _chubbGroupOrder
        End Get
        Set(ByVal value As System.String)
            If _chubbGroupOrder Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing AndAlso Not _chubbGroupOrder.Equals(value)) OrElse _
                     (value Is Nothing AndAlso Not _chubbGroupOrder Is Nothing)) Then
                _chubbGroupOrder = value
                _Items = Nothing
                OnPropertyChanged("chubbGroupOrder")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _DropDateTime As System.DateTime
    Public Overridable Property DropDateTime() As System.DateTime
        Get
            Return _DropDateTime
        End Get
        Set(ByVal value As System.DateTime)
            ' DateTime.Equals compares ticks only, so a value with the same ticks but a different
            ' Kind counts as unchanged and raises nothing.
            If CObj(_DropDateTime) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _DropDateTime.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_DropDateTime) Is Nothing)) Then
                _DropDateTime = value
                _Items = Nothing
                OnPropertyChanged("DropDateTime")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _TransactionDate As System.DateTime
    Public Overridable Property TransactionDate() As System.DateTime
        Get
            Return _TransactionDate
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_TransactionDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _TransactionDate.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_TransactionDate) Is Nothing)) Then
                _TransactionDate = value
                _Items = Nothing
                OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _StartWeek As System.DateTime
    Public Overridable Property StartWeek() As System.DateTime
        Get
            Return _StartWeek
        End Get
        Set(ByVal value As System.DateTime)
            ' Each week bound is checked only against its own old value; nothing here requires
            ' StartWeek to precede EndWeek.
            If CObj(_StartWeek) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _StartWeek.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_StartWeek) Is Nothing)) Then
                _StartWeek = value
                _Items = Nothing
                OnPropertyChanged("StartWeek")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _EndWeek As System.DateTime
    Public Overridable Property EndWeek() As System.DateTime
        Get
            Return _EndWeek
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_EndWeek) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _EndWeek.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_EndWeek) Is Nothing)) Then
                _EndWeek = value
                _Items = Nothing
                OnPropertyChanged("EndWeek")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _DroppedByUserName As System.String
    Public Overridable Property DroppedByUserName() As System.String
        Get
            Return _DroppedByUserName
        End Get
        Set(ByVal value As System.String)
            If _DroppedByUserName Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing AndAlso Not _DroppedByUserName.Equals(value)) OrElse _
                     (value Is Nothing AndAlso Not _DroppedByUserName Is Nothing)) Then
                _DroppedByUserName = value
                _Items = Nothing
                OnPropertyChanged("DroppedByUserName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _DroppedByName As System.String
    Public Overridable Property DroppedByName() As System.String
        Get
            Return _DroppedByName
        End Get
        Set(ByVal value As System.String)
            If _DroppedByName Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing AndAlso Not _DroppedByName.Equals(value)) OrElse _
                     (value Is Nothing AndAlso Not _DroppedByName Is Nothing)) Then
                _DroppedByName = value
                _Items = Nothing
                OnPropertyChanged("DroppedByName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _WitnessUserName As System.String
    Public Overridable Property WitnessUserName() As System.String
        Get
            Return _WitnessUserName
        End Get
        Set(ByVal value As System.String)
            If _WitnessUserName Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing AndAlso Not _WitnessUserName.Equals(value)) OrElse _
                     (value Is Nothing AndAlso Not _WitnessUserName Is Nothing)) Then
                _WitnessUserName = value
                _Items = Nothing
                OnPropertyChanged("WitnessUserName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _WitnessName As System.String
    Public Overridable Property WitnessName() As System.String
        Get
            Return _WitnessName
        End Get
        Set(ByVal value As System.String)
            If _WitnessName Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing AndAlso Not _WitnessName.Equals(value)) OrElse _
                     (value Is Nothing AndAlso Not _WitnessName Is Nothing)) Then
                _WitnessName = value
                _Items = Nothing
                OnPropertyChanged("WitnessName")
            End If
        End Set
    End Property


#End Region 'Properties

    ''' <summary>
    ''' Nothing means the cache is unbuilt or out of date; every setter resets it to Nothing.
    ''' </summary>
    Private _Items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily from the current fields. Value-type fields are boxed into the
            ' dictionary, so editing an entry does not change the property. A later setter
            ' replaces the dictionary instead of updating it, so a caller still holding an earlier
            ' dictionary keeps the old values.
            If (_Items Is Nothing) Then
                _Items = New Dictionary(Of String, Object)
                ' Dictionary.Add throws on a repeated key, so each key here must be unique; they
                ' match the property and column names used by the constructors.
                _Items.Add("Entity", _Entity)
                _Items.Add("SumActualAmount", _SumActualAmount)
                _Items.Add("ReceiptNo", _ReceiptNo)
                _Items.Add("chubbGroup", _chubbGroup)
                _Items.Add("chubbGroupOrder", _chubbGroupOrder)
                _Items.Add("DropDateTime", _DropDateTime)
                _Items.Add("TransactionDate", _TransactionDate)
                _Items.Add("StartWeek", _StartWeek)
                _Items.Add("EndWeek", _EndWeek)
                _Items.Add("DroppedByUserName", _DroppedByUserName)
                _Items.Add("DroppedByName", _DroppedByName)
                _Items.Add("WitnessUserName", _WitnessUserName)
                _Items.Add("WitnessName", _WitnessName)
            End If
            Return _Items
        End Get
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _Empty As CashReconciliationBanking
    Public Shared ReadOnly Property Empty() As CashReconciliationBanking
        Get
            ' Created on the first access only; every later call returns the same object. A value
            ' set on it through a setter is therefore seen by every later caller of Empty.
            If _Empty Is Nothing Then
                Dim emptyInstance As New CashReconciliationBanking
                With emptyInstance
                    ' On a fresh instance, setting Nothing, Decimal.Zero or DateTime.MinValue
                    ' matches the existing default, so those setters raise nothing. ReceiptNo
                    ' moves from Nothing to String.Empty and does raise a change.
                    .Entity = Nothing
                    .SumActualAmount = Decimal.Zero
                    .ReceiptNo = String.Empty
                    .chubbGroup = Nothing
                    .chubbGroupOrder = Nothing
                    .DropDateTime = DateTime.MinValue
                    .TransactionDate = DateTime.MinValue
                    .StartWeek = DateTime.MinValue
                    .EndWeek = DateTime.MinValue
                    .DroppedByUserName = Nothing
                    .DroppedByName = Nothing
                    .WitnessUserName = Nothing
                    .WitnessName = Nothing
                End With
                _Empty = emptyInstance
            End If
            Return _Empty
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member of the same name. Type.GetProperty returns Nothing for a name
    ''' it cannot find, so renaming a property without updating its string here adds Nothing to the
    ''' collection. A new collection is built on every call, in the order listed.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoCollection As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(CashReconciliationBanking)
            infoCollection.Add(.GetProperty("Entity"))
            infoCollection.Add(.GetProperty("SumActualAmount"))
            infoCollection.Add(.GetProperty("ReceiptNo"))
            infoCollection.Add(.GetProperty("chubbGroup"))
            infoCollection.Add(.GetProperty("chubbGroupOrder"))
            infoCollection.Add(.GetProperty("DropDateTime"))
            infoCollection.Add(.GetProperty("TransactionDate"))
            infoCollection.Add(.GetProperty("StartWeek"))
            infoCollection.Add(.GetProperty("EndWeek"))
            infoCollection.Add(.GetProperty("DroppedByUserName"))
            infoCollection.Add(.GetProperty("DroppedByName"))
            infoCollection.Add(.GetProperty("WitnessUserName"))
            infoCollection.Add(.GetProperty("WitnessName"))
        End With
        Return infoCollection
    End Function

    ''' <summary>
    ''' Returns a freshly built copy of the PropertyInformation set; CreateReader uses this member.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

''' <summary>
''' A typed list of CashReconciliationBanking records that can be filled straight from a multi-row
''' reader.
''' </summary>
<Serializable()> _
Public Class CashReconciliationBankingList
    Inherits List(Of CashReconciliationBanking)

#Region " Constructors "

    ' Constructor which initializes list with a collection.
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Copies the element references from the collection; the records themselves are shared with
    ''' the source.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of CashReconciliationBanking))
        MyBase.New(collection)
    End Sub

    ' Constructor which initializes itself from a data reader.
    Public Sub New(ByVal reader As IDataReader)
        ' Passing True means the reader is closed after the last row is loaded.
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal CloseAfterRead As Boolean)
        'Load the list
        MyBase.New()
        Try
            ' Each row is built with False so the record constructor leaves the reader open;
            ' closing it inside the loop would leave the later rows unread.
            While reader.Read
                MyBase.Add(New CashReconciliationBanking(reader, False))
            End While
        Finally
            'Close the reader
            If Not reader.IsClosed Then
                ' The Finally block runs even when a row constructor throws, so with True the
                ' reader is closed on failure too, and the IsClosed test avoids a second Close.
                ' With False the caller keeps ownership, and the reader is left past its last row.
                If CloseAfterRead Then reader.Close()
            End If
        End Try
    End Sub


#End Region 'Constructors

#Region " Methods "

    ''' <summary>
    ''' ToArray copies references into a new list typed as the base class. Adding to or removing
    ''' from the result leaves this list unchanged, but the records are shared.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CashReconciliationBanking)
        ' Hands this list and the property set from ReaderPropertyInformation to the utility
        ' reader, so the properties named there decide what that reader is given.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CashReconciliationBanking)(Me, CashReconciliationBanking.ReaderPropertyInformation)
    End Function

#End Region 'Methods

End Class
End Namespace
