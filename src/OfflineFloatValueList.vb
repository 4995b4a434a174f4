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

''************************************************************************************************* 
''' <summary>
''' Class OfflineFloatValueList
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class OfflineFloatValueList
    Inherits List(Of OfflineFloatValue)

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineFloatValueList class.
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
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OfflineFloatValueList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of OfflineFloatValue</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader)
        ' Items get False so that the loop can keep reading.
        Do While reader.Read
            MyBase.Add(New OfflineFloatValue(reader, False))
        Loop
        ' The reader is always closed after the last row. There is no option to keep it open
        ' for another result set.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' This returns a new list of the same item references, typed as MxBusinessObject.
        Return New List(Of MxBusinessObject)(MyBase.ToArray)
    End Function

End Class
