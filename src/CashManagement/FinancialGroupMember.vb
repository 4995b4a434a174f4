' Models one member of a financial group: an optional own ID, the group ID, a calculation option,
' and PaymentTypeID, ControlInfoID, PettyCashTypeID and CashDepositFinancialTypeID. Values come
' from constructor arguments, the current row of an IDataReader, or an IDictionary. The reader and
' dictionary paths give absent numeric fields their type's MinValue, the same sentinel Empty uses.
' A setter writes only on a real change, clears the cached Items dictionary and calls
' OnPropertyChanged, so Items reflects the current fields at its next read. PropertyInformation
' returns the seven properties found by reflection.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

Namespace CashManagement
    <Serializable()> _
    Public Class FinancialGroupMember
        Inherits Brinofen.Common.Domain.EntityBase
#Region " Constants "
        ''' <summary>
        ''' DefaultAll is 0, the default of an unset field, so a new instance starts on it. The
        ''' reader and dictionary constructors also pass it as their fallback.
        ''' </summary>
        Public Enum CalculationOptionType As Byte
            DefaultAll = 0
            OnlyInActual = 1
            OnlyInPolled = 2
        End Enum

        ''' <summary>
        ''' Numbering starts at 1, so a TypeEnum value of 0 matches no member.
        ''' </summary>
        Public Enum TypeEnum As Byte
            Payment = 1
            ControlInfo = 2
            PettyCash = 3
            CashDepositFinancial = 4
        End Enum

#End Region


#Region " Static Factories "
        Private Shared _empty As FinancialGroupMember
        ''' <summary>
        ''' The IDs are set to each type's MinValue, for example FinancialGroupID -32768 and
        ''' ControlInfoID Long.MinValue. These differ from the new instance's zeros, so each of
        ''' those setters raises OnPropertyChanged. CalculationOptionEnum DefaultAll equals the
        ''' existing 0 and raises nothing. The same instance is returned to every caller, so any
        ''' change to it is shared.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FinancialGroupMember
            Get
                If _empty Is Nothing Then
                    _empty = New FinancialGroupMember
                    With _empty
                        .FinancialGroupMemberID = Nothing
                        .FinancialGroupID = Int16.MinValue
                        .CalculationOptionEnum = CalculationOptionType.DefaultAll
                        .PaymentTypeID = Int16.MinValue
                        .ControlInfoID = Int64.MinValue
                        .PettyCashTypeID = Int32.MinValue
                        .CashDepositFinancialTypeID = Int16.MinValue
                    End With
                End If
                Return _empty
            End Get
        End Property
#End Region


#Region " Constructors "

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Fields are assigned directly, not through the setters, so construction raises no
        ''' OnPropertyChanged.
        ''' </summary>
        Public Sub New(ByVal financialGroupMemberID As Nullable(Of Short), _
         ByVal financialGroupID As Short, _
         ByVal calculationOptionEnum As CalculationOptionType, _
         ByVal paymentTypeID As Short, _
         ByVal controlInfoID As Long, _
         ByVal pettyCashTypeID As Integer, _
         ByVal cashDepositFinancialTypeID As Short)

            _financialGroupMemberID = financialGroupMemberID
            _financialGroupID = financialGroupID
            _calculationOptionEnum = calculationOptionEnum
            _paymentTypeID = paymentTypeID
            _controlInfoID = controlInfoID
            _pettyCashTypeID = pettyCashTypeID
            _cashDepositFinancialTypeID = cashDepositFinancialTypeID
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' This reads only the row the reader is already positioned on. Each non-nullable field
        ''' gets its type's MinValue as fallback, matching Empty, while FinancialGroupMemberID falls
        ''' back to Nothing. Pass closeAfterRead False when more rows follow, because the
        ''' one-argument overload always closes the reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _financialGroupMemberID = DataHelper.TryGetValueFromReader(Of Nullable(Of Short))(reader, "FinancialGroupMemberID", Nothing)
            _financialGroupID = DataHelper.TryGetValueFromReader(Of Short)(reader, "FinancialGroupID", Short.MinValue)
            _calculationOptionEnum = DataHelper.TryGetValueFromReader(Of CalculationOptionType)(reader, "CalculationOptionEnum", CalculationOptionType.DefaultAll)
            _paymentTypeID = DataHelper.TryGetValueFromReader(Of Short)(reader, "PaymentTypeID", Short.MinValue)
            _controlInfoID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ControlInfoID", Long.MinValue)
            _pettyCashTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PettyCashTypeID", Integer.MinValue)
            _cashDepositFinancialTypeID = DataHelper.TryGetValueFromReader(Of Short)(reader, "CashDepositFinancialTypeID", Short.MinValue)
            If closeAfterRead Then reader.Close()
        End Sub
        ''' <summary>
        ''' It passes the same fallbacks as the reader constructor, so both loading paths agree on
        ''' absent values.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _financialGroupMemberID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Short))(dictionary, "FinancialGroupMemberID", Nothing)
            _financialGroupID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "FinancialGroupID", Short.MinValue)
            _calculationOptionEnum = DataHelper.TryGetValueFromDictionary(Of CalculationOptionType)(dictionary, "CalculationOptionEnum", CalculationOptionType.DefaultAll)
            _paymentTypeID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "PaymentTypeID", Short.MinValue)
            _controlInfoID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ControlInfoID", Long.MinValue)
            _pettyCashTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PettyCashTypeID", Integer.MinValue)
            _cashDepositFinancialTypeID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "CashDepositFinancialTypeID", Short.MinValue)
        End Sub
#End Region


#Region " Public Members "
        Private _financialGroupMemberID As Nullable(Of Short)
        Public Overridable Property FinancialGroupMemberID() As Nullable(Of Short)
            Get
                Return _financialGroupMemberID
            End Get
            Set(ByVal value As Nullable(Of Short))
                ' The comparison with value is reached only when the stored ID has a value and
                ' value is not Nothing. Assigning Nothing over Nothing changes nothing and raises
                ' no event.
                If (_financialGroupMemberID Is Nothing AndAlso Not value Is Nothing) OrElse _
                 (Not _financialGroupMemberID Is Nothing AndAlso (value Is Nothing OrElse _financialGroupMemberID.Value <> value)) Then
                    _financialGroupMemberID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupMemberID")
                End If
            End Set
        End Property

        Private _financialGroupID As Short
        Public Overridable Property FinancialGroupID() As Short
            Get
                Return _financialGroupID
            End Get
            Set(ByVal value As Short)
                ' Boxing a Short never gives Nothing, so the first and third clauses are always
                ' False and the test reduces to Not Equals. For example, 5 over 5 does nothing,
                ' while 5 over 0 stores the value and raises the event.
                If (CObj(_financialGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _financialGroupID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_financialGroupID) Is Nothing) Then
                    _financialGroupID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupID")
                End If
            End Set
        End Property

        Private _calculationOptionEnum As CalculationOptionType
        Public Overridable Property CalculationOptionEnum() As CalculationOptionType
            Get
                Return _calculationOptionEnum
            End Get
            Set(ByVal value As CalculationOptionType)
                ' The enum is a value type too, so only the Equals clause decides. Enum Equals
                ' compares type and underlying value.
                If (CObj(_calculationOptionEnum) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _calculationOptionEnum.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_calculationOptionEnum) Is Nothing) Then
                    _calculationOptionEnum = value
                    _items = Nothing
                    OnPropertyChanged("CalculationOptionEnum")
                End If
            End Set
        End Property

        Private _paymentTypeID As Short
        Public Overridable Property PaymentTypeID() As Short
            Get
                Return _paymentTypeID
            End Get
            Set(ByVal value As Short)
                If (CObj(_paymentTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _paymentTypeID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_paymentTypeID) Is Nothing) Then
                    _paymentTypeID = value
                    _items = Nothing
                    OnPropertyChanged("PaymentTypeID")
                End If
            End Set
        End Property

        Private _controlInfoID As Long
        ''' <summary>
        ''' Long.MinValue marks an absent control info ID in the reader, dictionary and Empty paths.
        ''' </summary>
        Public Overridable Property ControlInfoID() As Long
            Get
                Return _controlInfoID
            End Get
            Set(ByVal value As Long)
                If (CObj(_controlInfoID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _controlInfoID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_controlInfoID) Is Nothing) Then
                    _controlInfoID = value
                    _items = Nothing
                    OnPropertyChanged("ControlInfoID")
                End If
            End Set
        End Property

        Private _pettyCashTypeID As Integer
        Public Overridable Property PettyCashTypeID() As Integer
            Get
                Return _pettyCashTypeID
            End Get
            Set(ByVal value As Integer)
                If (CObj(_pettyCashTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _pettyCashTypeID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_pettyCashTypeID) Is Nothing) Then
                    _pettyCashTypeID = value
                    _items = Nothing
                    OnPropertyChanged("PettyCashTypeID")
                End If
            End Set
        End Property

        Private _cashDepositFinancialTypeID As Short
        Public Overridable Property CashDepositFinancialTypeID() As Short
            Get
                Return _cashDepositFinancialTypeID
            End Get
            Set(ByVal value As Short)
                If (CObj(_cashDepositFinancialTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _cashDepositFinancialTypeID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_cashDepositFinancialTypeID) Is Nothing) Then
                    _cashDepositFinancialTypeID = value
                    _items = Nothing
                    OnPropertyChanged("CashDepositFinancialTypeID")
                End If
            End Set
        End Property

#End Region

#Region " Overrides "
        ''' <summary>
        ''' Each setter sets this to Nothing after a real change, so the getter rebuilds it from the
        ''' fields. The dictionary holds boxed copies of the numeric fields, so an existing snapshot
        ''' never sees later field changes unless it is discarded. A FinancialGroupMemberID without
        ''' a value is stored as Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("FinancialGroupMemberID", _financialGroupMemberID)
                    _items.Add("FinancialGroupID", _financialGroupID)
                    _items.Add("CalculationOptionEnum", _calculationOptionEnum)
                    _items.Add("PaymentTypeID", _paymentTypeID)
                    _items.Add("ControlInfoID", _controlInfoID)
                    _items.Add("PettyCashTypeID", _pettyCashTypeID)
                    _items.Add("CashDepositFinancialTypeID", _cashDepositFinancialTypeID)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' The collection holds the properties in the order added. Each name must match a declared
        ''' property, or GetProperty returns Nothing.
        ''' </summary>
        Public Shared Overloads Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection
            Dim t As Type = GetType(FinancialGroupMember)
            properties.Add(t.GetProperty("FinancialGroupMemberID"))
            properties.Add(t.GetProperty("FinancialGroupID"))
            properties.Add(t.GetProperty("CalculationOptionEnum"))
            properties.Add(t.GetProperty("PaymentTypeID"))
            properties.Add(t.GetProperty("ControlInfoID"))
            properties.Add(t.GetProperty("PettyCashTypeID"))
            properties.Add(t.GetProperty("CashDepositFinancialTypeID"))

            Return properties
        End Function

        ''' <summary>
        ''' Each call builds and returns a new collection identical to PropertyInformation.
        ''' </summary>
        Public Shared Overloads Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
