' Models a cash-management financial type as an EntityBase holding an ID, a Type enum value and a
' description, filled from a data reader row, a dictionary or direct values. The property setters
' store a value only when it really changes, then clear the cached Items dictionary and call
' OnPropertyChanged, so Items is rebuilt from the current fields the next time it is read. A
' shared, lazily built Empty instance and a reflection-built list of the three public properties
' complete the type.
Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace CashManagement
    ''' <summary>
    ''' Represents a FinancialType object.
    ''' </summary>
    <Serializable()> _
    Public Class FinancialType
        Inherits EntityBase

#Region "Enumerators"
        ''' <summary>
        ''' Stored as Short; the named values run 1 to 5, so the 0 that the constructors and Empty
        ''' fall back to matches no named member.
        ''' </summary>
        Public Enum Type As Short
            CashUp = 1
            Banking = 2
            Reporting = 3
            CashUpKpi = 4
            BankingKpi = 5
        End Enum
#End Region

#Region "Constructors"
        Public Sub New()

        End Sub

        Public Sub New(ByVal financialTypeID As Short, _
                       ByVal financialTypeEnum As FinancialType.Type, _
                       ByVal description As String)


            _financialTypeID = financialTypeID
            _financialTypeEnum = financialTypeEnum
            _description = description

        End Sub

        ''' <summary>
        ''' Reads the current row and then closes the reader; to keep reading further rows, use the
        ''' two-argument overload with False, as the loop in FinancialTypeMemberList does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the row the reader is already on and never calls Read, so the caller must
        ''' advance it first. The third arguments match Empty's values except for Description, which
        ''' gets Nothing here but String.Empty in Empty and in the dictionary overload.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            _financialTypeID = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "FinancialTypeID", Short.MinValue)
            _financialTypeEnum = MxDataUtility.TryGetValueFromReader(Of FinancialType.Type)(reader, "FinancialTypeEnum", CType(0S, FinancialType.Type))
            _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

            If closeAfterRead Then reader.Close()

        End Sub

        ''' <summary>
        ''' Uses the same key names as the reader columns and as the keys that Items builds.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _financialTypeID = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "FinancialTypeID", Short.MinValue)
            _financialTypeEnum = MxDataUtility.TryGetValueFromDictionary(Of FinancialType.Type)(dictionary, "FinancialTypeEnum", CType(0S, FinancialType.Type))
            _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        End Sub
#End Region

#Region "Members"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _financialTypeID As Short

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _financialTypeEnum As FinancialType.Type

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As FinancialType

        ''' <summary>
        ''' Lazy cache behind Items; every setter resets it to Nothing, so Items never returns
        ''' values older than the last change.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region "Public Properties"
        Public Overridable Property FinancialTypeID() As Short
            Get
                Return _financialTypeID
            End Get
            Set(ByVal value As Short)
                ' A Short always boxes to a non-Nothing object, so this test reduces to Not
                ' Equals: setting 5 over 5 does nothing, while setting 6 over 5 stores it, clears
                ' the Items cache and raises the change.
                If (CObj(_financialTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _financialTypeID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_financialTypeID) IsNot Nothing) Then
                    _financialTypeID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialTypeID")
                End If
            End Set
        End Property

        Public Overridable Property FinancialTypeEnum() As FinancialType.Type
            Get
                Return _financialTypeEnum
            End Get
            Set(ByVal value As FinancialType.Type)
                If (CObj(_financialTypeEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _financialTypeEnum.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_financialTypeEnum) IsNot Nothing) Then
                    _financialTypeEnum = value
                    _items = Nothing
                    OnPropertyChanged("FinancialTypeEnum")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' Nothing to "A" and "A" to Nothing both count as changes, but Nothing to Nothing
                ' does not. Equals is reached only when both sides are non-Nothing, and it
                ' compares case-sensitively, so "a" to "A" counts as a change.
                If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso _description IsNot Nothing) Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built on first access after construction or after any setter changes a value.
                ' Its keys match the property names, and its values are the field values at build
                ' time.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    _items.Add("FinancialTypeID", _financialTypeID)
                    _items.Add("FinancialTypeEnum", _financialTypeEnum)
                    _items.Add("Description", _description)
                End If
                Return _items
            End Get
        End Property

        Public Overloads Shared ReadOnly Property Empty() As FinancialType
            Get
                ' Created once and reused, so every caller gets the same shared instance. It is
                ' filled through the setters, and the enum setter does nothing here because a new
                ' instance already holds 0.
                If _empty Is Nothing Then
                    Dim emptyInstance As New FinancialType
                    With emptyInstance
                        .FinancialTypeID = Short.MinValue
                        .FinancialTypeEnum = CType(0S, FinancialType.Type)
                        .Description = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region "Create Property information collection methods"

      ''' <summary>
      ''' Looks the properties up by name through reflection, in the order ID, enum, Description;
      ''' renaming a property without updating its string makes GetProperty return Nothing for that
      ''' entry.
      ''' </summary>
      Public Shared Function PropertyInformation() As PropertyInfoCollection

         Dim collection As New PropertyInfoCollection()
         Dim t As System.Type = GetType(FinancialType)
         collection.Add(t.GetProperty("FinancialTypeID"))
         collection.Add(t.GetProperty("FinancialTypeEnum"))
         collection.Add(t.GetProperty("Description"))

         Return collection

      End Function

      ''' <summary>
      ''' Returns the same three properties as PropertyInformation, built afresh on each call.
      ''' </summary>
      Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
         Return PropertyInformation()

      End Function

#End Region

   End Class
End Namespace
