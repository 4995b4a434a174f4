' Holds one fee record as a serializable entity derived from EntityBase, with seventeen typed
' properties over private backing fields. An instance can be filled from positional arguments,
' from an IDataReader, from an IDictionary, or by copying another FeeEntity. The first three write
' the fields directly; the copy goes through the property setters. Each setter stores a value only
' when it differs from the current one, then drops the cached Items dictionary and raises
' OnPropertyChanged with the property's name, so Items is rebuilt from the fields on its next
' read. A shared Empty instance marks "no value" with MinValue numbers, empty strings and False,
' and PropertyInformation lists the same seventeen properties by reflection.
Imports System.Reflection
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' With Serializable, every field declared in this class takes part in runtime serialization, the
''' cached _items dictionary included; the Items property is separately marked XmlIgnore so XML
''' serialization skips it.
''' </summary>
<Serializable()> _
Public Class FeeEntity
    Inherits Brinofen.Common.Domain.EntityBase
    
    ' Declare all members
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeID as long
    ''' <summary>
    ''' Like _feeID above, each backing field is hidden from debugger variable windows, so the
    ''' debugger shows the public properties instead. The numeric fields hold their type's MinValue
    ''' when they come from Empty, or when the reader or dictionary helper returned the fallback it
    ''' was given.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fee as string
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description as string
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeType as string
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rateOrAmount as double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountsLinkID as long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder as integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportCounter as long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeApplyObjectID as integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeTypeID as long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeTitle as string
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeApplyObjectName as string
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeApplyObjectFormula as string
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountingExportable as boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankingExportable as boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankAccount as string
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxCode as short
    
    ' Declare a static 'Empty' instance that will be shared (and read only)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty as FeeEntity
    
    ' Create an 'Items' dictionary that will hold all values
    Private _items as Dictionary(Of string, Object)

    ''' <summary>
    ''' Depends only on FeeTypeID, never on the FeeType string. Changing FeeTypeID raises a
    ''' notification named "FeeTypeID" only, so anything bound to IsCurrency has to refresh on that
    ''' name.
    ''' </summary>
    Public ReadOnly Property IsCurrency() As Boolean
        Get
            ' FeeTypeID is a Long and is compared against the Long-backed enum value 2. A
            ' FeeTypeID of 2 gives True; 1 (Percentage), 0 and the long.MinValue sentinel all give
            ' False.
            Return (Me.FeeTypeID = FeeTypeEnum.SetFee)
        End Get
    End Property

    ' Properties
    Public Overridable Property FeeID() As long
        Get
             Return _feeID
        End Get
        Set(byVal Value as long)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_feeID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _feeID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_feeID) Is Nothing)) Then
                ' Boxing a Long with CObj never yields Nothing, so in the test above every Is
                ' Nothing clause is False. The test therefore reduces to Not _feeID.Equals(Value):
                ' setting 5 over 5 does nothing, while setting 6 over 5 stores it, clears the
                ' cache and raises the event. The same reduction holds for every value-type
                ' property below.
                _feeID = Value
                ' This is cleared before OnPropertyChanged runs, so anything reading Items
                ' from inside that call sees this assignment.
                ' The same order is used in every setter.
                _items = Nothing
                OnPropertyChanged("FeeID")
            End If
        End Set
    End Property

    Public Overridable Property Fee() As string
        Get
             Return _fee
        End Get
        Set(byVal Value as string)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (_fee Is Nothing AndAlso Not Value Is Nothing) OrElse ((Not Value Is Nothing) AndAlso (Not _fee.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _fee Is Nothing)) Then
                ' For strings the three clauses cover each null pairing without calling Equals on
                ' Nothing. Nothing to "x" passes the first clause, "x" to Nothing passes the last,
                ' and Nothing to Nothing passes none. String.Equals is ordinal and case-sensitive,
                ' so "abc" to "ABC" counts as a change, and so does Nothing to an empty string.
                _fee = Value
                _items = Nothing
                OnPropertyChanged("Fee")
            End If
        End Set
    End Property

    Public Overridable Property Description() As string
        Get
             Return _description
        End Get
        Set(byVal Value as string)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (_description Is Nothing AndAlso Not Value Is Nothing) OrElse ((Not Value Is Nothing) AndAlso (Not _description.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _description Is Nothing)) Then
                _description = Value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property FeeType() As string
        Get
             Return _feeType
        End Get
        Set(byVal Value as string)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (_feeType Is Nothing AndAlso Not Value Is Nothing) OrElse ((Not Value Is Nothing) AndAlso (Not _feeType.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _feeType Is Nothing)) Then
                _feeType = Value
                _items = Nothing
                OnPropertyChanged("FeeType")
            End If
        End Set
    End Property

    Public Overridable Property RateOrAmount() As double
        Get
             Return _rateOrAmount
        End Get
        Set(byVal Value as double)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_rateOrAmount) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _rateOrAmount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_rateOrAmount) Is Nothing)) Then
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning NaN
                ' over NaN, or -0.0 over 0.0, is therefore not a change and raises no event.
                _rateOrAmount = Value
                _items = Nothing
                OnPropertyChanged("RateOrAmount")
            End If
        End Set
    End Property

    Public Overridable Property AccountsLinkID() As long
        Get
             Return _accountsLinkID
        End Get
        Set(byVal Value as long)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_accountsLinkID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _accountsLinkID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_accountsLinkID) Is Nothing)) Then
                _accountsLinkID = Value
                _items = Nothing
                OnPropertyChanged("AccountsLinkID")
            End If
        End Set
    End Property

    Public Overridable Property SortOrder() As integer
        Get
             Return _sortOrder
        End Get
        Set(byVal Value as integer)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_sortOrder) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _sortOrder.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing)) Then
                _sortOrder = Value
                _items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property

    Public Overridable Property ExportCounter() As long
        Get
             Return _exportCounter
        End Get
        Set(byVal Value as long)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_exportCounter) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _exportCounter.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_exportCounter) Is Nothing)) Then
                _exportCounter = Value
                _items = Nothing
                OnPropertyChanged("ExportCounter")
            End If
        End Set
    End Property

    Public Overridable Property FeeApplyObjectID() As integer
        Get
             Return _feeApplyObjectID
        End Get
        Set(byVal Value as integer)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_feeApplyObjectID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _feeApplyObjectID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_feeApplyObjectID) Is Nothing)) Then
                _feeApplyObjectID = Value
                _items = Nothing
                OnPropertyChanged("FeeApplyObjectID")
            End If
        End Set
    End Property

    Public Overridable Property FeeTypeID() As long
        Get
             Return _feeTypeID
        End Get
        Set(byVal Value as long)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_feeTypeID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _feeTypeID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_feeTypeID) Is Nothing)) Then
                ' This value is what IsCurrency reads. After setting it to 2, IsCurrency returns
                ' True straight away, even though only "FeeTypeID" is announced.
                _feeTypeID = Value
                _items = Nothing
                OnPropertyChanged("FeeTypeID")
            End If
        End Set
    End Property

    Public Overridable Property FeeTitle() As string
        Get
             Return _feeTitle
        End Get
        Set(byVal Value as string)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (_feeTitle Is Nothing AndAlso Not Value Is Nothing) OrElse ((Not Value Is Nothing) AndAlso (Not _feeTitle.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _feeTitle Is Nothing)) Then
                _feeTitle = Value
                _items = Nothing
                OnPropertyChanged("FeeTitle")
            End If
        End Set
    End Property

    Public Overridable Property FeeApplyObjectName() As string
        Get
             Return _feeApplyObjectName
        End Get
        Set(byVal Value as string)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (_feeApplyObjectName Is Nothing AndAlso Not Value Is Nothing) OrElse ((Not Value Is Nothing) AndAlso (Not _feeApplyObjectName.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _feeApplyObjectName Is Nothing)) Then
                _feeApplyObjectName = Value
                _items = Nothing
                OnPropertyChanged("FeeApplyObjectName")
            End If
        End Set
    End Property

    Public Overridable Property FeeApplyObjectFormula() As string
        Get
             Return _feeApplyObjectFormula
        End Get
        Set(byVal Value as string)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (_feeApplyObjectFormula Is Nothing AndAlso Not Value Is Nothing) OrElse ((Not Value Is Nothing) AndAlso (Not _feeApplyObjectFormula.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _feeApplyObjectFormula Is Nothing)) Then
                _feeApplyObjectFormula = Value
                _items = Nothing
                OnPropertyChanged("FeeApplyObjectFormula")
            End If
        End Set
    End Property

    Public Overridable Property AccountingExportable() As boolean
        Get
             Return _accountingExportable
        End Get
        Set(byVal Value as boolean)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_accountingExportable) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _accountingExportable.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_accountingExportable) Is Nothing)) Then
                _accountingExportable = Value
                _items = Nothing
                OnPropertyChanged("AccountingExportable")
            End If
        End Set
    End Property

    Public Overridable Property BankingExportable() As boolean
        Get
             Return _bankingExportable
        End Get
        Set(byVal Value as boolean)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_bankingExportable) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _bankingExportable.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_bankingExportable) Is Nothing)) Then
                _bankingExportable = Value
                _items = Nothing
                OnPropertyChanged("BankingExportable")
            End If
        End Set
    End Property

    Public Overridable Property BankAccount() As string
        Get
             Return _bankAccount
        End Get
        Set(byVal Value as string)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (_bankAccount Is Nothing AndAlso Not Value Is Nothing) OrElse ((Not Value Is Nothing) AndAlso (Not _bankAccount.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _bankAccount Is Nothing)) Then
                ' As with the other string properties, an empty string and Nothing are different
                ' values here. Moving between them clears Items and raises "BankAccount".
                _bankAccount = Value
                _items = Nothing
                OnPropertyChanged("BankAccount")
            End If
        End Set
    End Property

    Public Overridable Property TaxCode() As Short
        Get
             Return _taxCode
        End Get
        Set(byVal Value as Short)
            
            ' If the value changes then set it and mark the items dictionary as invalid (to be regened)
            If (CObj(_taxCode) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse ((Not CObj(Value) Is Nothing) AndAlso (Not _taxCode.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_taxCode) Is Nothing)) Then
                _taxCode = Value
                _items = Nothing
                OnPropertyChanged("TaxCode")
            End If
        End Set
    End Property

    ' Constructors
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so no OnPropertyChanged is raised during
    ''' construction. _items is still Nothing, so the first read of Items builds it from these
    ''' values.
    ''' </summary>
    Public Sub New(feeID as long, fee as string, description as string, feeType as string, rateOrAmount as double, accountsLinkID as long, sortOrder as integer, exportCounter as long, feeApplyObjectID as integer, feeTypeID as long, feeTitle as string, feeApplyObjectName as string, feeApplyObjectFormula as string, accountingExportable as boolean, bankingExportable as boolean, bankAccount as string, taxCode as short)
        
        ' Assign all values to local variables
        _feeID = feeID
        _fee = fee
        _description = description
        _feeType = feeType
        _rateOrAmount = rateOrAmount
        _accountsLinkID = accountsLinkID
        _sortOrder = sortOrder
        _exportCounter = exportCounter
        _feeApplyObjectID = feeApplyObjectID
        _feeTypeID = feeTypeID
        _feeTitle = feeTitle
        _feeApplyObjectName = feeApplyObjectName
        _feeApplyObjectFormula = feeApplyObjectFormula
        _accountingExportable = accountingExportable
        _bankingExportable = bankingExportable
        _bankAccount = bankAccount
        _taxCode = taxCode
        
    End Sub

    Public Sub New(reader as IDataReader)
        ' This overload always closes the reader after taking one record. A caller looping over
        ' many rows should use the two-argument overload with False and close the reader itself.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads one record from the reader, field by field, through DataHelper. Each call supplies a
    ''' fallback value: MinValue for numbers, Nothing for strings, False for booleans. After the
    ''' call a field holding that fallback cannot be told apart from a stored value equal to it.
    ''' When closeAfterRead is True the reader is closed at the end, so no further rows can be read
    ''' from it.
    ''' </summary>
    Public Sub New(reader as IDataReader, closeAfterRead as boolean)
        
        ' Assign all values from the data reader to any local variables
        _feeID = DataHelper.TryGetValueFromReader(Of long)(reader, "FeeID", long.MinValue)
        ' Strings fall back to Nothing here. The dictionary constructor falls back to String.Empty
        ' instead, so the same missing column gives Nothing on one path and "" on the other.
        _fee = DataHelper.TryGetValueFromReader(Of string)(reader, "Fee", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of string)(reader, "Description", Nothing)
        _feeType = DataHelper.TryGetValueFromReader(Of string)(reader, "FeeType", Nothing)
        _rateOrAmount = DataHelper.TryGetValueFromReader(Of double)(reader, "RateOrAmount", double.MinValue)
        _accountsLinkID = DataHelper.TryGetValueFromReader(Of long)(reader, "AccountsLinkID", long.MinValue)
        _sortOrder = DataHelper.TryGetValueFromReader(Of integer)(reader, "SortOrder", integer.MinValue)
        _exportCounter = DataHelper.TryGetValueFromReader(Of long)(reader, "ExportCounter", long.MinValue)
        _feeApplyObjectID = DataHelper.TryGetValueFromReader(Of integer)(reader, "FeeApplyObjectID", integer.MinValue)
        _feeTypeID = DataHelper.TryGetValueFromReader(Of long)(reader, "FeeTypeID", long.MinValue)
        _feeTitle = DataHelper.TryGetValueFromReader(Of string)(reader, "FeeTitle", Nothing)
        _feeApplyObjectName = DataHelper.TryGetValueFromReader(Of string)(reader, "FeeApplyObjectName", Nothing)
        _feeApplyObjectFormula = DataHelper.TryGetValueFromReader(Of string)(reader, "FeeApplyObjectFormula", Nothing)
        ' The False fallback matches an ordinary stored False. Code that needs to know whether the
        ' value was actually present cannot learn it from this field.
        _accountingExportable = DataHelper.TryGetValueFromReader(Of boolean)(reader, "AccountingExportable", False)
        _bankingExportable = DataHelper.TryGetValueFromReader(Of boolean)(reader, "BankingExportable", False)
        _bankAccount = DataHelper.TryGetValueFromReader(Of string)(reader, "BankAccount", Nothing)
        _taxCode = DataHelper.TryGetValueFromReader(Of short)(reader, "TaxCode", short.MinValue)
        
        ' If required, close datareader
        If closeAfterRead Then reader.Close()
        
    End Sub

    ''' <summary>
    ''' Mirrors the reader constructor field by field and key by key, and it too bypasses the
    ''' setters. The only difference is that string fields fall back to String.Empty rather than
    ''' Nothing, which matches the Empty instance.
    ''' </summary>
    Public Sub New(dictionary as IDictionary)
        
        ' Assign all values from the dictionary to any local variables
        _feeID = DataHelper.TryGetValueFromDictionary(Of long)(dictionary, "FeeID", long.MinValue)
        _fee = DataHelper.TryGetValueFromDictionary(Of string)(dictionary, "Fee", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of string)(dictionary, "Description", String.Empty)
        _feeType = DataHelper.TryGetValueFromDictionary(Of string)(dictionary, "FeeType", String.Empty)
        _rateOrAmount = DataHelper.TryGetValueFromDictionary(Of double)(dictionary, "RateOrAmount", double.MinValue)
        _accountsLinkID = DataHelper.TryGetValueFromDictionary(Of long)(dictionary, "AccountsLinkID", long.MinValue)
        _sortOrder = DataHelper.TryGetValueFromDictionary(Of integer)(dictionary, "SortOrder", integer.MinValue)
        _exportCounter = DataHelper.TryGetValueFromDictionary(Of long)(dictionary, "ExportCounter", long.MinValue)
        _feeApplyObjectID = DataHelper.TryGetValueFromDictionary(Of integer)(dictionary, "FeeApplyObjectID", integer.MinValue)
        _feeTypeID = DataHelper.TryGetValueFromDictionary(Of long)(dictionary, "FeeTypeID", long.MinValue)
        _feeTitle = DataHelper.TryGetValueFromDictionary(Of string)(dictionary, "FeeTitle", String.Empty)
        _feeApplyObjectName = DataHelper.TryGetValueFromDictionary(Of string)(dictionary, "FeeApplyObjectName", String.Empty)
        _feeApplyObjectFormula = DataHelper.TryGetValueFromDictionary(Of string)(dictionary, "FeeApplyObjectFormula", String.Empty)
        _accountingExportable = DataHelper.TryGetValueFromDictionary(Of boolean)(dictionary, "AccountingExportable", False)
        _bankingExportable = DataHelper.TryGetValueFromDictionary(Of boolean)(dictionary, "BankingExportable", False)
        _bankAccount = DataHelper.TryGetValueFromDictionary(Of string)(dictionary, "BankAccount", String.Empty)
        _taxCode = DataHelper.TryGetValueFromDictionary(Of short)(dictionary, "TaxCode", short.MinValue)
        
    End Sub

    ''' <summary>
    ''' Copies through the setters, starting from a fresh object whose fields hold 0, Nothing and
    ''' False. Only values that differ from those defaults raise OnPropertyChanged. For example, a
    ''' source FeeID of 0 raises nothing, while 42 raises "FeeID". Strings are copied by reference,
    ''' which is harmless because .NET strings are immutable. A Nothing source throws
    ''' NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(source as FeeEntity)
        ' Each Me.X = source.X pair must name the same property. A property added to the class
        ' needs a line here as well, or copies will silently leave it at its default.
        Me.FeeID = source.FeeID
        Me.Fee = source.Fee
        Me.Description = source.Description
        Me.FeeType = source.FeeType
        Me.RateOrAmount = source.RateOrAmount
        Me.AccountsLinkID = source.AccountsLinkID
        Me.SortOrder = source.SortOrder
        Me.ExportCounter = source.ExportCounter
        Me.FeeApplyObjectID = source.FeeApplyObjectID
        Me.FeeTypeID = source.FeeTypeID
        Me.FeeTitle = source.FeeTitle
        Me.FeeApplyObjectName = source.FeeApplyObjectName
        Me.FeeApplyObjectFormula = source.FeeApplyObjectFormula
        Me.AccountingExportable = source.AccountingExportable
        Me.BankingExportable = source.BankingExportable
        Me.BankAccount = source.BankAccount
        Me.TaxCode = source.TaxCode
    End Sub

    ' Items property
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of string, Object)
        Get
            
            ' Generate dictionary if null (or it's been marked for regen - by setting it to Nothing)
            If _items Is Nothing Then
                
                ' Create dictionary
                _items = New Dictionary(Of string, Object)
                
                ' Add any member fields
                Me._items.Add("FeeID", _feeID)
                ' The keys are the property names, and each is added once, because Dictionary.Add
                ' throws ArgumentException on a duplicate key. Value-type fields are boxed at
                ' build time, so the dictionary is a snapshot. Writing into it changes neither the
                ' fields nor the properties, and the cached instance lasts until the next setter
                ' clears _items.
                Me._items.Add("Fee", _fee)
                Me._items.Add("Description", _description)
                Me._items.Add("FeeType", _feeType)
                Me._items.Add("RateOrAmount", _rateOrAmount)
                Me._items.Add("AccountsLinkID", _accountsLinkID)
                Me._items.Add("SortOrder", _sortOrder)
                Me._items.Add("ExportCounter", _exportCounter)
                Me._items.Add("FeeApplyObjectID", _feeApplyObjectID)
                Me._items.Add("FeeTypeID", _feeTypeID)
                Me._items.Add("FeeTitle", _feeTitle)
                Me._items.Add("FeeApplyObjectName", _feeApplyObjectName)
                Me._items.Add("FeeApplyObjectFormula", _feeApplyObjectFormula)
                Me._items.Add("AccountingExportable", _accountingExportable)
                Me._items.Add("BankingExportable", _bankingExportable)
                Me._items.Add("BankAccount", _bankAccount)
                Me._items.Add("TaxCode", _taxCode)
                
            End If
            
            ' Return _items object
            Return _items
            
        End Get
    End Property

    ' Empty property
    Public Shared ReadOnly Property Empty() As FeeEntity
        Get
            
            ' Check if _empty exists, if not then create it and initialize
            If _empty Is Nothing Then
                ' Built through the setters on a new instance. Every numeric field goes from 0 to
                ' MinValue and every string from Nothing to "", so each of those raises
                ' OnPropertyChanged on this private object before it is published.
                Dim emptyInstance As New FeeEntity()
                With emptyInstance
                    .FeeID = long.MinValue
                    .Fee = string.Empty
                    .Description = string.Empty
                    .FeeType = string.Empty
                    .RateOrAmount = double.MinValue
                    .AccountsLinkID = long.MinValue
                    .SortOrder = integer.MinValue
                    .ExportCounter = long.MinValue
                    .FeeApplyObjectID = integer.MinValue
                    .FeeTypeID = long.MinValue
                    .FeeTitle = string.Empty
                    .FeeApplyObjectName = string.Empty
                    .FeeApplyObjectFormula = string.Empty
                    ' False equals the default of a new instance, so these two assignments are
                    ' no-ops and raise no event. They are kept so every property is stated
                    ' explicitly.
                    .AccountingExportable = False
                    .BankingExportable = False
                    .BankAccount = string.Empty
                    .TaxCode = short.MinValue
                End With
                ' _empty is assigned only after the With block has set every property. Later calls
                ' find it non-Nothing, skip the build and all receive this same instance, so any
                ' property set on it is seen by every caller of Empty.
                _empty = emptyInstance
            End If
            
            ' Return empty object
            Return _empty
        End Get
    End Property

    ' PropertyInformation method
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' The order of the Add calls follows the field order and fixes the order of the returned
        ' collection. IsCurrency and Items are not included.
        Dim result As New PropertyInfoCollection()
        Dim objectType as Type = GetType(FeeEntity)
        ' GetProperty looks up a name given as text and returns Nothing when no public property
        ' has that name. Renaming a property without updating its string here adds a Nothing entry
        ' instead of failing to compile.
        result.Add(objectType.GetProperty("FeeID"))
        result.Add(objectType.GetProperty("Fee"))
        result.Add(objectType.GetProperty("Description"))
        result.Add(objectType.GetProperty("FeeType"))
        result.Add(objectType.GetProperty("RateOrAmount"))
        result.Add(objectType.GetProperty("AccountsLinkID"))
        result.Add(objectType.GetProperty("SortOrder"))
        result.Add(objectType.GetProperty("ExportCounter"))
        result.Add(objectType.GetProperty("FeeApplyObjectID"))
        result.Add(objectType.GetProperty("FeeTypeID"))
        result.Add(objectType.GetProperty("FeeTitle"))
        result.Add(objectType.GetProperty("FeeApplyObjectName"))
        result.Add(objectType.GetProperty("FeeApplyObjectFormula"))
        result.Add(objectType.GetProperty("AccountingExportable"))
        result.Add(objectType.GetProperty("BankingExportable"))
        result.Add(objectType.GetProperty("BankAccount"))
        result.Add(objectType.GetProperty("TaxCode"))
        ' A new collection is built on every call, so callers may change the returned collection
        ' without affecting later calls.
        Return result
    End Function

    ' ReaderPropertyInformation method
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns exactly the same seventeen properties, in the same order, as
        ' PropertyInformation.
        Return PropertyInformation()
    End Function

#Region "Enums"
    ''' <summary>
    ''' Backed by Long so its values compare directly with FeeTypeID. Only 1 and 2 are defined, so 0
    ''' or the long.MinValue sentinel in FeeTypeID matches neither member.
    ''' </summary>
    Public Enum FeeTypeEnum As long
        ''' <summary>
        ''' The EnumDescription attribute carries display text for this member, separate from the
        ''' member name.
        ''' </summary>
        <EnumDescription("%")> Percentage = 1
        <EnumDescription("Set Fee")> SetFee = 2
    End Enum
#End Region


End Class
