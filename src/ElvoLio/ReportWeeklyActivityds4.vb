Imports System.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.PropertyInfoCollection
Imports System.Reflection


Namespace ElvoLio
#Region "Base"

    <Serializable()> _
    Public Class ReportWeeklyActivityds4List
        Inherits System.Collections.Generic.List(Of ReportWeeklyActivityds4)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' closeAfterRead False on each item keeps the reader open for the next Read. An empty
        ''' reader gives an empty list. The final close happens only when the reader is still open
        ''' and closeAfterRead is True.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                While reader.Read
                    Me.Add(New ReportWeeklyActivityds4(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.close()
                    End If
                End If
            End Try
        End Sub

        Public Sub New(ByVal table As DataTable)
            MyBase.new()
            Dim row As DataRow
            For Each row In table.Rows
                Me.Add(New ReportWeeklyActivityds4(row))
            Next
        End Sub

        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
        End Function

        ''' <summary>
        '''     Creates a reader from a collection of business object instances.
        ''' </summary>
        ''' <returns>
        '''     A <see cref="MxBusinessObjectDataReader" /> to enumerate the business objects
        '''     of the list.
        ''' </returns>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ReportWeeklyActivityds4)
            ' The reader exposes Bank, Tender, Cash and TradingDate in the order
            ' PropertyInformation adds them.
            Return New MxBusinessObjectDataReader(Of ReportWeeklyActivityds4)(Me, ReportWeeklyActivityds4.ReaderPropertyInformation())
        End Function

    End Class

    ''' <summary>
    ''' Holds the banking totals for one trading date. Each setter clears the cached Items
    ''' dictionary so the next read of Items reflects the new value.
    ''' </summary>
    <Serializable()> _
    Public Class ReportWeeklyActivityds4
        Inherits MxBusinessObject


#Region " Generated Code "
#Region " Properties "

        ''' <summary>
        '''     Gets or sets the Bank information.
        ''' </summary>
        ''' <value>
        '''     The Bank information.
        ''' </value>
        Public Overridable Property Bank As Decimal
            Get
                Return Me._bank
            End Get
            Set(ByVal value As Decimal)
                ' Resetting _items here is what keeps Items in step with the fields. A setter that
                ' skipped it would leave Items stale. The other setters repeat this step.
                Me._bank = value

                'Recalculate to lazy exposed collection to reflect the changes.
                Me._items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _bank As Decimal = 0

        ''' <summary>
        '''     Gets or sets the Tender information.
        ''' </summary>
        ''' <value>
        '''     The Tender information.
        ''' </value>
        Public Overridable Property Tender As Decimal
            Get
                Return Me._tender
            End Get
            Set(ByVal value As Decimal)
                Me._tender = value

                'Recalculate to lazy exposed collection to reflect the changes.
                Me._items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _tender As Decimal = 0

        ''' <summary>
        '''     Gets or sets the Cash information.
        ''' </summary>
        ''' <value>
        '''     The Cash information.
        ''' </value>
        Public Overridable Property Cash As Decimal
            Get
                Return Me._cash
            End Get
            Set(ByVal value As Decimal)
                Me._cash = value

                'Recalculate to lazy exposed collection to reflect the changes.
                Me._items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _cash As Decimal = 0

        ''' <summary>
        '''     Gets or sets the TradingDate information.
        ''' </summary>
        ''' <value>
        '''     The TradingDate information.
        ''' </value>
        Public Overridable Property TradingDate As String
            Get
                Return Me._tradingDate
            End Get
            Set(ByVal value As String)
                Me._tradingDate = value

                'Recalculate to lazy exposed collection to reflect the changes.
                Me._items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Kept as text and not parsed. The default is Nothing, while the decimal fields default to
        ''' 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _tradingDate As String


#End Region
#Region " Constructors "

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds4 class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds4
        '''     class with supplied values as initial value.
        ''' </summary>
        ''' <param name="bank">A decimal containing the Bank information.</param>
        ''' <param name="tender">A decimal containing the Tender information.</param>
        ''' <param name="cash">A decimal containing the Cash information.</param>
        ''' <param name="tradingDate">A string containing the TradingDate information.</param>
        Public Sub New(ByVal bank As Decimal, ByVal tender As Decimal, ByVal cash As Decimal, ByVal tradingDate As String)
            MyBase.New()

            ' Fields are set directly. No Items cache exists yet on a new instance, so nothing
            ' needs clearing.
            Me._bank = bank
            Me._tender = tender
            Me._cash = cash
            Me._tradingDate = tradingDate
        End Sub

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds4
        '''     class with values filled in from supplied DataRow.
        ''' </summary>
        ''' <param name="row">
        '''     A <see cref="DataRow" /> containing the values to
        '''     fill the business object with.
        ''' </param>
        ''' <remarks>
        '''     This constructor is used to populate business object properties with
        '''     data stored in a table inside an Accessor.
        ''' </remarks>
        Public Sub New(ByVal row As DataRow)
            MyBase.New()
            Me._bank = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Bank", 0)
            Me._tender = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Tender", 0)
            Me._cash = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Cash", 0)
            ' Nothing is the fallback here and in the reader constructor. The dictionary
            ' constructor and Empty use String.Empty, so both mean no date.
            Me._tradingDate = MxDataUtility.TryGetValueFromRow(Of String)(row, "TradingDate", Nothing)
        End Sub

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds4
        '''     class with values filled in from supplied IDataReader.
        ''' </summary>
        ''' <param name="reader">
        '''     A <see cref="IDataReader" /> pointing at the record with values to
        '''     fill the business object with.
        ''' </param>
        ''' <remarks>
        '''     This constructor is used to populate business object properties with
        '''     data stored in a table inside an Accessor.
        ''' </remarks>
        Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)
            ' Uses only the current record and never advances the reader. The default
            ' closeAfterRead of True closes it after this record, so a loop over records must pass
            ' False.
            MyBase.New()
            Me._bank = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Bank", 0)
            Me._tender = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Tender", 0)
            Me._cash = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Cash", 0)
            Me._tradingDate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TradingDate", Nothing)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds4
        '''     class with values filled in from supplied IDictionary.
        ''' </summary>
        ''' <param name="dictionary">
        '''     A <see cref="IDictionary" /> containing the values to
        '''     fill the business object with.
        ''' </param>
        ''' <remarks>
        '''     This constructor is used to populate business object properties with
        '''     data stored in a table inside an Accessor.
        ''' </remarks>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            Me._bank = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Bank", 0)
            Me._tender = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tender", 0)
            Me._cash = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Cash", 0)
            ' String.Empty is used here, not the Nothing used for rows and readers.
            Me._tradingDate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TradingDate", String.Empty)
        End Sub

#End Region
#Region " Modifiers "

        ''' <summary>
        '''     Gets a dictionary containing the values on the class.
        ''' </summary>
        ''' <value>
        '''     The dictionary with the values of the class.
        ''' </value>
        <Xml.Serialization.XmlIgnore()>
        Public Overrides ReadOnly Property Items As Generic.Dictionary(Of String, Object)
            Get
                ' Rebuilt lazily after construction or any setter. It holds copies of the field
                ' values, so writing to the dictionary leaves the properties unchanged. The keys
                ' must stay equal to the property names.
                If Me._items Is Nothing Then
                    Me._items = New Generic.Dictionary(Of String, Object)()
                    Me._items.Add("Bank", Me._bank)
                    Me._items.Add("Tender", Me._tender)
                    Me._items.Add("Cash", Me._cash)
                    Me._items.Add("TradingDate", Me._tradingDate)
                End If

                Return Me._items
            End Get
        End Property

        Private _items As Generic.Dictionary(Of String, Object)

        ''' <summary>
        '''     A shared instance that represents the "empty"
        '''     ReportWeeklyActivityds4 class instance.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ReportWeeklyActivityds4
            Get
                ' A single shared instance is created once and returned every time. Its setters
                ' are public, so changing it alters what every later caller of Empty sees.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ReportWeeklyActivityds4()
                    With emptyInstance
                        ' Assigned through the setters, which clear its Items cache. TradingDate
                        ' is String.Empty here, not Nothing.
                        .Bank = 0
                        .Tender = 0
                        .Cash = 0
                        .TradingDate = String.Empty
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As ReportWeeklyActivityds4

#End Region
#Region " Helper Methods "

        ''' <summary>
        '''     Creates a collection holding general information for the ReportWeeklyActivityds4
        '''     properties.
        ''' </summary>
        ''' <returns>
        '''     A new <see cref="PropertyInfoCollection" /> filled with the generic available property
        '''     information.
        ''' </returns>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' The Add order sets the reader's column order. GetProperty returns Nothing for an
            ' unknown name, so a renamed property must be renamed here too.
            Dim retVal As New PropertyInfoCollection
            Dim t As Type = GetType(ReportWeeklyActivityds4)

            retVal.Add(t.GetProperty("Bank"))
            retVal.Add(t.GetProperty("Tender"))
            retVal.Add(t.GetProperty("Cash"))
            retVal.Add(t.GetProperty("TradingDate"))

            Return retVal
        End Function

        ''' <summary>
        '''     Creates a collection holding general reader information for the 
        '''     ReportWeeklyActivityds4properties.
        ''' </summary>
        ''' <returns>
        '''     A new <see cref="PropertyInfoCollection" /> filled with the generic available property
        '''     information.
        ''' </returns>
        Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Shared and Shadows, so the call is bound to the type named at the call site. A call
            ' through MxBusinessObject does not arrive here.
            Return ReportWeeklyActivityds4.PropertyInformation()
        End Function

#End Region

#End Region

    End Class
#End Region
End Namespace
