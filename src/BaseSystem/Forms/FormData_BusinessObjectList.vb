Option Explicit On
Option Strict On

Imports System
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common


Namespace BaseSystem.Forms

<Serializable()> Public Class EntityDateFormScalarDataList
    Inherits List(Of EntityDateFormScalarData)

#Region "Constructors"

    ''' <summary>
    ''' Creates an empty collection of EntityDateFormScalarData
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the collection  of EntityDateFormScalarData objects from the provided data reader and closes it if asked
    ''' </summary>
    ''' <param name="reader">Datareader that contains the data to build the collection of objects</param>
    ''' <param name="closeAfterRead">Does the reader passed needs to be closed after creating the collection</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        ' The reader must stay open across rows, so each element is built with closeAfterRead
        ' False. An empty result set gives an empty list.
        Try
            While reader.Read
                Me.Add(New EntityDateFormScalarData(reader, False))
            End While
        Finally
            ' The IsClosed check avoids a second close. With closeAfterRead False, the caller still
            ' owns the open reader.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region 'Constructors

#Region "Methods"

    ''' <summary>
    ''' Returns the current collection as a contravariant list of MxBusinessObject
    ''' </summary>
    ''' <returns>A list of MxBusinessObject</returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a new list with the same element instances, so a change through either list
        ' shows in both.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates a MxBusinessObjectDataReader that wraps the current collection as a datareader
    ''' </summary>
    ''' <returns>A valid MxBusinessObjectDataReader filled with the current collection</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityDateFormScalarData)
        ' The columns are the three key properties from ReaderPropertyInformation. The value
        ' properties are not passed.
        Return New MxBusinessObjectDataReader(Of EntityDateFormScalarData)( _
            Me, EntityDateFormScalarData.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of the current collection
    ''' </summary>
    ''' <returns>A copy of the current collection</returns>
    Public Function Copy() As EntityDateFormScalarDataList
        Dim Result As New EntityDateFormScalarDataList
        For Each FormScalarData As EntityDateFormScalarData In Me
            ' Uses the key-only copy constructor. The copied elements have zero values and an
            ' empty string, not the source values.
            Result.Add(New EntityDateFormScalarData(FormScalarData))
        Next

        Return Result
    End Function

#End Region 'Methods

End Class


<Serializable()> Public Class EntityDateFormInstanceList
    Inherits List(Of EntityDateFormInstance)

#Region "Constructors"

    ''' <summary>
    ''' Creates an empty collection of EntityDateFormInstance
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the collection  of EntityDateFormInstance objects from the provided data reader and closes it if asked
    ''' </summary>
    ''' <param name="reader">Datareader that contains the data to build the collection of objects</param>
    ''' <param name="closeAfterRead">Does the reader passed needs to be closed after creating the collection</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            While reader.Read
                ' Built with closeAfterRead False so the loop can keep reading rows.
                Me.Add(New EntityDateFormInstance(reader, False))
            End While
        Finally
            ' Closes only when asked and the reader is still open. Otherwise the caller keeps
            ' ownership.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region 'Constructors

#Region "Methods"

    ''' <summary>
    ''' Returns the current collection as a contravariant list of MxBusinessObject
    ''' </summary>
    ''' <returns>A list of MxBusinessObject</returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a new list holding the same element instances.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates a MxBusinessObjectDataReader that wraps the current collection as a datareader
    ''' </summary>
    ''' <returns>A valid MxBusinessObjectDataReader filled with the current collection</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityDateFormInstance)
        Return New MxBusinessObjectDataReader(Of EntityDateFormInstance)( _
            Me, EntityDateFormInstance.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of the current collection
    ''' </summary>
    ''' <returns>A copy of the current collection</returns>
    Public Function Copy() As EntityDateFormInstanceList
        Dim Result As New EntityDateFormInstanceList
        For Each FormInstance As EntityDateFormInstance In Me
            ' Each element is rebuilt through the EntityDateFormInstance copy constructor.
            Result.Add(New EntityDateFormInstance(FormInstance))
        Next

        Return Result
    End Function

#End Region 'Methods

End Class


<Serializable()> Public Class ItemFormStructuredDataList
    Inherits List(Of ItemFormStructuredData)

#Region "Constructors"

    ''' <summary>
    ''' Creates an empty collection of ItemFormStructuredData
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the collection  of ItemFormStructuredData objects from the provided data reader and closes it if asked
    ''' </summary>
    ''' <param name="reader">Datareader that contains the data to build the collection of objects</param>
    ''' <param name="closeAfterRead">Does the reader passed needs to be closed after creating the collection</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            While reader.Read
                ' Built with closeAfterRead False so the loop can keep reading rows.
                Me.Add(New ItemFormStructuredData(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region 'Constructors

#Region "Methods"

    ''' <summary>
    ''' Returns the current collection as a contravariant list of MxBusinessObject
    ''' </summary>
    ''' <returns>A list of MxBusinessObject</returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a new list holding the same element instances.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates a MxBusinessObjectDataReader that wraps the current collection as a datareader
    ''' </summary>
    ''' <returns>A valid MxBusinessObjectDataReader filled with the current collection</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemFormStructuredData)
        ' Only ItemID and ExtraKey are passed as columns. Contents is not among them.
        Return New MxBusinessObjectDataReader(Of ItemFormStructuredData)( _
            Me, ItemFormStructuredData.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of the current collection
    ''' </summary>
    ''' <returns>A copy of the current collection</returns>
    Public Function Copy() As ItemFormStructuredDataList
        Dim Result As New ItemFormStructuredDataList
        For Each FormStructuredData As ItemFormStructuredData In Me
            ' The copy constructor carries over only ItemID and ExtraKey. FormStructuredDataID and
            ' Contents of each copy stay at their defaults.
            Result.Add(New ItemFormStructuredData(FormStructuredData))
        Next

        Return Result
    End Function

#End Region 'Methods

End Class


<Serializable()> Public Class EntityDateFormStructuredDataList
    Inherits List(Of EntityDateFormStructuredData)

#Region "Constructors"

    ''' <summary>
    ''' Creates an empty collection of EntityDateFormStructuredData
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the collection  of EntityDateFormStructuredData objects from the provided data reader and closes it if asked
    ''' </summary>
    ''' <param name="reader">Datareader that contains the data to build the collection of objects</param>
    ''' <param name="closeAfterRead">Does the reader passed needs to be closed after creating the collection</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            While reader.Read
                ' Built with closeAfterRead False so the loop can keep reading rows.
                Me.Add(New EntityDateFormStructuredData(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region 'Constructors

#Region "Methods"

    ''' <summary>
    ''' Returns the current collection as a contravariant list of MxBusinessObject
    ''' </summary>
    ''' <returns>A list of MxBusinessObject</returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a new list holding the same element instances.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates a MxBusinessObjectDataReader that wraps the current collection as a datareader
    ''' </summary>
    ''' <returns>A valid MxBusinessObjectDataReader filled with the current collection</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityDateFormStructuredData)
        ' Only EntityID, DateKey and ExtraKey are passed as columns. Contents is not among them.
        Return New MxBusinessObjectDataReader(Of EntityDateFormStructuredData)( _
            Me, EntityDateFormStructuredData.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of the current collection
    ''' </summary>
    ''' <returns>A copy of the current collection</returns>
    Public Function Copy() As EntityDateFormStructuredDataList
        Dim Result As New EntityDateFormStructuredDataList
        For Each FormStructuredData As EntityDateFormStructuredData In Me
            ' The copy constructor carries over only the three keys. FormStructuredDataID and
            ' Contents of each copy stay at their defaults.
            Result.Add(New EntityDateFormStructuredData(FormStructuredData))
        Next

        Return Result
    End Function

#End Region 'Methods

End Class


End Namespace
