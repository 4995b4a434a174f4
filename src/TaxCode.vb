' Holds one tax code's four values and can be loaded from a DataRow, an IDataReader, an
' IDictionary or direct arguments. Every loading path writes the private fields directly, so none
' of them raises change notifications. The public setters are the only route to OnPropertyChanged,
' and each setter also drops the cached Items dictionary so it is rebuilt from the current fields.
' Empty supplies a shared sentinel whose numeric values are the MinValue of each type, the same
' values the loading constructors pass to their helpers.
Option Strict On
Imports System.Data
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports System.Reflection
Imports Brinofen.Common.Serialization

<Serializable()> _
Public Class TaxCode
    Inherits EntityBase

#Region " Private Declarations "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxCodeID As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tax As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _defaultInItemTaxControl As Boolean = False
    ''' <summary>
    ''' Lazily built name-to-value snapshot returned by Items; Nothing means not yet built or stale,
    ''' and every setter that detects a change resets it.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub
    Public Sub New( _
       ByVal taxCodeID As Int16, _
       ByVal description As String, _
       ByVal tax As Double, _
       ByVal defaultInItemTaxControl As Boolean)

        _taxCodeID = taxCodeID
        _description = description
        _tax = tax
        _defaultInItemTaxControl = defaultInItemTaxControl

    End Sub

    ''' <summary>
    ''' Reads the four named columns from the row; Description's third argument is Nothing here,
    ''' whereas the dictionary constructor uses String.Empty, so code testing for a missing
    ''' description must handle both.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _taxCodeID = DataHelper.TryGetValueFromRow(row, "TaxCodeID", Short.MinValue)
        _description = DataHelper.TryGetValueFromRow(row, "Description", CType(Nothing, String))
        _tax = DataHelper.TryGetValueFromRow(row, "Tax", Double.MinValue)
        _defaultInItemTaxControl = DataHelper.TryGetValueFromRow(row, "DefaultInItemTaxControl", False)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is currently on; TaxCodeList calls Read before each call and passes
    ''' False, so the reader stays open for the next row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _taxCodeID = DataHelper.TryGetValueFromReader(reader, "TaxCodeID", Int16.MinValue)
        _description = DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _tax = DataHelper.TryGetValueFromReader(reader, "Tax", Double.MinValue)
        _defaultInItemTaxControl = DataHelper.TryGetValueFromReader(reader, "DefaultInItemTaxControl", False)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _taxCodeID = DataHelper.TryGetValueFromDictionary(dictionary, "TaxCodeID", Int16.MinValue)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _tax = DataHelper.TryGetValueFromDictionary(dictionary, "Tax", Double.MinValue)
        _defaultInItemTaxControl = DataHelper.TryGetValueFromDictionary(dictionary, "DefaultInItemTaxControl", False)
    End Sub

#End Region

#Region " Generated Properties "

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("TaxCodeID", _taxCodeID)
                _items.Add("Description", _description)
                _items.Add("Tax", _tax)
                _items.Add("DefaultInItemTaxControl", _defaultInItemTaxControl)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Created on first access and then returned to every caller as the same instance; it is filled
    ''' through the setters, so TaxCodeID, Description and Tax each raise a notification on the new
    ''' object, while DefaultInItemTaxControl staying False raises none.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TaxCode
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TaxCode
                With emptyInstance
                    .TaxCodeID = Int16.MinValue
                    .Description = String.Empty
                    .Tax = Double.MinValue
                    .DefaultInItemTaxControl = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TaxCode

    ''' <summary>
    ''' Builds a new collection on each call, listing the properties in declaration order;
    ''' Type.GetProperty returns Nothing for an unknown name, so these strings must track any
    ''' property rename.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        With GetType(TaxCode)
            pic.Add(.GetProperty("TaxCodeID"))
            pic.Add(.GetProperty("Description"))
            pic.Add(.GetProperty("Tax"))
            pic.Add(.GetProperty("DefaultInItemTaxControl"))
        End With
        Return pic
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#Region " Properties "

    Public Overridable Property TaxCodeID() As Int16
        Get
            Return _taxCodeID
        End Get
        Set(ByVal Value As Int16)
            ' A boxed Int16 is never Nothing, so only the Equals test decides: setting 5 over 5
            ' does nothing, while setting 6 stores it, clears the Items cache and raises the
            ' notification.
            If CObj(_taxCodeID) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _taxCodeID.Equals(Value)) _
               OrElse CObj(Value) Is Nothing AndAlso Not CObj(_taxCodeID) Is Nothing Then
                _taxCodeID = Value
                _items = Nothing
                OnPropertyChanged("TaxCodeID")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so a Nothing old value is caught by the first
            ' clause before _description.Equals is reached; the comparison is ordinal and
            ' case-sensitive, so "vat" to "VAT" counts as a change, while Nothing to Nothing does
            ' not.
            If _description Is Nothing AndAlso Not Value Is Nothing OrElse _
               (Not Value Is Nothing AndAlso Not _description.Equals(Value)) _
               OrElse Value Is Nothing AndAlso Not _description Is Nothing Then
                _description = Value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property Tax() As Double
        Get
            Return _tax
        End Get
        Set(ByVal Value As Double)
            ' Only Equals decides here, and Double.Equals treats NaN as equal to NaN, so assigning
            ' NaN twice notifies once; moving from 0.2 to 0.25 stores the value and notifies.
            If CObj(_tax) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _tax.Equals(Value)) _
               OrElse CObj(Value) Is Nothing AndAlso Not CObj(_tax) Is Nothing Then
                _tax = Value
                _items = Nothing
                OnPropertyChanged("Tax")
            End If
        End Set
    End Property

    Public Overridable Property DefaultInItemTaxControl() As Boolean
        Get
            Return _defaultInItemTaxControl
        End Get
        Set(ByVal Value As Boolean)
            If CObj(_defaultInItemTaxControl) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _defaultInItemTaxControl.Equals(Value)) _
               OrElse CObj(Value) Is Nothing AndAlso Not CObj(_defaultInItemTaxControl) Is Nothing Then
                _defaultInItemTaxControl = Value
                _items = Nothing
                OnPropertyChanged("DefaultInItemTaxControl")
            End If
        End Set
    End Property

#End Region

#End Region


End Class
