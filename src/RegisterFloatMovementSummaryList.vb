' Holds RegisterFloatMovementSummary items with lookups by float number and by ID, a loader that
' reads every row of a data reader, and a conversion to a list of MxBusinessObject.
Imports System.Data
Imports System.Collections.Generic

''' <summary>
''' Collection of RegisterFloatMovementSummary objects
''' </summary>
<Serializable()> _
Public Class RegisterFloatMovementSummaryList
    Inherits List(Of RegisterFloatMovementSummary)

    ''' <summary>
    ''' Scans in list order and returns the first item with a matching FloatNumber, or Nothing when
    ''' none matches, so callers must check for Nothing.
    ''' </summary>
    Public Function FindByFloatNumber(ByVal floatNumber As Integer) As RegisterFloatMovementSummary
        For Each item As RegisterFloatMovementSummary In Me
            If item.FloatNumber = floatNumber Then
                Return item
            End If
        Next
        Return Nothing
    End Function

    Public Function FindById(ByVal registerFloatMovementSummaryId As Long) As RegisterFloatMovementSummary
        For Each item As RegisterFloatMovementSummary In Me
            If item.RegisterFloatMovementSummaryID = registerFloatMovementSummaryId Then
                Return item
            End If
        Next
        Return Nothing
    End Function

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Loads a RegisterFloatMovementSummary object collection from a Data Reader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        ' Items are built with closeAfterRead False so the loop can continue.
        While reader.Read()
            MyBase.Add(New RegisterFloatMovementSummary(reader, False))
        End While

        ' There is no flag to keep the reader open, unlike ReferenceDataList; the close runs only
        ' after the loop finishes.
        If Not reader.IsClosed Then reader.Close()
    End Sub

#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns the same item references, typed as MxBusinessObject.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function


End Class
