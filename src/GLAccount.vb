Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data.OleDb
Imports System.Data
Imports System.ComponentModel
Imports RENVATEC.Utilities

''' <summary>
''' Holds a general-ledger account's name and number, both as strings. Loads from a reader row or a
''' dictionary.
''' </summary>
<System.SerializableAttribute()> _
Public Class GLAccount
    Inherits EntityBase

#Region " Private members for properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gLAccountName As System.String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gLAccountNumber As System.String

#End Region

#Region " Public Properties "
    Public Overridable Property GLAccountName() As System.String
        Get
            Return _gLAccountName
        End Get
        Set(ByVal Value As System.String)
            ' Raises a change only for Nothing to text, text to different text (case-sensitive) or
            ' text to Nothing. When the field is Nothing the first clause short-circuits before
            ' Equals is called.
            If _gLAccountName Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _gLAccountName.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _gLAccountName Is Nothing) Then
                _gLAccountName = Value
                _items = Nothing
                OnPropertyChanged("GLAccountName")
            End If
        End Set
    End Property

    Public Overridable Property GLAccountNumber() As System.String
        Get
            Return _gLAccountNumber
        End Get
        Set(ByVal Value As System.String)
            If _gLAccountNumber Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _gLAccountNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _gLAccountNumber Is Nothing) Then
                _gLAccountNumber = Value
                _items = Nothing
                OnPropertyChanged("GLAccountNumber")
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal gLAccountName As System.String, ByVal gLAccountNumber As System.String)
        _gLAccountName = gLAccountName
        _gLAccountNumber = gLAccountNumber
    End Sub

    ''' <summary>
    ''' Initializes a new instance using values from the reader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this one row, so use the two-argument form when more rows
        ' follow.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes a new instance using values from the reader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads the current row only, so the caller must already have called Read. A missing
        ' column gives Nothing here, whereas the dictionary constructor gives String.Empty.
        _gLAccountName = DataHelper.TryGetValueFromReader(reader, "GLAccountName", CType(Nothing, String))
        _gLAccountNumber = DataHelper.TryGetValueFromReader(reader, "GLAccountNumber", CType(Nothing, String))
        If closeAfterRead = True Then reader.Close()
    End Sub

    ''' <summary>
    ''' Initializes a new instance using the values in the dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Missing keys yield String.Empty, not Nothing as from a reader, so code testing for
        ' Nothing treats the two sources differently.
        _gLAccountName = DataHelper.TryGetValueFromDictionary(dictionary, "GLAccountName", String.Empty)
        _gLAccountNumber = DataHelper.TryGetValueFromDictionary(dictionary, "GLAccountNumber", String.Empty)
    End Sub
#End Region

#Region " Methods "
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Gets a dictionary of key/value pairs representing the properties
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The keys match the column names read by the constructors.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("GLAccountName", _gLAccountName)
                _items.Add("GLAccountNumber", _gLAccountNumber)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Property for returning an empty instance, it's unique per instance
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As GLAccount
    ''' <summary>
    ''' One lazily built instance shared by every caller, so changes to it are seen by all.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As GLAccount
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New GLAccount
                With emptyInstance
                    .GLAccountName = String.Empty
                    .GLAccountNumber = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Creates a collection of information about the properties of Type GLAccount
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        Dim t As Type = GetType(GLAccount)
        ' Names must match the public properties exactly, because GetProperty returns Nothing for
        ' an unknown name.
        pic.Add(t.GetProperty("GLAccountName"))
        pic.Add(t.GetProperty("GLAccountNumber"))

        Return pic
    End Function

    ''' <summary>
    ''' Creates a collection of information on the various fields available from the reader. This is 
    ''' used when loading a list of GLAccount rows.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return GLAccount.PropertyInformation()
    End Function
#End Region
End Class
