' Represents a saved set of report parameters for one report and one user, with the parameters
' held as a single string. Setters raise PropertyChanged only on a real change and discard the
' cached Items dictionary, which the Items getter rebuilds on demand. Constructors fill the fields
' directly from arguments, the current reader row or a dictionary. Their defaults differ:
' Int64.MinValue for both IDs, but Nothing for Parameters from a reader and String.Empty from a
' dictionary.
Imports Brinofen.Common.Domain


<Serializable()> _
Public Class ReportSavedParameters
    Inherits EntityBase

#Region " Privates "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _parameters As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ReportSavedParameters

#End Region

#Region " Properties "

    Public Overridable Property ReportID() As Int64
        Get
            Return _reportID
        End Get
        Set(ByVal value As Int64)
            ' Nothing is 0 for Int64, so 0 is an ordinary value here; the constructors fall back
            ' to Int64.MinValue instead, and moving from 0 to MinValue counts as a change.
            If Not _reportID = value OrElse Not (_reportID = Nothing) AndAlso (value = Nothing) Then
                _reportID = value
                _items = Nothing
                OnPropertyChanged("ReportID")
            End If
        End Set
    End Property

    Public Overridable Property UserID() As Int64
        Get
            Return _userID
        End Get
        Set(ByVal value As Int64)
            If Not _userID = value OrElse Not (_userID = Nothing) AndAlso (value = Nothing) Then
                _userID = value
                _items = Nothing
                OnPropertyChanged("UserID")
            End If
        End Set
    End Property

    Public Overridable Property Parameters() As String
        Get
            Return _parameters
        End Get
        Set(ByVal value As String)
            ' The comparison is ordinal and case-sensitive, and Nothing and String.Empty are
            ' distinct, so setting "" over Nothing raises PropertyChanged.
            If (_parameters Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _parameters.Equals(value)) OrElse (value Is Nothing AndAlso _parameters IsNot Nothing) Then
                _parameters = value
                _items = Nothing
                OnPropertyChanged("Parameters")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal reportID As Int64, ByVal userID As Int64, ByVal parameters As String)
        _reportID = reportID
        _userID = userID
        _parameters = parameters
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is on without calling Read; ReportSavedParametersList passes False
    ''' so the reader stays open across rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _reportID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ReportID", Int64.MinValue)
        _userID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "UserID", Int64.MinValue)
        _parameters = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameters", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _reportID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ReportID", Int64.MinValue)
        _userID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "UserID", Int64.MinValue)
        ' The default passed here is String.Empty, while the reader constructor passes Nothing, so
        ' when the helper falls back, the dictionary path yields "" and the reader path yields
        ' Nothing.
        _parameters = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameters", String.Empty)
    End Sub

#End Region

#Region " Overrides "

    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter clears it, and it holds boxed copies of the three fields
            ' as they were at build time.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ReportID", _reportID)
                _items.Add("UserID", _userID)
                _items.Add("Parameters", _parameters)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    Public Shared ReadOnly Property Empty() As ReportSavedParameters
        Get
            ' On the fresh instance both IDs move from 0 to Int64.MinValue and Parameters from
            ' Nothing to "", so all three setters raise PropertyChanged while it is built. Empty
            ' matches the dictionary constructor's defaults rather than the reader's, and the same
            ' instance is returned on every later access.
            If _empty Is Nothing Then
                Dim emptyInstance As New ReportSavedParameters
                With emptyInstance
                    .ReportID = Int64.MinValue
                    .UserID = Int64.MinValue
                    .Parameters = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
        Dim itemType As Type = GetType(ReportSavedParameters)

        properties.Add(itemType.GetProperty("ReportID"))
        properties.Add(itemType.GetProperty("UserID"))
        properties.Add(itemType.GetProperty("Parameters"))
        Return properties
    End Function

    ''' <summary>
    ''' ReportSavedParametersList.CreateReader passes this, so the reader's columns are ReportID,
    ''' UserID and Parameters in that order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
