' Models one financial group as an entity with a nullable short ID and a description. Values come
' from explicit arguments, the current row of an IDataReader, or an IDictionary. A setter writes
' its field only when the value really changes, then drops the cached Items dictionary and calls
' OnPropertyChanged, so Items is rebuilt from the current fields on its next read.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

Namespace CashManagement
    <Serializable()> _
    Public Class FinancialGroup
        Inherits Brinofen.Common.Domain.EntityBase

#Region " Constants "

        ''' <summary>
        ''' The explicit Byte values fix the number behind each member, so reordering the members
        ''' does not change them.
        ''' </summary>
        Public Enum StatusEnum As Byte
            Hide = 0
            Editable = 1
            OnlyRead = 2
        End Enum

        Public Enum OperationType As Byte
            Addition = 0
            Subtraction = 1
            None = 2
        End Enum

        Public Enum FunctionEnum As Byte
            Sum = 0
            Average = 1
        End Enum
#End Region

#Region " Static Factories "
        Private Shared _empty As FinancialGroup
        ''' <summary>
        ''' The instance is built on first read and then returned to every caller, so a change made
        ''' to it is seen by all later users of Empty. Setting Description moves it from Nothing to
        ''' String.Empty and raises OnPropertyChanged, while FinancialGroupID is already Nothing and
        ''' stays untouched.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FinancialGroup
            Get
                If _empty Is Nothing Then
                    _empty = New FinancialGroup
                    With _empty
                        .FinancialGroupID = Nothing
                        .Description = String.Empty
                    End With
                End If
                Return _empty
            End Get
        End Property
#End Region


#Region " Constructors "

        Public Sub New()

        End Sub

        Public Sub New(ByVal financialGroupID As Nullable(Of Short), _
         ByVal description As String)

            _financialGroupID = financialGroupID
            _description = description
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' This reads the row the reader is already on, so the caller must have called Read first.
        ''' The one-argument overload always closes the reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _financialGroupID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Short))(reader, "FinancialGroupID", Nothing)
            _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            If closeAfterRead Then reader.Close()
        End Sub
        Public Sub New(ByVal dictionary As IDictionary)
            _financialGroupID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Short))(dictionary, "FinancialGroupID", Nothing)
            ' The fallback here is String.Empty, but the reader constructor passes Nothing, so the
            ' two paths can differ for an absent description.
            _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        End Sub
#End Region


#Region " Public Members "
        Private _financialGroupID As Nullable(Of Short)
        Public Overridable Property FinancialGroupID() As Nullable(Of Short)
            Get
                Return _financialGroupID
            End Get
            Set(ByVal value As Nullable(Of Short))
                ' Covers Nothing to a value, a value to Nothing, and two differing values. The
                ' .Value comparison is reached only when both sides hold a value.
                If (_financialGroupID Is Nothing AndAlso Not value Is Nothing) OrElse _
                 (Not _financialGroupID Is Nothing AndAlso (value Is Nothing OrElse _financialGroupID.Value <> value.Value)) Then
                    _financialGroupID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupID")
                End If
            End Set
        End Property

        Private _description As String
        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' OrElse and AndAlso short-circuit, so Equals runs only when both strings are
                ' non-null. The comparison is ordinal and case-sensitive: "abc" to "ABC" counts as
                ' a change.
                If (_description Is Nothing AndAlso Not value Is Nothing) OrElse _
                 (Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse _
                 (value Is Nothing AndAlso Not _description Is Nothing) Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property
#End Region

#Region " Overrides "
        ''' <summary>
        ''' This caches the field values keyed by property name. An ID without a value is stored as
        ''' Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("FinancialGroupID", _financialGroupID)
                    _items.Add("Description", _description)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Each name must match a declared property, because Type.GetProperty returns Nothing for a
        ''' name it cannot find.
        ''' </summary>
        Public Shared Overloads Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection
            Dim t As Type = GetType(FinancialGroup)
            properties.Add(t.GetProperty("FinancialGroupID"))
            properties.Add(t.GetProperty("Description"))

            Return properties
        End Function

        Public Shared Overloads Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
