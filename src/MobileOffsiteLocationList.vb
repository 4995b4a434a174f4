' Collects MobileOffsiteLocation objects in a serializable list that can be filled from every
' remaining row of an IDataReader, copied into a list of the base entity type, or wrapped back
' into a business-object data reader.
Imports System.Collections.Generic

<Serializable()>
Public Class MobileOffsiteLocationList
    Inherits List(Of MobileOffsiteLocation)

#Region "Constructors"

    Sub New()
    End Sub

    '**************************************************************************
    '**  Summary    : Constructor; creates list based on collection of objects
    '**************************************************************************
    Sub New(ByVal collection As IEnumerable(Of MobileOffsiteLocation))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Calls Read once per row and builds each item with closeAfterRead False so no item closes the
    ''' shared reader; the Finally block closes it only when asked and not already closed, including
    ''' after an exception.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                Me.Add(New MobileOffsiteLocation(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Methods"

    '**************************************************************************
    '**  Summary    : Returns List of Brinofen.Common.Domain.EntityBase type
    '**************************************************************************
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Shallow copy: the new list holds the same item objects, so edits made through either
        ' list affect both.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MobileOffsiteLocation)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MobileOffsiteLocation)(Me, MobileOffsiteLocation.ReaderPropertyInformation)
    End Function

#End Region

End Class
