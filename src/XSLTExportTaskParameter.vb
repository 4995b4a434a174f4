' Describes one named, typed parameter for an export task and keeps its SQL type and converted
' value in step with that type. Setting Type, either through the two-argument constructor or the
' property, recomputes DataType. ConvertedValue converts the stored Value again on each read.
' XSLTExportTaskParameterCollection keys parameters by ParameterType, so it holds at most one
' parameter per type.
Imports System
Imports System.Collections.Generic
Imports System.Data

Public Class XSLTExportTaskParameter

#Region " Fields "
    Dim _name As String
    Dim _value As Object
    Dim _type As ParameterType
    Dim _dataType As SqlDbType
#End Region

    ''' <summary>
    ''' Assigns through the properties rather than the fields, so the name gets its @ prefix and
    ''' DataType is set from the type.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal type As ParameterType)
        Me.Name = name
        Me.Type = type
    End Sub

    Public Sub New()

    End Sub

#Region " Properties "

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' Adds @ only when it is missing: "StartDate" becomes "@StartDate", while "@StartDate"
            ' is kept as it is.
            If String.Compare(value(0), "@") <> 0 Then
                value = "@" + value
            End If
            _name = value
        End Set
    End Property

    Public Property Value() As Object
        Get
            Return _value
        End Get
        Set(ByVal value As Object)
            _value = value
        End Set
    End Property

    ''' <summary>
    ''' Recomputed from the current Value and Type on every read; nothing is cached.
    ''' </summary>
    Public ReadOnly Property ConvertedValue() As Object
        Get
            Return ConvertByType(_value)
        End Get
    End Property

    Public Property Type() As ParameterType
        Get
            Return _type
        End Get
        Set(ByVal value As ParameterType)
            _type = value
            SetDataType()
        End Set
    End Property

    Public ReadOnly Property DataType() As SqlDbType
        Get
            Return _dataType
        End Get
    End Property

    ''' <summary>
    ''' Picks a VB conversion by _type. If the conversion throws, the raw value is returned instead
    ''' of an error. Types with no case here also get the value back unchanged. For example,
    ''' EntityID with "42" gives the Integer 42, and with "abc" gives "abc".
    ''' </summary>
    Private Function ConvertByType(ByVal value As Object) As Object
        Try
            Select Case _type
                Case ParameterType.CalendarDay, ParameterType.EndDate, ParameterType.StartDate, ParameterType.EntityLocalTime
                    Return CDate(value)
                Case ParameterType.EntityOwnershipID
                    Return CShort(value)
                Case ParameterType.EntityID, ParameterType.VendorID, ParameterType.XsltExportTaskId
                    Return CInt(value)
                Case ParameterType.StoreNumber, ParameterType.EntityIDs
                    Return CStr(value)
            End Select
        Catch ex As Exception
            Return value
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Only the nine cases from CalendarDay to EntityIDs assign _dataType. Types with an empty
    ''' case, or with no case at all, leave DataType holding whatever it had before.
    ''' </summary>
    Private Sub SetDataType()
        Select Case _type
            Case ParameterType.CalendarDay
                _dataType = Data.SqlDbType.DateTime
            Case ParameterType.EndDate
                _dataType = Data.SqlDbType.DateTime
            Case ParameterType.EntityID
                _dataType = Data.SqlDbType.BigInt
            Case ParameterType.StartDate
                _dataType = Data.SqlDbType.DateTime
            Case ParameterType.StoreNumber
                _dataType = Data.SqlDbType.VarChar
            Case ParameterType.VendorID
                _dataType = Data.SqlDbType.BigInt
            Case ParameterType.EntityLocalTime
                _dataType = Data.SqlDbType.DateTime
            Case ParameterType.EntityOwnershipID
                _dataType = Data.SqlDbType.SmallInt
            Case ParameterType.EntityIDs
                _dataType = Data.SqlDbType.NVarChar
            Case ParameterType.HighWatermark
            Case ParameterType.UpdateHighWatermark
            Case ParameterType.XSLTManagerID
            Case ParameterType.ExportEntityId
            Case ParameterType.AccSystemID
            Case ParameterType.IntegerKey
            Case ParameterType.LongKey
        End Select
    End Sub
#End Region

End Class


''' <summary>
''' The key is the ParameterType, so Add with a type that is already present throws, while the
''' indexer replaces the earlier parameter.
''' </summary>
Public Class XSLTExportTaskParameterCollection
    Inherits Dictionary(Of ParameterType, XSLTExportTaskParameter)

    Public Sub New()
    End Sub

End Class
