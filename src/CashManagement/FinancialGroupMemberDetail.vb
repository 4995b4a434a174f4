' Holds one financial group member row together with its member type and category, each given as
' an ID and a text. It loads from constructor arguments, the current row of an IDataReader, or an
' IDictionary. FinancialGroupMemberDetailList builds one instance per row with the reader left
' open. A setter stores only real changes, clears the cached Items dictionary and calls
' OnPropertyChanged. Unlike FinancialGroupMember, the member ID here is a plain Int16, and
' Int16.MinValue marks its absence instead of Nothing.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

Namespace CashManagement
    <Serializable()> _
    Public Class FinancialGroupMemberDetail
        Inherits Brinofen.Common.Domain.EntityBase

#Region " Static Factories "
        Private Shared _empty As FinancialGroupMemberDetail
        ''' <summary>
        ''' A local instance is filled completely before it is stored, so _empty never holds a
        ''' half-filled object. DirectCast(Nothing, Byte) is 0, the field's existing value, so that
        ''' setter raises nothing. The two string fields move from Nothing to String.Empty and do
        ''' raise OnPropertyChanged.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FinancialGroupMemberDetail
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New FinancialGroupMemberDetail
                    With emptyInstance
                        .FinancialGroupMemberID = Int16.MinValue
                        .FinancialGroupID = Int16.MinValue
                        .CalculationOptionEnum = DirectCast(Nothing, Byte)
                        .FinancialGroupMemberTypeID = Integer.MinValue
                        .FinancialGroupMemberType = String.Empty
                        .FinancialGroupMemberCategory = String.Empty
                        .FinancialGroupMemberCategoryID = Long.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region


#Region " Constructors "

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Fields are assigned directly, not through the setters, so no OnPropertyChanged is
        ''' raised.
        ''' </summary>
        Public Sub New(ByVal financialGroupMemberID As Int16, _
         ByVal financialGroupID As Int16, _
         ByVal calculationOptionEnum As Byte, _
         ByVal financialGroupMemberTypeID As Integer, _
         ByVal financialGroupMemberType As String, _
         ByVal financialGroupMemberCategory As String, _
         ByVal financialGroupMemberCategoryID As Long)

            _financialGroupMemberID = financialGroupMemberID
            _financialGroupID = financialGroupID
            _calculationOptionEnum = calculationOptionEnum
            _financialGroupMemberTypeID = financialGroupMemberTypeID
            _financialGroupMemberType = financialGroupMemberType
            _financialGroupMemberCategory = financialGroupMemberCategory
            _financialGroupMemberCategoryID = financialGroupMemberCategoryID
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' This reads one row the caller has already positioned. The fallbacks are MinValue for the
        ''' numeric IDs, 0 for CalculationOptionEnum (the same number as
        ''' CalculationOptionType.DefaultAll), and Nothing for the two strings. The list constructor
        ''' passes closeAfterRead False so its Read loop can continue.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _financialGroupMemberID = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "FinancialGroupMemberID", Int16.MinValue)
            _financialGroupID = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "FinancialGroupID", Int16.MinValue)
            _calculationOptionEnum = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "CalculationOptionEnum", 0)
            _financialGroupMemberTypeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FinancialGroupMemberTypeID", Integer.MinValue)
            _financialGroupMemberType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FinancialGroupMemberType", Nothing)
            _financialGroupMemberCategory = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FinancialGroupMemberCategory", Nothing)
            _financialGroupMemberCategoryID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "FinancialGroupMemberCategoryID", Long.MinValue)
            If closeAfterRead Then reader.Close()
        End Sub
        ''' <summary>
        ''' The numeric fallbacks match the reader constructor. The strings fall back to
        ''' String.Empty instead of Nothing, matching Empty rather than a reader-loaded row.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _financialGroupMemberID = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "FinancialGroupMemberID", Int16.MinValue)
            _financialGroupID = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "FinancialGroupID", Int16.MinValue)
            _calculationOptionEnum = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "CalculationOptionEnum", 0)
            _financialGroupMemberTypeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FinancialGroupMemberTypeID", Integer.MinValue)
            _financialGroupMemberType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FinancialGroupMemberType", String.Empty)
            _financialGroupMemberCategory = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FinancialGroupMemberCategory", String.Empty)
            _financialGroupMemberCategoryID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "FinancialGroupMemberCategoryID", Long.MinValue)
        End Sub
#End Region


#Region " Public Members "
        Private _financialGroupMemberID As Int16
        Public Overridable Property FinancialGroupMemberID() As Int16
            Get
                Return _financialGroupMemberID
            End Get
            Set(ByVal value As Int16)
                ' An Int16 boxed by CObj is never Nothing, so the test comes down to Not Equals.
                ' For example, -32768 over 0 stores the value and raises the event, while 7 over 7
                ' does nothing. The other numeric setters in this class follow the same rule.
                If (CObj(_financialGroupMemberID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _financialGroupMemberID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_financialGroupMemberID) Is Nothing) Then
                    _financialGroupMemberID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupMemberID")
                End If
            End Set
        End Property

        Private _financialGroupID As Int16
        Public Overridable Property FinancialGroupID() As Int16
            Get
                Return _financialGroupID
            End Get
            Set(ByVal value As Int16)
                If (CObj(_financialGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _financialGroupID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_financialGroupID) Is Nothing) Then
                    _financialGroupID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The calculation option is kept as a raw Byte, not the CalculationOptionType enum. The
        ''' setter therefore accepts any value from 0 to 255 without checking it against the enum
        ''' members.
        ''' </summary>
        Private _calculationOptionEnum As Byte
        Public Overridable Property CalculationOptionEnum() As Byte
            Get
                Return _calculationOptionEnum
            End Get
            Set(ByVal value As Byte)
                If (CObj(_calculationOptionEnum) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _calculationOptionEnum.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_calculationOptionEnum) Is Nothing) Then
                    _calculationOptionEnum = value
                    _items = Nothing
                    OnPropertyChanged("CalculationOptionEnum")
                End If
            End Set
        End Property

        Private _financialGroupMemberTypeID As Integer
        Public Overridable Property FinancialGroupMemberTypeID() As Integer
            Get
                Return _financialGroupMemberTypeID
            End Get
            Set(ByVal value As Integer)
                If (CObj(_financialGroupMemberTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _financialGroupMemberTypeID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_financialGroupMemberTypeID) Is Nothing) Then
                    _financialGroupMemberTypeID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupMemberTypeID")
                End If
            End Set
        End Property

        Private _financialGroupMemberType As String
        Public Overridable Property FinancialGroupMemberType() As String
            Get
                Return _financialGroupMemberType
            End Get
            Set(ByVal value As String)
                ' OrElse stops at the first True clause, and Equals sits behind Not value Is
                ' Nothing, so it runs only when both strings are non-null. The comparison is
                ' ordinal and case-sensitive, so "Cash" over "cash" counts as a change.
                If (_financialGroupMemberType Is Nothing AndAlso Not value Is Nothing) OrElse _
                 (Not value Is Nothing AndAlso Not _financialGroupMemberType.Equals(value)) OrElse _
                 (value Is Nothing AndAlso Not _financialGroupMemberType Is Nothing) Then
                    _financialGroupMemberType = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupMemberType")
                End If
            End Set
        End Property

        Private _financialGroupMemberCategory As String
        Public Overridable Property FinancialGroupMemberCategory() As String
            Get
                Return _financialGroupMemberCategory
            End Get
            Set(ByVal value As String)
                If (_financialGroupMemberCategory Is Nothing AndAlso Not value Is Nothing) OrElse _
                 (Not value Is Nothing AndAlso Not _financialGroupMemberCategory.Equals(value)) OrElse _
                 (value Is Nothing AndAlso Not _financialGroupMemberCategory Is Nothing) Then
                    _financialGroupMemberCategory = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupMemberCategory")
                End If
            End Set
        End Property

        Private _financialGroupMemberCategoryID As Long
        ''' <summary>
        ''' Long.MinValue marks an absent category ID in the reader, dictionary and Empty paths.
        ''' </summary>
        Public Overridable Property FinancialGroupMemberCategoryID() As Long
            Get
                Return _financialGroupMemberCategoryID
            End Get
            Set(ByVal value As Long)
                If (CObj(_financialGroupMemberCategoryID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                 (Not CObj(value) Is Nothing AndAlso Not _financialGroupMemberCategoryID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso Not CObj(_financialGroupMemberCategoryID) Is Nothing) Then
                    _financialGroupMemberCategoryID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupMemberCategoryID")
                End If
            End Set
        End Property

#End Region

#Region " Overrides "
        ''' <summary>
        ''' This caches the seven fields keyed by property name. The numeric values are boxed
        ''' copies, so an existing dictionary never sees later field changes. Each setter must set
        ''' it to Nothing on a change for the next read to rebuild it.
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
                    _items.Add("FinancialGroupMemberTypeID", _financialGroupMemberTypeID)
                    _items.Add("FinancialGroupMemberType", _financialGroupMemberType)
                    _items.Add("FinancialGroupMemberCategory", _financialGroupMemberCategory)
                    _items.Add("FinancialGroupMemberCategoryID", _financialGroupMemberCategoryID)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Lists all seven properties in declaration order. CreateReader in
        ''' FinancialGroupMemberDetailList passes this set, through ReaderPropertyInformation, to
        ''' the MxBusinessObjectDataReader it builds.
        ''' </summary>
        Public Shared Overloads Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection
            Dim t As Type = GetType(FinancialGroupMemberDetail)
            properties.Add(t.GetProperty("FinancialGroupMemberID"))
            properties.Add(t.GetProperty("FinancialGroupID"))
            properties.Add(t.GetProperty("CalculationOptionEnum"))
            properties.Add(t.GetProperty("FinancialGroupMemberTypeID"))
            properties.Add(t.GetProperty("FinancialGroupMemberType"))
            properties.Add(t.GetProperty("FinancialGroupMemberCategory"))
            properties.Add(t.GetProperty("FinancialGroupMemberCategoryID"))

            Return properties
        End Function

        Public Shared Overloads Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
