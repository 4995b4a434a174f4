' Holds one item's tax settings: a taxable flag, a tax code, a tax value, and the dates the tax
' starts and stops applying. Values come from explicit arguments, a DataRow, a data reader's
' current row or a dictionary, with a fixed fallback for each column. Items builds a name-to-value
' dictionary on first read and caches it, and every setter that stores a new value clears that
' cache and raises a change notification. The default IsTaxable property uses those fallbacks to
' decide whether the tax applies on a given date.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data.DataHelper

Imports RENVATEC.Utilities

<Serializable()> Public Class EntityItemTax
    Inherits EntityBase

    ''' <summary>
    ''' The fields keep their type defaults here, so TaxCodeID and Tax are 0 and the dates are
    ''' Date.MinValue. These differ from the Short.MinValue, Double.MinValue and DATETIME_NULL
    ''' fallbacks used by the other constructors and by Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly instead of going through the setters, so no change notification
    ''' is raised and the Items cache stays empty.
    ''' </summary>
    Public Sub New( _
    ByVal taxableFlag As Short, _
    ByVal taxCodeID As Short, _
    ByVal taxEffectiveFrom As Date, _
    ByVal tax As Double, _
    ByVal taxDiscontinueFrom As Date)
        _taxableFlag = taxableFlag
        _taxCodeID = taxCodeID
        _taxEffectiveFrom = taxEffectiveFrom
        _tax = tax
        _taxDiscontinueFrom = taxDiscontinueFrom
    End Sub

    ''' <summary>
    ''' The third argument of each helper call is the fallback for that column, and these match the
    ''' values Empty assigns.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _taxableFlag = TryGetValueFromRow(row, "TaxableFlag", CShort(0))
        _taxCodeID = TryGetValueFromRow(row, "TaxCodeID", CShort(Short.MinValue))
        _taxEffectiveFrom = TryGetValueFromRow(row, "TaxEffectiveFrom", MxConstants.DATETIME_NULL)
        _tax = TryGetValueFromRow(row, "Tax", Double.MinValue)
        _taxDiscontinueFrom = TryGetValueFromRow(row, "TaxDiscontinueFrom", MxConstants.DATETIME_NULL)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' When closeAfterRead is True the reader is closed right after these reads, so it cannot yield
    ''' further rows. Pass False to build several entities from one reader. The single-argument
    ''' overload passes True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _taxableFlag = TryGetValueFromReader(reader, "TaxableFlag", CShort(0))
        _taxCodeID = TryGetValueFromReader(reader, "TaxCodeID", CShort(Short.MinValue))
        _taxEffectiveFrom = TryGetValueFromReader(reader, "TaxEffectiveFrom", MxConstants.DATETIME_NULL)
        _tax = TryGetValueFromReader(reader, "Tax", Double.MinValue)
        _taxDiscontinueFrom = TryGetValueFromReader(reader, "TaxDiscontinueFrom", MxConstants.DATETIME_NULL)

        If closeAfterRead Then : reader.Close() : End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _taxableFlag = TryGetValueFromDictionary(dictionary, "TaxableFlag", CShort(0))
        _taxCodeID = TryGetValueFromDictionary(dictionary, "TaxCodeID", CShort(Short.MinValue))
        _taxEffectiveFrom = TryGetValueFromDictionary(dictionary, "TaxEffectiveFrom", MxConstants.DATETIME_NULL)
        _tax = TryGetValueFromDictionary(dictionary, "Tax", Double.MinValue)
        _taxDiscontinueFrom = TryGetValueFromDictionary(dictionary, "TaxDiscontinueFrom", MxConstants.DATETIME_NULL)
    End Sub

#Region " Public Properties "

    ''' <summary>
    ''' The keys use the same names as the constructor columns and PropertyInformation. The values
    ''' are boxed copies, so each setter resets _items to force a rebuild rather than returning
    ''' stale values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("TaxableFlag", _taxableFlag)
                _items.Add("TaxCodeID", _taxCodeID)
                _items.Add("TaxEffectiveFrom", _taxEffectiveFrom)
                _items.Add("Tax", _tax)
                _items.Add("TaxDiscontinueFrom", _taxDiscontinueFrom)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Created on first read and then reused. The properties stay writable, so a change made
    ''' through Empty is seen by every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As EntityItemTax
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityItemTax()

                With emptyInstance
                    .TaxableFlag = 0
                    .TaxCodeID = Short.MinValue
                    .TaxEffectiveFrom = MxConstants.DATETIME_NULL
                    .Tax = Double.MinValue
                    .TaxDiscontinueFrom = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Uses reflection to build a new collection on every call, in the same order as the Items
    ''' keys. ReaderPropertyInformation returns exactly this list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfo As New PropertyInfoCollection()
        Dim type As Type = GetType(EntityItemTax)

        propertyInfo.Add(type.GetProperty("TaxableFlag"))
        propertyInfo.Add(type.GetProperty("TaxCodeID"))
        propertyInfo.Add(type.GetProperty("TaxEffectiveFrom"))
        propertyInfo.Add(type.GetProperty("Tax"))
        propertyInfo.Add(type.GetProperty("TaxDiscontinueFrom"))

        Return propertyInfo
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region " Private "

    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Property Fields "

#Region " ---------------------------- Items ---------------------------- "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityItemTax

#End Region


#End Region

    ''' <summary>
    ''' IndexerName exposes this default property as IsTaxable to other .NET languages. The start
    ''' date is inclusive and the end date is exclusive, and DATETIME_NULL as the end means
    ''' open-ended. For example, with flag 1, tax 5.0, a set start and no end, any date on or after
    ''' the start gives True. A date equal to TaxDiscontinueFrom gives False, as does a flag of 0 or
    ''' a tax of exactly 0.0.
    ''' </summary>
    <System.Runtime.CompilerServices.IndexerName("IsTaxable")> _
    Default Public Overloads ReadOnly Property IsTaxable(ByVal transactionDate As Date) As Boolean
        Get
            Return TaxableFlag = 1 AndAlso _
                    Tax <> 0.0R AndAlso _
                    TaxEffectiveFrom <> MxConstants.DATETIME_NULL AndAlso _
                    transactionDate >= TaxEffectiveFrom AndAlso _
                    (transactionDate < TaxDiscontinueFrom OrElse _
                    TaxDiscontinueFrom = MxConstants.DATETIME_NULL)
        End Get
    End Property

    Public Overridable Property TaxableFlag() As Short
        Get
            Return _taxableFlag
        End Get
        Set(ByVal value As Short)
            ' Short is a value type, so CObj never yields Nothing and only the middle clause can
            ' be true. The effect is that the field changes, the cache is cleared and the
            ' notification fires only when the value actually differs. The other setters follow
            ' the same pattern.
            If CObj(_taxableFlag) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _taxableFlag.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_taxableFlag) Is Nothing) Then
                _taxableFlag = value
                _items = Nothing
                OnPropertyChanged("TaxableFlag")
            End If
        End Set
    End Property 'TaxableFlag

    Public Overridable Property TaxCodeID() As Short
        Get
            Return _taxCodeID
        End Get
        Set(ByVal value As Short)
            If CObj(_taxCodeID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _taxCodeID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_taxCodeID) Is Nothing) Then
                _taxCodeID = value
                _items = Nothing
                OnPropertyChanged("TaxCodeID")
            End If
        End Set
    End Property 'TaxCodeID

    Public Overridable Property TaxEffectiveFrom() As Date
        Get
            Return _taxEffectiveFrom
        End Get
        Set(ByVal value As Date)
            If CObj(_taxEffectiveFrom) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _taxEffectiveFrom.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_taxEffectiveFrom) Is Nothing) Then
                _taxEffectiveFrom = value
                _items = Nothing
                OnPropertyChanged("TaxEffectiveFrom")
            End If
        End Set
    End Property 'TaxEffectiveFrom

    Public Overridable Property Tax() As Double
        Get
            Return _tax
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so setting NaN over a stored NaN does not
            ' raise a notification, even though the = operator would consider them unequal.
            If CObj(_tax) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _tax.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_tax) Is Nothing) Then
                _tax = value
                _items = Nothing
                OnPropertyChanged("Tax")
            End If
        End Set
    End Property 'Tax

    Public Overridable Property TaxDiscontinueFrom() As Date
        Get
            Return _taxDiscontinueFrom
        End Get
        Set(ByVal value As Date)
            If CObj(_taxDiscontinueFrom) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _taxDiscontinueFrom.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_taxDiscontinueFrom) Is Nothing) Then
                _taxDiscontinueFrom = value
                _items = Nothing
                OnPropertyChanged("TaxDiscontinueFrom")
            End If
        End Set
    End Property 'TaxDiscontinueFrom


    ''' <summary>
    ''' The zero initializer matches the TaxableFlag fallback used elsewhere. Only a flag of exactly
    ''' 1 counts as taxable in IsTaxable.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxableFlag As Short = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxCodeID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxEffectiveFrom As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tax As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxDiscontinueFrom As Date

End Class 'EntityItemTax
