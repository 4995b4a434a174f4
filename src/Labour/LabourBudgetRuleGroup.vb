Imports System
Imports System.Collections.Generic
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Labour

  ''' <summary>
  ''' Represents the labour budget rules group.
  ''' </summary>
  <Serializable()> _
  Public Class LabourBudgetRuleGroup
    Inherits RuleGroupBase


    ''' <summary>
    ''' DaySegments is not part of Items, PropertyInformation or the copy constructor. Its setter
    ''' raises no event and does not clear the cached dictionary.
    ''' </summary>
    Public Property DaySegments() As LabourBudgetDayPartCollection
      Get
        Return _daySegments
      End Get
      Set(ByVal value As LabourBudgetDayPartCollection)
        _daySegments = value
      End Set
    End Property
    ''' <summary>
    ''' Each instance, copies included, starts with its own empty collection.
    ''' </summary>
    Private _daySegments As LabourBudgetDayPartCollection = New LabourBudgetDayPartCollection
    Public Overridable Property [Fixed]() As Boolean
      Get
        Return Me._fixed
      End Get
      Set(ByVal value As Boolean)
        ' Boxing a Boolean never yields Nothing, so only the Not _fixed.Equals(value) branch
        ' decides this test.
        If (CObj(Me._fixed) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._fixed.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(Me._fixed) Is Nothing) Then
          _fixed = value
          _items = Nothing
          OnPropertyChanged("Fixed")
        End If
      End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fixed As Boolean


    Public Overridable Property FixedValue() As Double
      Get
        Return Me._fixedValue
      End Get
      Set(ByVal value As Double)
        ' Double.Equals treats NaN as equal to NaN, so setting NaN over NaN raises no event.
        If (CObj(Me._fixedValue) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._fixedValue.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(Me._fixedValue) Is Nothing) Then
          _fixedValue = value
          _items = Nothing
          OnPropertyChanged("FixedValue")
        End If
      End Set
    End Property
    ''' <summary>
    ''' The field defaults to 0.0, but the reader, dictionary and Empty paths use Double.MinValue
    ''' when no value is supplied.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fixedValue As Double


#Region "Construction"

#Region "Default"
    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroup" /> class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
#End Region

#Region "Fields"
    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroup" /> class.
    ''' </summary>
    ''' <param name="fixed">The <em>Fixed</em> value.</param>
    ''' <param name="fixedValue">The <em>FixedValue</em> value.</param>
    Public Sub New(ByVal [fixed] As Boolean, ByVal fixedValue As Double)
      MyBase.New()

      ' Initialize complex/composite properties.
      Me._fixed = [fixed]
      Me._fixedValue = fixedValue
    End Sub
#End Region

#Region "DataReader"
    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroup" /> class.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> used to initialize property values.</param>
    ''' <remarks>
    ''' Upon completion, the reader will be closed and positioned at the end
    ''' of the results (set).
    ''' </remarks>
    Public Sub New(ByVal reader As IDataReader)
      ' The single-argument form always closes the reader after this row.
      Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroup" /> class.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> used to initialize property values.</param>
    ''' <param name="closeAfterRead">A <see cref="Boolean" /> flag indicating whether the reader should be closed upon completion.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      ' Only the current row is read. The caller must already have called Read, and this
      ' constructor never advances the reader.
      MyBase.New()

      ' Initialize complex/composite properties.
      Me._fixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Fixed", False)
      ' Double.MinValue marks a missing FixedValue, unlike the 0.0 a parameterless instance holds.
      Me._fixedValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "FixedValue", Double.MinValue)

      ' Close reader if requested.
      If closeAfterRead Then
        reader.Close()
      End If
    End Sub
#End Region

#Region "Dictionary"
    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroup" /> class.
    ''' </summary>
    ''' <param name="dictionary">An <see cref="IDictionary" /> containing the initial property values.</param>
    Public Sub New(ByVal dictionary As IDictionary)
      ' Missing keys fall back to False and Double.MinValue. InitFromDictionary then runs after
      ' both fields are set.
      MyBase.New()

      ' Initialize complex/composite properties.
      Me._fixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Fixed", False)
      Me._fixedValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "FixedValue", Double.MinValue)

      ' Extended initialization code goes here.
      NewExtended(dictionary)
    End Sub
#End Region

#Region "Clone"
    ''' <summary>
    ''' Creates a new instance of the <see cref="LabourBudgetRuleGroup" /> class.
    ''' </summary>
    ''' <param name="source">The source object to be copied.</param>
    Public Sub New(ByVal source As LabourBudgetRuleGroup)
      ' Only Fixed and FixedValue are copied, and DaySegments starts empty. PropertyChanged is
      ' raised when Fixed is True or FixedValue is not 0.0.
      MyBase.New()

      ' Initialize complex/composite properties.
      [Fixed] = source.[Fixed]
      FixedValue = source.FixedValue
    End Sub
#End Region


    Private Sub NewExtended(ByVal dictionary As System.Collections.IDictionary)
      ' Extended initialization code goes here.

      InitFromDictionary(dictionary)
    End Sub

#End Region

#Region " Dictionary "

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' The dictionary is cached until a setter clears it. DaySegments is never included.
        If Me._items Is Nothing Then
          Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
          Me._items.Add("Fixed", Me._fixed)
          Me._items.Add("FixedValue", Me._fixedValue)
        End If
        Return Me._items
      End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region


#Region " Static Methods "

    ''' <summary>
    ''' Gets an empty <see cref="LabourBudgetRuleGroup" />.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As LabourBudgetRuleGroup
      Get
        ' Setting FixedValue to Double.MinValue differs from the field's 0.0, so the shared
        ' instance raises one change event when it is created.
        If _empty Is Nothing Then
          Dim emptyInstance As New LabourBudgetRuleGroup
          With emptyInstance
            .Fixed = False
            .FixedValue = Double.MinValue
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As LabourBudgetRuleGroup

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim _PropertyInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection
      Dim type As Type = GetType(LabourBudgetRuleGroup)
      _PropertyInfoCollection.Add(type.GetProperty("Fixed"))
      _PropertyInfoCollection.Add(type.GetProperty("FixedValue"))
      Return _PropertyInfoCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

#End Region

  End Class

End Namespace
