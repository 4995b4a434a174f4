' Holds the lunch and dinner sales mix of one trading date as a business object, plus a list type
' that fills many such objects from a data reader or data table. An object can start empty, be
' built from direct values, or be read from a DataRow, IDataReader or IDictionary keyed by
' LunchSalesMix, DinnerSalesMix and TradingDate. Every setter drops the cached Items dictionary,
' so the next read of Items rebuilds it from the current fields. The list can be turned back into
' a reader through MxBusinessObjectDataReader, described by the property set from
' ReaderPropertyInformation.
Namespace ElvoLio
''' <summary>
''' Represents the lunch and dinner sales mix of a trading date.
''' </summary>
<Serializable()> _
Public Class ReportWeeklyActivityLunchDinnerMix
    Inherits MxBusinessObject

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal lunchSalesMix As Decimal, ByVal dinnerSalesMix As Decimal, ByVal tradingDate As String)
        _lunchSalesMix = lunchSalesMix
        _dinnerSalesMix = dinnerSalesMix
        _tradingDate = tradingDate
    End Sub

    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        ' Each column is looked up by name, with Decimal.Zero passed as the default for the two
        ' mixes and Nothing for TradingDate.
        _lunchSalesMix = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "LunchSalesMix", Decimal.Zero)
        _dinnerSalesMix = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "DinnerSalesMix", Decimal.Zero)
        _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "TradingDate", Nothing)
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        ' Reads the record the reader already points at, so Read must have been called first; the
        ' list passes False for closeAfterRead so one reader can serve every record.
        _lunchSalesMix = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "LunchSalesMix", Decimal.Zero)
        _dinnerSalesMix = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DinnerSalesMix", Decimal.Zero)
        _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "TradingDate", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _lunchSalesMix = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "LunchSalesMix", Decimal.Zero)
        _dinnerSalesMix = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DinnerSalesMix", Decimal.Zero)
        ' TradingDate gets String.Empty as its default here, whereas the row and reader
        ' constructors pass Nothing.
        _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TradingDate", String.Empty)
    End Sub

#End Region

#Region "Business Properties and Methods"

    Private _lunchSalesMix As Decimal = 0

    Public Overridable Property LunchSalesMix() As Decimal
        Get
            Return _lunchSalesMix
        End Get
        Set(ByVal value As Decimal)
            _lunchSalesMix = value
            ' Without this reset Items would keep returning the old value: after LunchSalesMix
            ' goes from 0.40 to 0.55, the next Items read rebuilds the dictionary and holds 0.55.
            _items = Nothing
        End Set
    End Property


    Private _dinnerSalesMix As Decimal = 0

    Public Overridable Property DinnerSalesMix() As Decimal
        Get
            Return _dinnerSalesMix
        End Get
        Set(ByVal value As Decimal)
            _dinnerSalesMix = value
            _items = Nothing
        End Set
    End Property


    Private _tradingDate As String

    Public Overridable Property TradingDate() As String
        Get
            Return _tradingDate
        End Get
        Set(ByVal value As String)
            _tradingDate = value
            _items = Nothing
        End Set
    End Property


#End Region

#Region "ReadOnly Property Items"

    Private _items As Generic.Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built only when no cached copy exists; after that the same instance is returned, so
            ' edits a caller makes to it last until the next setter call.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("LunchSalesMix", _lunchSalesMix)
                _items.Add("DinnerSalesMix", _dinnerSalesMix)
                _items.Add("TradingDate", _tradingDate)
            End If
            Return _items
        End Get
    End Property


#End Region

#Region "Type Members"

    Private Shared _empty As ReportWeeklyActivityLunchDinnerMix

    Public Shared ReadOnly Property Empty() As ReportWeeklyActivityLunchDinnerMix
        Get
            ' Created once and shared: every later call gets this same instance, so a property set
            ' on it is seen by all later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New ReportWeeklyActivityLunchDinnerMix()

                With emptyInstance
                    .LunchSalesMix = Decimal.Zero
                    .DinnerSalesMix = Decimal.Zero
                    .TradingDate = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the PropertyInfoCollection object for the System.Type.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim col As New RENVATEC.Utilities.PropertyInfoCollection
        Dim tt As Type = GetType(ReportWeeklyActivityLunchDinnerMix)
        ' Type.GetProperty returns Nothing for an unmatched name, so these strings must follow any
        ' property rename.
        col.Add(tt.GetProperty("LunchSalesMix"))
        col.Add(tt.GetProperty("DinnerSalesMix"))
        col.Add(tt.GetProperty("TradingDate"))
        Return col
    End Function

    ''' <summary>
    ''' Returns the PropertyInfoCollection object for the System.Type based on the fields selected in the IDataReader passed by the Data Access Layer.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
End Namespace

#Region "Business Object DataReader"
Namespace ElvoLio
''' <summary>
''' Represents a collection of ReportWeeklyActivityLunchDinnerMix objects.
''' </summary>
<Serializable()> _
Public Class ReportWeeklyActivityLunchDinnerMixList
    Inherits System.Collections.Generic.List(Of ReportWeeklyActivityLunchDinnerMix)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read()
                ' Passing False keeps the item constructor from closing the shared reader before
                ' the next Read; an empty reader yields an empty list.
                Me.Add(New ReportWeeklyActivityLunchDinnerMix(reader, False))
            End While
        Finally
            ' Runs even if an item constructor throws; the reader is closed only when it is still
            ' open and closeAfterRead is True.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New ReportWeeklyActivityLunchDinnerMix(row))
        Next
    End Sub

#End Region

#Region "Methods"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies the references into a new list of the base type, so adding or removing
        ' there leaves this list unchanged while the objects stay shared.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityLunchDinnerMix)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityLunchDinnerMix)(Me, ReportWeeklyActivityLunchDinnerMix.ReaderPropertyInformation)
    End Function

#End Region

End Class
End Namespace

#End Region
