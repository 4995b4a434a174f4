' Wraps a single Decimal FloatValue as an EntityBase entity that can be read from the current
' reader row, from a dictionary or from another instance. The FloatValue setter stores and
' announces only real changes, and the Items cache is rebuilt lazily after each change.
' PropertyInformation supplies the reflected FloatValue property for readers built over lists of
' these objects.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Serialization
Imports Brinofen.Common.Data

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.CollectionExtensions


<Serializable()> _
Public Class OfflineValues : Inherits EntityBase
#Region "Members"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _floatValue As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As OfflineValues
    Private _items As Dictionary(Of String, Object)
#End Region
#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal floatValue As Decimal)
        MyBase.New()
        _floatValue = floatValue
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row only, with Decimal.Zero as the fallback given to DataHelper. The
    ''' reader is closed here unless closeAfterRead is False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _floatValue = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "FloatValue", Decimal.Zero)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _floatValue = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FloatValue", Decimal.Zero)
    End Sub

    ''' <summary>
    ''' Goes through the FloatValue setter, so copying a non-zero value raises a FloatValue change
    ''' notification on the new object.
    ''' </summary>
    Public Sub New(ByVal source As OfflineValues)
        FloatValue = source.FloatValue
    End Sub
#End Region

#Region "Properties"
    Public Overridable Property FloatValue() As Decimal
        Get
            Return _floatValue
        End Get
        Set(ByVal value As Decimal)
            ' Decimal is a structure, so CObj never yields Nothing and the test comes down to Not
            ' _floatValue.Equals(value). Decimal equality compares numeric value, so setting 1.50
            ' while 1.5 is held changes nothing and raises no event.
            If (CObj(_floatValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _floatValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_floatValue) IsNot Nothing) Then
                _floatValue = value
                ' The cache is cleared before the event is raised, so a handler that reads
                ' Items during it sees the new value.
                _items = Nothing
                OnPropertyChanged("FloatValue")
            End If
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("FloatValue", _floatValue)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty"
    Public Shared ReadOnly Property Empty() As OfflineValues
        Get
            If _empty Is Nothing Then
                _empty = New OfflineValues()
                ' The field already holds 0D, so this assignment counts as no change and raises no
                ' event.
                _empty.FloatValue = Decimal.Zero
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Pseudo Generated"
    ''' <summary>
    ''' Builds a new collection on every call, holding the reflected FloatValue property.
    ''' ReaderPropertyInformation returns this same set.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim _pic As New PropertyInfoCollection()
        Dim _type As Type = GetType(OfflineValues)
        _pic.Add(_type.GetProperty("FloatValue"))
        Return _pic
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return OfflineValues.PropertyInformation()
    End Function
#End Region
End Class
