' Holds a numeric Value and a Name, with Text as a second name for Name. As an EntityBase it
' raises OnPropertyChanged only when a field really changes. It loads from a data reader or a
' dictionary through DataHelper, copies from another instance, and exposes its fields through a
' cached Items dictionary that each real change clears. PropertyInformation lists the Value and
' Name properties, which ReferenceDataList.CreateReader uses to present a list as a data reader.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Business object representing a ReferenceData
''' </summary>
<Serializable()> _
Public Class ReferenceData
    Inherits EntityBase

    ''' <summary>
    ''' Today starts at 1, so the rest follow as Yesterday = 2 through PreviousMonthFiscal = 10, and
    ''' 0 is not a member.
    ''' </summary>
    Public Enum ReportTiming As Integer
        Today = 1
        Yesterday
        ThisWeek
        PreviousWeek
        ThisMonth
        PreviousMonth
        ThisWeekFiscal
        PreviousWeekFiscal
        ThisMonthFiscal
        PreviousMonthFiscal
    End Enum


#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal value As Long, ByVal name As String)
        _value = value
        _name = name
    End Sub

    ''' <summary>
    ''' Populates the data object from a data reader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Chains to the two-argument constructor with closeAfterRead True, so this overload always
        ' closes the reader after reading one row.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Value falls back to Long.MinValue and Name to Nothing here, while the dictionary constructor
    ''' gives String.Empty for Name.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _value = DataHelper.TryGetValueFromReader(Of Long)(reader, "Value", Long.MinValue)
        _name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Makes a deep copy of a ReferenceData
    ''' </summary>
    Public Sub New(ByVal source As ReferenceData)
        ' Uses the setters, so OnPropertyChanged fires for each field that differs from the new
        ' object's defaults of 0 and Nothing. For example, a source with Value 0 raises no Value
        ' event.
        Value = source.Value
        Name = source.Name
    End Sub

    ''' <summary>
    ''' Populates the data object from a data dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _value = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Value", Long.MinValue)
        _name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
    End Sub

#End Region ' Constructors

#Region "Zooms"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Value", _value)
                _items.Add("Name", _name)
            End If

            Return _items
        End Get
    End Property

#End Region ' Zooms

#Region "Instance"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ReferenceData
    Public Shared ReadOnly Property Empty() As ReferenceData
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ReferenceData()
                With emptyInstance
                    .Value = Long.MinValue
                    .Name = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region ' Instance

#Region "Meta Data"

    ''' <summary>
    ''' Lists only Value and Name and leaves Text out, so a reader built from this exposes two
    ''' columns.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim type As Type = GetType(ReferenceData)
        properties.Add(type.GetProperty("Value"))
        properties.Add(type.GetProperty("Name"))

        Return properties
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region ' Meta Data

#Region "Public Properties"
    Overridable Property Value() As Long
        Get
            Return _value
        End Get
        Set(ByVal Value As Long)
            ' Boxing a Long never yields Nothing, so the null checks always pass and the test
            ' reduces to whether the new value differs. For example, setting 5 when _value is 5
            ' does nothing, while setting 7 stores it, clears Items and raises the event.
            If CObj(_value) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not _value.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_value) Is Nothing) Then
                _value = Value
                _items = Nothing
                OnPropertyChanged("Value")
            End If
        End Set
    End Property

    Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so this fires when exactly one side is Nothing,
            ' or when both are set and differ by ordinal comparison. The first clause catches a
            ' Nothing _name before _name.Equals is reached. For example, "A" to "a" raises the
            ' event, but Nothing to Nothing does not.
            If _name Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not _name.Equals(Value) OrElse Value Is Nothing AndAlso Not _name Is Nothing) Then
                _name = Value
                _items = Nothing
                OnPropertyChanged("Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Alias for Name, so setting Text raises the change event under "Name", not "Text".
    ''' </summary>
    Public Property Text As String
        Get
            Return Name
        End Get
        Set(ByVal value As String)
            Name = value
        End Set
    End Property
#End Region ' Public Properties

#Region "Private Variables"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _value As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _name As String
    Private _items As Dictionary(Of String, Object)
#End Region ' Private Variables

End Class
