' Holds one number range joined to a bank account link as a business object, with nine backing
' fields that can be filled from explicit arguments, a data reader row, a dictionary or another
' instance. Every setter clears the lazily built Items dictionary so it is rebuilt from the
' current fields on the next read. Empty hands out one shared instance whose numeric fields hold
' MinValue and whose text fields hold String.Empty. PropertyInformation lists the nine stored
' properties by reflection in a fixed order.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports System.Reflection

''' <summary>
''' A class representation for the NumberRangeAccountsLink entity for Venus
''' </summary>
<Serializable()> _
Public Class NumberRangeAccountsLink
    Inherits MxBusinessObject
#Region "Private Members"
    ''' <summary>
    ''' Every backing field carries this attribute, which hides it from debugger variable windows so
    ''' the public properties are shown instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _numberRangeID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _numberRangeType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _numberRangePrefix As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lowerLimit As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _upperLimit As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountsLinkID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _financialInstitution As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankAccountTitle As String

    ''' <summary>
    ''' Holds the single instance handed out by Empty; it stays Nothing until Empty is first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As NumberRangeAccountsLink
    ''' <summary>
    ''' Caches the field values keyed by property name and is built on demand by Items. Nothing
    ''' means it must be rebuilt, which is why every setter resets it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

    ''' <summary>
    ''' Joins type and description with a colon and a space, so type "Cheque" and description "Main"
    ''' give "Cheque: Main". A Nothing field formats as an empty string, and the Empty instance
    ''' gives ": ".
    ''' </summary>
    Public ReadOnly Property NumberRangeDescription() As String
        Get
            Return String.Format("{0}: {1}", Me.NumberRangeType, Me.Description)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same pattern for the account side, so institution "Bank A" and title "Payroll" give
    ''' "Bank A: Payroll". Neither display property is part of Items or PropertyInformation.
    ''' </summary>
    Public ReadOnly Property BankAccountDescription() As String
        Get
            Return String.Format("{0}: {1}", Me.FinancialInstitution, Me.BankAccountTitle)
        End Get
    End Property

#Region "Propertys Exposed - Getter/Setter"

    Public Property NumberRangeID() As Integer
        Get
            Return _numberRangeID
        End Get
        Set(ByVal value As Integer)
            _numberRangeID = value
            ' Clearing the cache here, and in every other setter, keeps Items from returning
            ' values that predate this change.
            _items = Nothing
        End Set
    End Property

    Public Property NumberRangeType() As String
        Get
            Return _numberRangeType
        End Get
        Set(ByVal value As String)
            _numberRangeType = value
            _items = Nothing
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    Public Property NumberRangePrefix() As String
        Get
            Return _numberRangePrefix
        End Get
        Set(ByVal value As String)
            _numberRangePrefix = value
            _items = Nothing
        End Set
    End Property

    Public Property LowerLimit() As Long
        Get
            Return _lowerLimit
        End Get
        Set(ByVal value As Long)
            _lowerLimit = value
            _items = Nothing
        End Set
    End Property

    Public Property UpperLimit() As Long
        Get
            Return _upperLimit
        End Get
        Set(ByVal value As Long)
            _upperLimit = value
            _items = Nothing
        End Set
    End Property

    Public Property AccountsLinkID() As Long
        Get
            Return _accountsLinkID
        End Get
        Set(ByVal value As Long)
            _accountsLinkID = value
            _items = Nothing
        End Set
    End Property

    Public Property FinancialInstitution() As String
        Get
            Return _financialInstitution
        End Get
        Set(ByVal value As String)
            _financialInstitution = value
            _items = Nothing
        End Set
    End Property

    Public Property BankAccountTitle() As String
        Get
            Return _bankAccountTitle
        End Get
        Set(ByVal value As String)
            _bankAccountTitle = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its type default (0 or Nothing), not at the MinValue markers that
    ''' Empty uses.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly rather than through the setters; _items is still Nothing at this
    ''' point, so no cache needs clearing.
    ''' </summary>
    Public Sub New( _
    ByVal numberRangeID As Integer, _
    ByVal numberRangeType As String, _
    ByVal description As String, _
    ByVal numberRangePrefix As String, _
    ByVal lowerLimit As Long, _
    ByVal upperLimit As Long, _
    ByVal accountsLinkID As Long, _
    ByVal financialInstitution As String, _
    ByVal bankAccountTitle As String)
        _numberRangeID = numberRangeID
        _numberRangeType = numberRangeType
        _description = description
        _numberRangePrefix = numberRangePrefix
        _lowerLimit = lowerLimit
        _upperLimit = upperLimit
        _accountsLinkID = accountsLinkID
        _financialInstitution = financialInstitution
        _bankAccountTitle = bankAccountTitle
    End Sub

#Region "Serialization Constructor (Data Reader)"
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each column is read by name, with the third argument passed as the fallback:
        ' Integer.MinValue or Long.MinValue for numbers and Nothing for strings. The dictionary
        ' constructor uses String.Empty for strings instead.
        _numberRangeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "NumberRangeID", Integer.MinValue)
        _numberRangeType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NumberRangeType", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _numberRangePrefix = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NumberRangePrefix", Nothing)
        _lowerLimit = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "LowerLimit", Long.MinValue)
        _upperLimit = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "UpperLimit", Long.MinValue)
        _accountsLinkID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AccountsLinkID", Long.MinValue)
        _financialInstitution = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FinancialInstitution", Nothing)
        _bankAccountTitle = MxDataUtility.TryGetValueFromReader(Of String)(reader, "BankAccountTitle", Nothing)

        ' Closing is the default; passing False leaves the reader open for the caller to keep
        ' using afterwards.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
#End Region

#Region "Serialization Constructor (Dictionary)"
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same keys as the reader constructor, but absent string entries are given
        ' String.Empty as the fallback, which matches Empty.
        _numberRangeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "NumberRangeID", Integer.MinValue)
        _numberRangeType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NumberRangeType", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _numberRangePrefix = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NumberRangePrefix", String.Empty)
        _lowerLimit = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "LowerLimit", Long.MinValue)
        _upperLimit = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "UpperLimit", Long.MinValue)
        _accountsLinkID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AccountsLinkID", Long.MinValue)
        _financialInstitution = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FinancialInstitution", String.Empty)
        _bankAccountTitle = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BankAccountTitle", String.Empty)
    End Sub
#End Region


#Region "Copy Constructor"
    ''' <summary>
    ''' Copies through the public setters, so each assignment also resets _items. A Nothing source
    ''' throws NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As NumberRangeAccountsLink)
        NumberRangeID = source.NumberRangeID
        NumberRangeType = source.NumberRangeType
        Description = source.Description
        NumberRangePrefix = source.NumberRangePrefix
        LowerLimit = source.LowerLimit
        UpperLimit = source.UpperLimit
        AccountsLinkID = source.AccountsLinkID
        FinancialInstitution = source.FinancialInstitution
        BankAccountTitle = source.BankAccountTitle
    End Sub
#End Region

#End Region

#Region "Items Property"

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and then reused. The same object is returned on every
            ' read until a setter sets _items back to Nothing, so edits made to the returned
            ' dictionary stay in the cache until then.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' Keys match the property names and follow PropertyInformation's order; values are
                ' the field contents at build time.
                _items.Add("NumberRangeID", _numberRangeID)
                _items.Add("NumberRangeType", _numberRangeType)
                _items.Add("Description", _description)
                _items.Add("NumberRangePrefix", _numberRangePrefix)
                _items.Add("LowerLimit", _lowerLimit)
                _items.Add("UpperLimit", _upperLimit)
                _items.Add("AccountsLinkID", _accountsLinkID)
                _items.Add("FinancialInstitution", _financialInstitution)
                _items.Add("BankAccountTitle", _bankAccountTitle)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Static Properties"

    Public Shared ReadOnly Property Empty() As NumberRangeAccountsLink
        Get
            ' The instance is created lazily on the first read and then shared. Every later call
            ' returns the same object, so assigning through its setters changes it for all other
            ' callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New NumberRangeAccountsLink()

                With emptyInstance
                    ' MinValue marks each numeric field as unset, and String.Empty does the same
                    ' for each text field.
                    .NumberRangeID = Integer.MinValue
                    .NumberRangeType = String.Empty
                    .Description = String.Empty
                    .NumberRangePrefix = String.Empty
                    .LowerLimit = Long.MinValue
                    .UpperLimit = Long.MinValue
                    .AccountsLinkID = Long.MinValue
                    .FinancialInstitution = String.Empty
                    .BankAccountTitle = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

#End Region

#Region "Property Information Methods"

    ''' <summary>
    ''' Builds a fresh collection on each call by looking up the nine stored properties by name
    ''' through reflection. GetProperty returns Nothing for a name that no longer matches a
    ''' property, so renaming a property requires updating its string here and in Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoCol As New PropertyInfoCollection

        With GetType(NumberRangeAccountsLink)
            propertyInfoCol.Add(.GetProperty("NumberRangeID"))
            propertyInfoCol.Add(.GetProperty("NumberRangeType"))
            propertyInfoCol.Add(.GetProperty("Description"))
            propertyInfoCol.Add(.GetProperty("NumberRangePrefix"))
            propertyInfoCol.Add(.GetProperty("LowerLimit"))
            propertyInfoCol.Add(.GetProperty("UpperLimit"))
            propertyInfoCol.Add(.GetProperty("AccountsLinkID"))
            propertyInfoCol.Add(.GetProperty("FinancialInstitution"))
            propertyInfoCol.Add(.GetProperty("BankAccountTitle"))
        End With

        Return propertyInfoCol
    End Function

#End Region


End Class
