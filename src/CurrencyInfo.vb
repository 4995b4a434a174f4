' Holds one currency's settings as a data entity and turns its comma-separated DenominationSet
' text into a DenominationSet object holding Denomination entries and per-value flags. Instances
' come from the field-by-field constructor, from an IDataReader, or from a dictionary keyed by
' property name, and each of these writes the backing fields directly. Every property setter
' stores only a changed value, drops the cached Items dictionary and raises a change notification,
' so Items is rebuilt lazily from the fields on its next read. The shared Empty instance and the
' PropertyInformation list cover the same thirteen properties as Items.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Domain.EntityORM

<Serializable()> _
Public Class CurrencyInfo
    Inherits EntityBase

#Region "Methods"
    ''' <summary>
    ''' Returns an empty DenominationSet when the stored text is Nothing or empty, so callers always
    ''' receive an object. Otherwise the text is parsed fresh on every call, and the result is not
    ''' cached.
    ''' </summary>
    Public Function GetDenominationSet() As DenominationSet
        Dim myDenomSet As New DenominationSet
        If Not String.IsNullOrEmpty(DenominationSet) Then
            myDenomSet = ParseDenominationSet(DenominationSet)
        End If
        Return myDenomSet
    End Function

    ''' <summary>
    ''' Each comma-separated token is a kind letter, a numeric value and an optional R followed by a
    ''' sort index. For example, "D5R3,d25" yields Maj5 (value 5, scale 1, Symbol, index 3) and
    ''' Min25 (value 25, scale 100, MinorSymbol, index 0), and it sets the Maj5 and Min25 flags.
    ''' </summary>
    Private Function ParseDenominationSet(ByVal denomString As String) As DenominationSet
        Dim denoms As String() = Split(denomString, ",")
        Dim result As New DenominationSet
        For Each denom In denoms
            ' Stays 0 when there is no R suffix or when the text after R is not an integer,
            ' because TryParse writes 0 on failure.
            Dim sortingIndex As Integer = 0
            ' Everything after the first R is the sort index and is cut off before the value is
            ' read, so "D10R2" becomes "D10" with index 2.
            If denom.Contains("R") Then
                Integer.TryParse(denom.Substring(denom.IndexOf("R") + 1), sortingIndex)
                denom = denom.Substring(0, denom.IndexOf("R"))
            End If
            ' Skips the first character, which is the kind letter. An empty token, such as the one
            ' a trailing comma produces, gives an empty string here, fails IsNumeric and is
            ' ignored.
            Dim val = Mid(denom, 2)
            If IsNumeric(val) Then
                Dim denomVal As Double = CDbl(val)
                Dim denomName As String
                Dim denomScale As Integer
                Dim denomSymbol As String

                ' Only an uppercase D marks a major unit, with scale 1 and Symbol. Any other first
                ' letter, including d, takes the minor branch with scale 100 and MinorSymbol.
                If denom.Substring(0, 1) = "D" Then
                    denomName = denom.Replace("D", "Maj")
                    denomScale = 1
                    ' Symbol and MinorSymbol are read at parse time, so the entries carry
                    ' whichever symbols are set when GetDenominationSet is called.
                    denomSymbol = Symbol
                Else
                    denomName = denom.Replace("d", "Min")
                    denomScale = 100
                    denomSymbol = MinorSymbol
                End If

                ' The Denomination is added before the flag switch below, so a value with no
                ' matching case still appears in Denominations but sets no flag.
                Dim denomination As New Denomination(denomName, denomVal, denomScale, sortingIndex, denomSymbol)
                result.Denominations.Add(denomination)

                ' Flags are set for exact values only. The cases 0.5 and 0.25 compare exactly
                ' because both values are exact in binary floating point.
                Select Case denom.Substring(0, 1)
                    Case "D"
                        Select Case denomVal
                            Case 500000
                                result.Maj500000 = True
                            Case 200000
                                result.Maj200000 = True
                            Case 100000
                                result.Maj100000 = True
                            Case 50000
                                result.Maj50000 = True
                            Case 20000
                                result.Maj20000 = True
                            Case 10000
                                result.Maj10000 = True
                            Case 5000
                                result.Maj5000 = True
                            Case 2000
                                result.Maj2000 = True
                            Case 0.5
                                result.MajHalf = True
                            Case 0.25
                                result.MajQuarter = True
                            Case 500
                                result.Maj500 = True
                            Case 200
                                result.Maj200 = True
                            Case 100
                                result.Maj100 = True
                            Case 50
                                result.Maj50 = True
                            Case 20
                                result.Maj20 = True
                            Case 10
                                result.Maj10 = True
                            Case 5
                                result.Maj5 = True
                            Case 2
                                result.Maj2 = True
                            Case 1
                                result.Maj1 = True
                        End Select
                    Case "d"
                        Select Case denomVal
                            Case 50
                                result.Min50 = True
                            Case 25
                                result.Min25 = True
                            Case 20
                                result.Min20 = True
                            Case 10
                                result.Min10 = True
                            Case 5
                                result.Min5 = True
                            Case 2
                                result.Min2 = True
                            Case 1
                                result.Min1 = True
                        End Select
                    ' A token whose first letter is neither D nor d has already been added as a
                    ' minor denomination above. Returning here ends the parse, so the tokens after
                    ' it are not read.
                    Case Else
                        Return result
                End Select
            End If
        Next
        Return result
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' The backing fields are hidden from the debugger, so only the properties appear there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currencyID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currencyCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _conversionRate As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportingRate As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _symbol As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _denominatonCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _format As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _decimalSep As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _thousandsSep As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _denominationSet As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minorSymbol As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _merchantCurrencyCode As String

    ''' <summary>
    ''' Lazily built name-to-value snapshot returned by Items. Setters reset it to Nothing so that
    ''' the next read rebuilds it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property CurrencyID() As Long
        Get
            Return _currencyID
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long never yields Nothing, so only the Equals test decides the outcome
            ' here. Assigning the current value does nothing and raises no notification; any other
            ' value is stored, the Items cache is cleared and the change is reported.
            If (CObj(_currencyID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _currencyID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_currencyID) IsNot Nothing) Then
                _currencyID = value
                _items = Nothing
                OnPropertyChanged("CurrencyID")
            End If
        End Set
    End Property

    Public Overridable Property CurrencyCode() As String
        Get
            Return _currencyCode
        End Get
        Set(ByVal value As String)
            ' The three null-aware cases make Nothing-to-Nothing count as no change, and Equals is
            ' called only when the field is not Nothing. String.Equals is ordinal, so a change in
            ' letter case alone still counts as a change.
            If (_currencyCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _currencyCode.Equals(value)) OrElse (value Is Nothing AndAlso _currencyCode IsNot Nothing) Then
                _currencyCode = value
                _items = Nothing
                OnPropertyChanged("CurrencyCode")
            End If
        End Set
    End Property

    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            If (_title Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse (value Is Nothing AndAlso _title IsNot Nothing) Then
                _title = value
                _items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    Public Overridable Property ConversionRate() As Double
        Get
            Return _conversionRate
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so re-assigning NaN raises no
            ' notification. Likewise 0.0 and -0.0 compare equal and do not count as a change.
            If (CObj(_conversionRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _conversionRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_conversionRate) IsNot Nothing) Then
                _conversionRate = value
                _items = Nothing
                OnPropertyChanged("ConversionRate")
            End If
        End Set
    End Property

    Public Overridable Property ReportingRate() As Double
        Get
            Return _reportingRate
        End Get
        Set(ByVal value As Double)
            If (CObj(_reportingRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reportingRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reportingRate) IsNot Nothing) Then
                _reportingRate = value
                _items = Nothing
                OnPropertyChanged("ReportingRate")
            End If
        End Set
    End Property

    Public Overridable Property Symbol() As String
        Get
            Return _symbol
        End Get
        Set(ByVal value As String)
            If (_symbol Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _symbol.Equals(value)) OrElse (value Is Nothing AndAlso _symbol IsNot Nothing) Then
                _symbol = value
                _items = Nothing
                OnPropertyChanged("Symbol")
            End If
        End Set
    End Property

    Public Overridable Property DenominatonCode() As String
        Get
            Return _denominatonCode
        End Get
        Set(ByVal value As String)
            ' This field is separate from DenominationSet, and only DenominationSet feeds
            ' GetDenominationSet.
            If (_denominatonCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _denominatonCode.Equals(value)) OrElse (value Is Nothing AndAlso _denominatonCode IsNot Nothing) Then
                _denominatonCode = value
                _items = Nothing
                OnPropertyChanged("DenominatonCode")
            End If
        End Set
    End Property

    Public Overridable Property Format() As String
        Get
            Return _format
        End Get
        Set(ByVal value As String)
            If (_format Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _format.Equals(value)) OrElse (value Is Nothing AndAlso _format IsNot Nothing) Then
                _format = value
                _items = Nothing
                OnPropertyChanged("Format")
            End If
        End Set
    End Property

    Public Overridable Property DecimalSep() As String
        Get
            Return _decimalSep
        End Get
        Set(ByVal value As String)
            If (_decimalSep Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _decimalSep.Equals(value)) OrElse (value Is Nothing AndAlso _decimalSep IsNot Nothing) Then
                _decimalSep = value
                _items = Nothing
                OnPropertyChanged("DecimalSep")
            End If
        End Set
    End Property

    Public Overridable Property ThousandsSep() As String
        Get
            Return _thousandsSep
        End Get
        Set(ByVal value As String)
            If (_thousandsSep Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _thousandsSep.Equals(value)) OrElse (value Is Nothing AndAlso _thousandsSep IsNot Nothing) Then
                _thousandsSep = value
                _items = Nothing
                OnPropertyChanged("ThousandsSep")
            End If
        End Set
    End Property

    Public Overridable Property DenominationSet() As String
        Get
            Return _denominationSet
        End Get
        Set(ByVal value As String)
            If (_denominationSet Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _denominationSet.Equals(value)) OrElse (value Is Nothing AndAlso _denominationSet IsNot Nothing) Then
                ' GetDenominationSet reads this text on each call, so a new value takes effect at
                ' the next call without any other reset.
                _denominationSet = value
                _items = Nothing
                OnPropertyChanged("DenominationSet")
            End If
        End Set
    End Property

    Public Overridable Property MinorSymbol() As String
        Get
            Return _minorSymbol
        End Get
        Set(ByVal value As String)
            If (_minorSymbol Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _minorSymbol.Equals(value)) OrElse (value Is Nothing AndAlso _minorSymbol IsNot Nothing) Then
                _minorSymbol = value
                _items = Nothing
                OnPropertyChanged("MinorSymbol")
            End If
        End Set
    End Property

    Public Overridable Property MerchantCurrencyCode() As String
        Get
            Return _merchantCurrencyCode
        End Get
        Set(ByVal value As String)
            If (_merchantCurrencyCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _merchantCurrencyCode.Equals(value)) OrElse (value Is Nothing AndAlso _merchantCurrencyCode IsNot Nothing) Then
                _merchantCurrencyCode = value
                _items = Nothing
                OnPropertyChanged("MerchantCurrencyCode")
            End If
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly and bypasses the setters, so no change notification is raised and
    ''' Items starts unbuilt.
    ''' </summary>
    Public Sub New(ByVal currencyID As Long, ByVal currencyCode As String, ByVal title As String, ByVal conversionRate As Double, ByVal reportingRate As Double, ByVal symbol As String, ByVal denominatonCode As String, ByVal format As String, ByVal decimalSep As String, ByVal thousandsSep As String, ByVal denominationSet As String, ByVal minorSymbol As String, ByVal merchantCurrencyCode As String)
        _currencyID = currencyID
        _currencyCode = currencyCode
        _title = title
        _conversionRate = conversionRate
        _reportingRate = reportingRate
        _symbol = symbol
        _denominatonCode = denominatonCode
        _format = format
        _decimalSep = decimalSep
        _thousandsSep = thousandsSep
        _denominationSet = denominationSet
        _minorSymbol = minorSymbol
        _merchantCurrencyCode = merchantCurrencyCode
    End Sub

    ''' <summary>
    ''' Closes the reader once the fields are read. Use the overload below with False to keep the
    ''' reader open for the caller.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The third argument is the fallback value. Numbers fall back to MinValue, the same
        ' markers Empty uses, and strings fall back to Nothing.
        _currencyID = DataHelper.TryGetValueFromReader(reader, "CurrencyID", Long.MinValue)
        _currencyCode = DataHelper.TryGetValueFromReader(reader, "CurrencyCode", CStr(Nothing))
        _title = DataHelper.TryGetValueFromReader(reader, "Title", CStr(Nothing))
        _conversionRate = DataHelper.TryGetValueFromReader(reader, "ConversionRate", Double.MinValue)
        _reportingRate = DataHelper.TryGetValueFromReader(reader, "ReportingRate", Double.MinValue)
        _symbol = DataHelper.TryGetValueFromReader(reader, "Symbol", CStr(Nothing))
        _denominatonCode = DataHelper.TryGetValueFromReader(reader, "DenominatonCode", CStr(Nothing))
        _format = DataHelper.TryGetValueFromReader(reader, "Format", CStr(Nothing))
        _decimalSep = DataHelper.TryGetValueFromReader(reader, "DecimalSep", CStr(Nothing))
        _thousandsSep = DataHelper.TryGetValueFromReader(reader, "ThousandsSep", CStr(Nothing))
        _denominationSet = DataHelper.TryGetValueFromReader(reader, "DenominationSet", CStr(Nothing))
        _minorSymbol = DataHelper.TryGetValueFromReader(reader, "MinorSymbol", CStr(Nothing))
        _merchantCurrencyCode = DataHelper.TryGetValueFromReader(reader, "MerchantCurrencyCode", CStr(Nothing))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, the string fallbacks here are String.Empty rather than
    ''' Nothing, so a missing key leaves an empty string.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _currencyID = DataHelper.TryGetValueFromDictionary(dictionary, "CurrencyID", Long.MinValue)
        _currencyCode = DataHelper.TryGetValueFromDictionary(dictionary, "CurrencyCode", String.Empty)
        _title = DataHelper.TryGetValueFromDictionary(dictionary, "Title", String.Empty)
        _conversionRate = DataHelper.TryGetValueFromDictionary(dictionary, "ConversionRate", Double.MinValue)
        _reportingRate = DataHelper.TryGetValueFromDictionary(dictionary, "ReportingRate", Double.MinValue)
        _symbol = DataHelper.TryGetValueFromDictionary(dictionary, "Symbol", String.Empty)
        _denominatonCode = DataHelper.TryGetValueFromDictionary(dictionary, "DenominatonCode", String.Empty)
        _format = DataHelper.TryGetValueFromDictionary(dictionary, "Format", String.Empty)
        _decimalSep = DataHelper.TryGetValueFromDictionary(dictionary, "DecimalSep", String.Empty)
        _thousandsSep = DataHelper.TryGetValueFromDictionary(dictionary, "ThousandsSep", String.Empty)
        _denominationSet = DataHelper.TryGetValueFromDictionary(dictionary, "DenominationSet", String.Empty)
        _minorSymbol = DataHelper.TryGetValueFromDictionary(dictionary, "MinorSymbol", String.Empty)
        _merchantCurrencyCode = DataHelper.TryGetValueFromDictionary(dictionary, "MerchantCurrencyCode", String.Empty)
    End Sub
#End Region

    ''' <summary>
    ''' Excluded from XML serialization. The dictionary is built once from the fields, with keys
    ''' spelled exactly like the property names, and reused until a setter clears it. Callers get
    ''' the cached instance itself, so any edit to it is seen by later readers until the next reset.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CurrencyID", _currencyID)
                _items.Add("CurrencyCode", _currencyCode)
                _items.Add("Title", _title)
                _items.Add("ConversionRate", _conversionRate)
                _items.Add("ReportingRate", _reportingRate)
                _items.Add("Symbol", _symbol)
                _items.Add("DenominatonCode", _denominatonCode)
                _items.Add("Format", _format)
                _items.Add("DecimalSep", _decimalSep)
                _items.Add("ThousandsSep", _thousandsSep)
                _items.Add("DenominationSet", _denominationSet)
                _items.Add("MinorSymbol", _minorSymbol)
                _items.Add("MerchantCurrencyCode", _merchantCurrencyCode)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CurrencyInfo
    ''' <summary>
    ''' Lazily creates one shared sentinel with MinValue numbers and empty strings. Every caller
    ''' gets the same instance, so changing its properties changes it for all. The values go through
    ''' the setters, so each assignment raises a notification on that new instance.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As CurrencyInfo
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New CurrencyInfo()
                With emptyInstance
                    .CurrencyID = Long.MinValue
                    .CurrencyCode = String.Empty
                    .Title = String.Empty
                    .ConversionRate = Double.MinValue
                    .ReportingRate = Double.MinValue
                    .Symbol = String.Empty
                    .DenominatonCode = String.Empty
                    .Format = String.Empty
                    .DecimalSep = String.Empty
                    .ThousandsSep = String.Empty
                    .DenominationSet = String.Empty
                    .MinorSymbol = String.Empty
                    .MerchantCurrencyCode = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds the reflection list of the persisted properties in the same order as the Items keys.
    ''' GetProperty returns Nothing for a name that does not match a public property.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim props As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(CurrencyInfo)
        props.Add(t.GetProperty("CurrencyID"))
        props.Add(t.GetProperty("CurrencyCode"))
        props.Add(t.GetProperty("Title"))
        props.Add(t.GetProperty("ConversionRate"))
        props.Add(t.GetProperty("ReportingRate"))
        props.Add(t.GetProperty("Symbol"))
        props.Add(t.GetProperty("DenominatonCode"))
        props.Add(t.GetProperty("Format"))
        props.Add(t.GetProperty("DecimalSep"))
        props.Add(t.GetProperty("ThousandsSep"))
        props.Add(t.GetProperty("DenominationSet"))
        props.Add(t.GetProperty("MinorSymbol"))
        props.Add(t.GetProperty("MerchantCurrencyCode"))
        Return props
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, built fresh on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
