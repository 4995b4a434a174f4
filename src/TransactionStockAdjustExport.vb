' Carries one stock adjustment row of six strings, a DateTime and a Double as an EntityBase
' entity, filled from eight values, the current row of an IDataReader, an IDictionary, or left
' empty. Setters keep each field, the cached Items map and OnPropertyChanged in step. The value,
' reader and dictionary constructors write fields directly without notices. Empty shares one
' instance holding String.Empty, MxConstants.DATETIME_NULL and Double.MinValue, and
' PropertyInformation fixes the order of the eight properties used by
' TransactionStockAdjustExportList.CreateReader.
#If DEBUG Then
#End If

Option Strict On
Option Explicit On

Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization

<Serializable()> _
Public Class TransactionStockAdjustExport
    Inherits EntityBase

#Region " Private Members "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyDate As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _unit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _type As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _source As String

#End Region

#Region " Public Properties "

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' The first clause short-circuits before _storeNumber.Equals could run on Nothing.
            ' Nothing to "A" or "A" to Nothing counts as a change; Nothing to Nothing does not.
            ' "A" to "a" does count, because String.Equals is ordinal and case-sensitive, and
            ' Nothing and String.Empty are treated as different values.
            If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing)) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            If (_reason Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _reason.Equals(value)) OrElse (value Is Nothing AndAlso _reason IsNot Nothing)) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property

    Public Overridable Property ApplyDate() As System.DateTime
        Get
            Return _applyDate
        End Get
        Set(ByVal value As System.DateTime)
            ' Boxing a DateTime never yields Nothing, so only Equals decides, and DateTime.Equals
            ' compares ticks alone. Assigning the same moment with a different Kind raises no
            ' notice and keeps the old Kind.
            If (CObj(_applyDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _applyDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_applyDate) IsNot Nothing)) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property

    Public Overridable Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            ' As with ApplyDate, only Equals decides. Double.Equals treats NaN as equal to NaN, so
            ' assigning NaN twice raises one notice.
            If (CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _quantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing)) Then
                _quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property

    Public Overridable Property Unit() As String
        Get
            Return _unit
        End Get
        Set(ByVal value As String)
            If (_unit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _unit.Equals(value)) OrElse (value Is Nothing AndAlso _unit IsNot Nothing)) Then
                _unit = value
                _items = Nothing
                OnPropertyChanged("Unit")
            End If
        End Set
    End Property

    Public Overridable Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            If (_type Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (value Is Nothing AndAlso _type IsNot Nothing)) Then
                _type = value
                _items = Nothing
                OnPropertyChanged("Type")
            End If
        End Set
    End Property

    Public Overridable Property Source() As String
        Get
            Return _source
        End Get
        Set(ByVal value As String)
            If (_source Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _source.Equals(value)) OrElse (value Is Nothing AndAlso _source IsNot Nothing)) Then
                _source = value
                _items = Nothing
                OnPropertyChanged("Source")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
        ' Allow empty object
    End Sub
    ''' <summary>
    ''' Assigns fields directly, so no change notice is raised and Nothing strings are stored as
    ''' given.
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, ByVal itemCode As String, ByVal reason As String, _
                   ByVal applyDate As System.DateTime, ByVal quantity As Double, ByVal unit As String, _
                   ByVal type As String, ByVal source As String)

        _storeNumber = storeNumber
        _itemCode = itemCode
        _reason = reason
        _applyDate = applyDate
        _quantity = quantity
        _unit = unit
        _type = type
        _source = source
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is on without calling Read. Nothing is passed as the default for
    ''' each string column, where the dictionary constructor passes String.Empty, so a reader-built
    ''' and a dictionary-built entity can differ in those fields and in Items.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _reason = DataHelper.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
        ' MxConstants.DATETIME_NULL and Double.MinValue are the defaults for the two non-string
        ' columns, the same values Empty uses.
        _applyDate = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "ApplyDate", MxConstants.DATETIME_NULL)
        _quantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)
        _unit = DataHelper.TryGetValueFromReader(Of String)(reader, "Unit", Nothing)
        _type = DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        _source = DataHelper.TryGetValueFromReader(Of String)(reader, "Source", Nothing)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The defaults passed here, String.Empty, MxConstants.DATETIME_NULL and Double.MinValue, are
    ''' the same values Empty holds.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _reason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reason", String.Empty)
        _applyDate = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
        _quantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
        _unit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Unit", String.Empty)
        _type = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
        _source = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Source", String.Empty)
    End Sub

#End Region

#Region " Change Tracking "

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from processing the Dictionary, a type it cannot serialize.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once from all eight fields, keyed by property name, and reused until a setter
            ' that changes a value resets _items to Nothing. Callers receive this cached
            ' dictionary itself.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Reason", _reason)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("Quantity", _quantity)
                _items.Add("Unit", _unit)
                _items.Add("Type", _type)
                _items.Add("Source", _source)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Empty Object Pattern "

    Public Shared ReadOnly Property Empty() As TransactionStockAdjustExport

        Get
            ' The string setters each raise a notice here because Nothing differs from
            ' String.Empty. Once stored, the same instance is returned to every caller, so a
            ' change made to it is seen by all.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionStockAdjustExport()

                With emptyInstance
                    .StoreNumber = String.Empty
                    .ItemCode = String.Empty
                    .Reason = String.Empty
                    .ApplyDate = MxConstants.DATETIME_NULL
                    .Quantity = Double.MinValue
                    .Unit = String.Empty
                    .Type = String.Empty
                    .Source = String.Empty

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionStockAdjustExport

#End Region

#Region " Property Information "

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim propertyInfoCollection As New PropertyInfoCollection()
        ' Qualified as System.Type because inside this class the bare name Type resolves to the
        ' Type property.
        Dim type As System.Type = GetType(TransactionStockAdjustExport)

        ' GetProperty matches by name and yields Nothing for a name with no matching property, so
        ' these strings must track any renamed property.
        propertyInfoCollection.Add(type.GetProperty("StoreNumber"))
        propertyInfoCollection.Add(type.GetProperty("ItemCode"))
        propertyInfoCollection.Add(type.GetProperty("Reason"))
        propertyInfoCollection.Add(type.GetProperty("ApplyDate"))
        propertyInfoCollection.Add(type.GetProperty("Quantity"))
        propertyInfoCollection.Add(type.GetProperty("Unit"))
        propertyInfoCollection.Add(type.GetProperty("Type"))
        propertyInfoCollection.Add(type.GetProperty("Source"))

        Return propertyInfoCollection
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, and it is what
    ''' TransactionStockAdjustExportList.CreateReader passes along.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()
    End Function

#End Region

End Class
