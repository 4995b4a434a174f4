' Holds one business day and a quantity for a giveaway summary row, filled from arguments, a data
' reader's current row or a dictionary. Both setters raise OnPropertyChanged only on a real change
' and drop the cached Items dictionary, which Items rebuilds from the fields on its next read.
' Missing data is marked with the sentinels DATETIME_NULL and Double.MinValue, the same values the
' shared Empty instance carries. PropertyInformation supplies the property list that
' GiveawaySummaryList.CreateReader hands to its reader.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Collections.Generic
Imports System.Collections
Imports System.Reflection
Imports System.Xml.Serialization


Namespace Inventory.Reporting

    <Serializable()> _
    Public Class GiveawaySummary
        Inherits EntityBase

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _businessDay As DateTime

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _quantity As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As GiveawaySummary


        Private _items As Dictionary(Of String, Object)

#Region " Properties "

        Public Overridable Property BusinessDay() As DateTime
            Get
                Return _businessDay
            End Get
            Set(ByVal value As DateTime)
                ' A boxed DateTime is never Nothing, so only the Equals test decides: setting the
                ' stored value again changes nothing, raises no event and keeps the cached Items.
                If (CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing) Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property

        Public Overridable Property Quantity() As Double
            Get
                Return _quantity
            End Get
            Set(ByVal value As Double)
                ' As with BusinessDay, only Equals matters: from 5.0, setting 5.0 does nothing,
                ' while setting 6.0 stores it, clears _items and raises Quantity.
                If (CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _quantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing) Then
                    _quantity = value
                    _items = Nothing
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "


        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, so no change event is raised.
        ''' </summary>
        Public Sub New( _
                ByVal businessDay As DateTime, _
                                ByVal quantity As Double)
            _businessDay = businessDay
            _quantity = quantity
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the reader's current row without calling Read, so the caller must position it
        ''' first; the fallbacks match Empty's sentinels.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _businessDay = DataHelper.TryGetValueFromReader(reader, "BusinessDay", MxConstants.DATETIME_NULL)
            _quantity = DataHelper.TryGetValueFromReader(reader, "Quantity", Double.MinValue)
            ' The one-argument constructor passes True, which suits a single-row read; the list
            ' classes pass False so they can keep reading.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub

        Public Sub New(ByVal dictionary As IDictionary)

            _businessDay = DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
            _quantity = DataHelper.TryGetValueFromDictionary(dictionary, "Quantity", Double.MinValue)

        End Sub


#End Region


#Region " Custom Properties "

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily once and reused until a setter resets _items; the keys go in as
                ' BusinessDay, then Quantity.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("BusinessDay", _businessDay)
                    _items.Add("Quantity", _quantity)
                End If

                Return _items
            End Get
        End Property

        Public Shared ReadOnly Property Empty() As GiveawaySummary
            Get
                ' Created on first use; every later call returns the same shared instance.
                If _empty Is Nothing Then
                    Dim emptyInstance As New GiveawaySummary
                    With emptyInstance
                        .BusinessDay = MxConstants.DATETIME_NULL
                        .Quantity = Double.MinValue
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Builds a new collection on each call, listing BusinessDay then Quantity by their
        ''' reflection names.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection
            Dim entityType As Type = GetType(GiveawaySummary)
            properties.Add(entityType.GetProperty("BusinessDay"))
            properties.Add(entityType.GetProperty("Quantity"))
            Return properties
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
