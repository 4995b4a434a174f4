' Holds the column headings for the four-week sales report: four period labels, each paired with a
' week-end date. Values come from a DataRow, a dictionary or explicit arguments, all written
' straight to the fields. They can also be set through the setters, which store a changed value,
' drop the cached Items dictionary and raise OnPropertyChanged. Items rebuilds from the fields
' after any change, Empty hands out one shared instance with empty labels and
' MxConstants.DATETIME_NULL dates, and PropertyInformation lists the eight properties for a data
' reader.
Imports System.Data
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities
Imports System.Collections.Generic

<Serializable()> Public Class FourWeekSalesReportHeadings
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Fields "

    ''' <summary>
    ''' Fields alternate label and date for periods 1 to 4, and the Items keys and
    ''' PropertyInformation entries follow the same order.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _period1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wkEndDate1 As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _period2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wkEndDate2 As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _period3 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wkEndDate3 As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _period4 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wkEndDate4 As Date

    ''' <summary>
    ''' Shared by all instances and created on the first read of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FourWeekSalesReportHeadings
    ''' <summary>
    ''' Cache behind Items. Every setter that changes a value sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

    Public Overridable Property Period1() As String
        Get
            Return _period1
        End Get
        Set(ByVal value As String)
            ' The clauses are ordered so _period1.Equals is called only when both sides are
            ' non-Nothing. The comparison is ordinal and case-sensitive, so "Wk 1" to "wk 1" is a
            ' change.
            If (_period1 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _period1.Equals(value)) OrElse (value Is Nothing AndAlso Not _period1 Is Nothing) Then
                _period1 = value
                _items = Nothing
                OnPropertyChanged("Period1")
            End If
        End Set
    End Property

    Public Overridable Property WkEndDate1() As Date
        Get
            Return _wkEndDate1
        End Get
        Set(ByVal value As Date)
            ' A boxed Date is never Nothing, so only the Equals test decides. DateTime.Equals
            ' compares ticks and ignores Kind, so the same moment marked Local or Utc counts as no
            ' change.
            If (CObj(_wkEndDate1) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _wkEndDate1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wkEndDate1) Is Nothing) Then
                _wkEndDate1 = value
                _items = Nothing
                ' Raised after the field is stored and the cache cleared, so a handler reading
                ' Items sees the new date.
                OnPropertyChanged("WkEndDate1")
            End If
        End Set
    End Property

    Public Overridable Property Period2() As String
        Get
            Return _period2
        End Get
        Set(ByVal value As String)
            If (_period2 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _period2.Equals(value)) OrElse (value Is Nothing AndAlso Not _period2 Is Nothing) Then
                _period2 = value
                _items = Nothing
                OnPropertyChanged("Period2")
            End If
        End Set
    End Property

    Public Overridable Property WkEndDate2() As Date
        Get
            Return _wkEndDate2
        End Get
        Set(ByVal value As Date)
            ' Same tick comparison as WkEndDate1; assigning an equal date raises nothing.
            If (CObj(_wkEndDate2) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _wkEndDate2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wkEndDate2) Is Nothing) Then
                _wkEndDate2 = value
                _items = Nothing
                OnPropertyChanged("WkEndDate2")
            End If
        End Set
    End Property

    Public Overridable Property Period3() As String
        Get
            Return _period3
        End Get
        Set(ByVal value As String)
            If (_period3 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _period3.Equals(value)) OrElse (value Is Nothing AndAlso Not _period3 Is Nothing) Then
                _period3 = value
                _items = Nothing
                OnPropertyChanged("Period3")
            End If
        End Set
    End Property

    Public Overridable Property WkEndDate3() As Date
        Get
            Return _wkEndDate3
        End Get
        Set(ByVal value As Date)
            If (CObj(_wkEndDate3) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _wkEndDate3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wkEndDate3) Is Nothing) Then
                _wkEndDate3 = value
                _items = Nothing
                OnPropertyChanged("WkEndDate3")
            End If
        End Set
    End Property

    Public Overridable Property Period4() As String
        Get
            Return _period4
        End Get
        Set(ByVal value As String)
            If (_period4 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _period4.Equals(value)) OrElse (value Is Nothing AndAlso Not _period4 Is Nothing) Then
                _period4 = value
                _items = Nothing
                OnPropertyChanged("Period4")
            End If
        End Set
    End Property

    Public Overridable Property WkEndDate4() As Date
        Get
            Return _wkEndDate4
        End Get
        Set(ByVal value As Date)
            If (CObj(_wkEndDate4) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _wkEndDate4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wkEndDate4) Is Nothing) Then
                _wkEndDate4 = value
                _items = Nothing
                OnPropertyChanged("WkEndDate4")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

#Region " Blank  "


    ''' <summary>
    ''' Leaves labels at Nothing and dates at Date's default, not the String.Empty and
    ''' MxConstants.DATETIME_NULL that Empty uses.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " By Value "

    Public Sub New( _
        ByVal period1 As String, _
        ByVal wkEndDate1 As Date, _
        ByVal period2 As String, _
        ByVal wkEndDate2 As Date, _
        ByVal period3 As String, _
        ByVal wkEndDate3 As Date, _
        ByVal period4 As String, _
        ByVal wkEndDate4 As Date)

        ' Direct field writes, so no change events are raised and Items is built from these values
        ' on its first read.
        _period1 = period1
        _wkEndDate1 = wkEndDate1
        _period2 = period2
        _wkEndDate2 = wkEndDate2
        _period3 = period3
        _wkEndDate3 = wkEndDate3
        _period4 = period4
        _wkEndDate4 = wkEndDate4

    End Sub

#End Region

#Region " By Source "

    Public Sub New(ByVal row As DataRow)
        ' Labels get Nothing as the default here, while the dictionary constructor passes
        ' String.Empty, so an absent Period1 can differ by source.
        _period1 = TryGetValueFromRow(row, "Period1", CStr(Nothing))
        ' MxConstants.DATETIME_NULL is passed as the default for each date column, the same value
        ' Empty holds.
        _wkEndDate1 = TryGetValueFromRow(row, "WkEndDate1", MxConstants.DATETIME_NULL)
        _period2 = TryGetValueFromRow(row, "Period2", CStr(Nothing))
        _wkEndDate2 = TryGetValueFromRow(row, "WkEndDate2", MxConstants.DATETIME_NULL)
        _period3 = TryGetValueFromRow(row, "Period3", CStr(Nothing))
        _wkEndDate3 = TryGetValueFromRow(row, "WkEndDate3", MxConstants.DATETIME_NULL)
        _period4 = TryGetValueFromRow(row, "Period4", CStr(Nothing))
        _wkEndDate4 = TryGetValueFromRow(row, "WkEndDate4", MxConstants.DATETIME_NULL)
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Keys match the Items keys, so a dictionary keyed like Items lines up with every field.
        _period1 = TryGetValueFromDictionary(dictionary, "Period1", String.Empty)
        _wkEndDate1 = TryGetValueFromDictionary(dictionary, "WkEndDate1", MxConstants.DATETIME_NULL)
        _period2 = TryGetValueFromDictionary(dictionary, "Period2", String.Empty)
        _wkEndDate2 = TryGetValueFromDictionary(dictionary, "WkEndDate2", MxConstants.DATETIME_NULL)
        _period3 = TryGetValueFromDictionary(dictionary, "Period3", String.Empty)
        _wkEndDate3 = TryGetValueFromDictionary(dictionary, "WkEndDate3", MxConstants.DATETIME_NULL)
        _period4 = TryGetValueFromDictionary(dictionary, "Period4", String.Empty)
        _wkEndDate4 = TryGetValueFromDictionary(dictionary, "WkEndDate4", MxConstants.DATETIME_NULL)
    End Sub

#End Region

#End Region

#Region " Behavior "

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read or after a setter clears the cache. Dates are boxed as
            ' Date, and labels may be Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Period1", _period1)
                _items.Add("WkEndDate1", _wkEndDate1)
                _items.Add("Period2", _period2)
                _items.Add("WkEndDate2", _wkEndDate2)
                _items.Add("Period3", _period3)
                _items.Add("WkEndDate3", _wkEndDate3)
                _items.Add("Period4", _period4)
                _items.Add("WkEndDate4", _wkEndDate4)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As FourWeekSalesReportHeadings
        Get
            If _empty Is Nothing Then
                ' Built once, then shared, so every caller gets the same object and a change to it
                ' is seen by all of them.
                Dim emptyInstance As New FourWeekSalesReportHeadings
                With emptyInstance
                    .Period1 = String.Empty
                    .WkEndDate1 = MxConstants.DATETIME_NULL
                    .Period2 = String.Empty
                    .WkEndDate2 = MxConstants.DATETIME_NULL
                    .Period3 = String.Empty
                    .WkEndDate3 = MxConstants.DATETIME_NULL
                    .Period4 = String.Empty
                    .WkEndDate4 = MxConstants.DATETIME_NULL
                End With
                ' Stored only after all eight properties are set, so _empty never refers to a
                ' partly filled instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim properties As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(FourWeekSalesReportHeadings)

        ' GetProperty returns Nothing for a name that no longer matches, so a renamed property
        ' must be renamed here too. The order of these adds is the order of the collection.
        properties.Add(t.GetProperty("Period1"))
        properties.Add(t.GetProperty("WkEndDate1"))
        properties.Add(t.GetProperty("Period2"))
        properties.Add(t.GetProperty("WkEndDate2"))
        properties.Add(t.GetProperty("Period3"))
        properties.Add(t.GetProperty("WkEndDate3"))
        properties.Add(t.GetProperty("Period4"))
        properties.Add(t.GetProperty("WkEndDate4"))

        Return properties

    End Function

    ''' <summary>
    ''' Returns the same eight properties as PropertyInformation, in a new collection on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Return all properties.
        Return PropertyInformation()
    End Function
#End Region

End Class
