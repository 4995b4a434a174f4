Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Repositories
Imports Brinofen.Common.Repositories.Interfaces
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.PropertyInfoCollection
Imports System.Collections.ObjectModel

''************************************************************************************************* 
''' <summary>
''' Class OfflineBankingDepositRecord
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class OfflineBankingDepositRecord
    Inherits MxBusinessObject

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineBankingDepositRecord class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineBankingDepositRecord class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="bankingDepositDetail">BankingDeposit: Initial value for the BankingDepositDetail property.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal bankingDepositDetail As BankingDeposit)
        MyBase.New()
        ' The field is set directly, so _items stays Nothing until Items is first read.
        Me._bankingDepositDetail = bankingDepositDetail
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineBankingDepositRecord class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: Data reader object to load from.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' closeAfterRead defaults to True, so New(reader) closes the reader after the current
        ' row. The list loader passes False.
        MyBase.New()
        ' The value is looked up under the name BankingDepositDetail, with Nothing as the
        ' fallback.
        _bankingDepositDetail = MxDataUtility.TryGetValueFromReader(Of BankingDeposit)(reader, "BankingDepositDetail", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineBankingDepositRecord class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="dictionary">IDictionary: Collection of key-value pairs used to load the object.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' The fallback is Nothing, the same as in the reader constructor.
        _bankingDepositDetail = MxDataUtility.TryGetValueFromDictionary(Of BankingDeposit)(dictionary, "BankingDepositDetail", Nothing)
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineBankingDepositRecord class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="source">The source object to copy properties from.</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal source As OfflineBankingDepositRecord)
        ' Me.New() runs first, and then the value goes through the setter, which also clears
        ' _items. A Nothing source throws when its property is read. The value is assigned as
        ' it stands, with no cloning here.
        Me.New()
        Me.BankingDepositDetail = source.BankingDepositDetail
    End Sub

#End Region

#Region " Public Properties "


    Private _bankingDepositDetail As BankingDeposit
    Public Property BankingDepositDetail() As BankingDeposit
        Get
            Return _bankingDepositDetail
        End Get
        Set(ByVal value As BankingDeposit)
            ' This always clears the cache, even for the same value, and raises no change
            ' notification.
            _bankingDepositDetail = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " IDictionaryItems Interface(s) "

    ''' <summary>
    ''' This is a lazily built snapshot holding the single BankingDepositDetail entry. It is
    ''' reset by the setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets a collection of key-object pairs representing the public properties of the current instance.
    ''' </summary>
    ''*************************************************************************************************
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Edits to the returned dictionary do not reach the field.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("BankingDepositDetail", _bankingDepositDetail)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Debug "

    Private Shared _empty As OfflineBankingDepositRecord

    ''*************************************************************************************************
    ''' <summary>
    ''' Gets an empty instance of the OfflineBankingDepositRecord class.
    ''' </summary>
    ''*************************************************************************************************
    Public Shared ReadOnly Property Empty() As OfflineBankingDepositRecord
        Get
            ' The instance is created once and shared by every caller. Assigning Nothing
            ' repeats the default, so Empty holds the same value as a new instance.
            If _empty Is Nothing Then
                Dim emptyInstance As New OfflineBankingDepositRecord
                With emptyInstance
                    .BankingDepositDetail = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class

''************************************************************************************************* 
''' <summary>
''' Class OfflineBankingDepositRecordList
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class OfflineBankingDepositRecordList
    Inherits List(Of OfflineBankingDepositRecord)

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineBankingDepositRecordList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineBankingDepositRecordList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of OfflineBankingDepositRecord</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader)
        ' There is no closeAfterRead option here. The reader is always closed after the last
        ' row, so no further result set can be read from it.
        Do While reader.Read
            ' False keeps each item from closing the reader mid-loop.
            MyBase.Add(New OfflineBankingDepositRecord(reader, False))
        Loop
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' This returns a new list of the same item references.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(MyBase.ToArray)
    End Function

End Class
