Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Security.Permissions
Imports System.Xml.Serialization

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Labour

  ''' <summary>
  ''' Represents a collection of <see cref="LabourBudgetRuleGroup" />s.
  ''' </summary>
  <Serializable()> _
  Public Class LabourBudgetRuleGroupList
    Inherits List(Of LabourBudgetRuleGroup)


#Region " Construction "

    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroupList" /> class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub


    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroupList" /> class.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> used to initialize property values.</param>
    ''' <remarks>
    ''' Upon completion, the reader will be closed and positioned at the end
    ''' of the results (set).
    ''' </remarks>
    Public Sub New(ByVal reader As IDataReader)
      ' The single-argument form always closes the reader at the end.
      Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroupList" /> class.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> used to initialize property values.</param>
    ''' <param name="closeAfterRead">A <see cref="Boolean" /> flag indicating whether the reader should be closed upon completion.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      MyBase.New()

      ' Initialize collection(s).
      Try
        While (reader.Read())
          ' Each row is read with closeAfterRead False so the loop's reader stays open. A result set
          ' with no rows gives an empty list.
          MyBase.Add(New LabourBudgetRuleGroup(reader, False))
        End While
      Finally
        ' Close reading stream if requested.
        If (Not reader.IsClosed) Then
          If (closeAfterRead) Then
            reader.Close()
          End If
        End If
      End Try
    End Sub

#End Region

#Region " Base List "

    Public Function ToBaseList() As List(Of EntityBase)
      ' The list holds the same item references; nothing is copied.
      Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
    End Function

#End Region

#Region " Data Readers "

    ''' <summary>
    ''' Creates a new <see cref="MxBusinessObjectDataReader(Of LabourBudgetRuleGroup)" /> from this collection.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LabourBudgetRuleGroup)
      ' The reader exposes Fixed and FixedValue only, in that order.
      Return New MxBusinessObjectDataReader(Of LabourBudgetRuleGroup)(Me, LabourBudgetRuleGroup.ReaderPropertyInformation)
    End Function

#End Region

#Region " Copy "

    ''' <summary>
    ''' Copies the <see cref="LabourBudgetRuleGroupList" /> from this instance.
    ''' </summary>
    Public Function Copy() As LabourBudgetRuleGroupList
      Dim list As LabourBudgetRuleGroupList = New LabourBudgetRuleGroupList()
      ' Each item is rebuilt through the copy constructor, so DaySegments is not carried over. A
      ' Nothing entry throws a NullReferenceException.
      For Each item As LabourBudgetRuleGroup In Me
        list.Add(New LabourBudgetRuleGroup(item))
      Next
      Return list
    End Function

#End Region

  End Class

End Namespace
