' Typed list of RewardsScheme objects that can be filled from an IDataReader or copied from
' another sequence. Its entries can be returned as an EntityBase list or wrapped in an
' MxBusinessObjectDataReader.
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports Brinofen.Common.Domain

<Serializable()> Partial Public Class RewardsSchemeList
    Inherits List(Of RewardsScheme)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of RewardsScheme))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Uses the two-argument constructor with closeAfterRead set to True, so the reader is
        ' closed once loading ends.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The Finally block still runs if building a RewardsScheme throws partway through. With
    ''' closeAfterRead False the reader is left open for the caller, even after it has been read to
    ''' the end.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New RewardsScheme(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Passes this list and RewardsScheme.ReaderPropertyInformation to the reader, which describes
    ''' which properties it exposes.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of RewardsScheme)
        Return New MxBusinessObjectDataReader(Of RewardsScheme)(Me, RewardsScheme.ReaderPropertyInformation)
    End Function
End Class
