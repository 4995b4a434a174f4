Imports System.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.PropertyInfoCollection
Imports System.Reflection


Namespace ElvoLio
#Region "Base"

    <Serializable()> _
    Public Class ReportWeeklyActivityds3List
        Inherits System.Collections.Generic.List(Of ReportWeeklyActivityds3)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Items are built with closeAfterRead False because closing inside the loop would end it
        ''' after the first record. An empty reader gives an empty list. The reader is left open
        ''' when closeAfterRead is False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                While reader.Read
                    Me.Add(New ReportWeeklyActivityds3(reader, False))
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
                Me.Add(New ReportWeeklyActivityds3(row))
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
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ReportWeeklyActivityds3)
            ' Column order comes from PropertyInformation, so reordering its Add calls reorders
            ' the reader's columns.
            Return New MxBusinessObjectDataReader(Of ReportWeeklyActivityds3)(Me, ReportWeeklyActivityds3.ReaderPropertyInformation())
        End Function

    End Class

    ''' <summary>
    ''' Holds the sales and tax totals for one trading date. Each setter clears the cached Items
    ''' dictionary, so a value written through a property shows up the next time Items is read.
    ''' </summary>
    <Serializable()> _
    Public Class ReportWeeklyActivityds3
        Inherits MxBusinessObject


#Region " Generated Code "
#Region " Properties "

        ''' <summary>
        '''     Gets or sets the GrossSales information.
        ''' </summary>
        ''' <value>
        '''     The GrossSales information.
        ''' </value>
        Public Overridable Property GrossSales As Decimal
            Get
                Return Me._grossSales
            End Get
            Set(ByVal value As Decimal)
                ' Clearing _items after the write makes Items rebuild. Without it, Items would
                ' keep returning the value from before the change. The other setters follow the
                ' same rule.
                Me._grossSales = value

                'Recalculate to lazy exposed collection to reflect the changes.
                Me._items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _grossSales As Decimal = 0

        ''' <summary>
        '''     Gets or sets the NetSales information.
        ''' </summary>
        ''' <value>
        '''     The NetSales information.
        ''' </value>
        Public Overridable Property NetSales As Decimal
            Get
                Return Me._netSales
            End Get
            Set(ByVal value As Decimal)
                Me._netSales = value

                'Recalculate to lazy exposed collection to reflect the changes.
                Me._items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _netSales As Decimal = 0

        ''' <summary>
        '''     Gets or sets the TaxCollected information.
        ''' </summary>
        ''' <value>
        '''     The TaxCollected information.
        ''' </value>
        Public Overridable Property TaxCollected As Decimal
            Get
                Return Me._taxCollected
            End Get
            Set(ByVal value As Decimal)
                Me._taxCollected = value

                'Recalculate to lazy exposed collection to reflect the changes.
                Me._items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _taxCollected As Decimal = 0

        ''' <summary>
        '''     Gets or sets the TaxableSales information.
        ''' </summary>
        ''' <value>
        '''     The TaxableSales information.
        ''' </value>
        Public Overridable Property TaxableSales As Decimal
            Get
                Return Me._taxableSales
            End Get
            Set(ByVal value As Decimal)
                Me._taxableSales = value

                'Recalculate to lazy exposed collection to reflect the changes.
                Me._items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _taxableSales As Decimal = 0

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
        ''' TradingDate is kept as text and never parsed here. It stays Nothing until set, while the
        ''' decimals start at 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _tradingDate As String


#End Region
#Region " Constructors "

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds3 class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds3
        '''     class with supplied values as initial value.
        ''' </summary>
        ''' <param name="grossSales">A decimal containing the GrossSales information.</param>
        ''' <param name="netSales">A decimal containing the NetSales information.</param>
        ''' <param name="taxCollected">A decimal containing the TaxCollected information.</param>
        ''' <param name="taxableSales">A decimal containing the TaxableSales information.</param>
        ''' <param name="tradingDate">A string containing the TradingDate information.</param>
        Public Sub New(ByVal grossSales As Decimal, ByVal netSales As Decimal, ByVal taxCollected As Decimal, ByVal taxableSales As Decimal, ByVal tradingDate As String)
            MyBase.New()

            ' The fields are written directly, without the setters. _items is still Nothing on a
            ' new instance, so there is no cache to clear.
            Me._grossSales = grossSales
            Me._netSales = netSales
            Me._taxCollected = taxCollected
            Me._taxableSales = taxableSales
            Me._tradingDate = tradingDate
        End Sub

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds3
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
            Me._grossSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "GrossSales", 0)
            Me._netSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetSales", 0)
            Me._taxCollected = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TaxCollected", 0)
            Me._taxableSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TaxableSales", 0)
            ' The fallback is Nothing here and in the reader constructor. It is String.Empty in
            ' the dictionary constructor and in Empty, so code that tests TradingDate must treat
            ' both as no date.
            Me._tradingDate = MxDataUtility.TryGetValueFromRow(Of String)(row, "TradingDate", Nothing)
        End Sub

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds3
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
            ' Reads only the record the reader already points at and never calls Read itself. With
            ' the default closeAfterRead of True, the reader is closed after this one record.
            ' Callers that loop over records must pass False, as the list constructor does.
            MyBase.New()
            Me._grossSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GrossSales", 0)
            Me._netSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSales", 0)
            Me._taxCollected = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxCollected", 0)
            Me._taxableSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxableSales", 0)
            Me._tradingDate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TradingDate", Nothing)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        '''     Initializes a new instance of the ReportWeeklyActivityds3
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
            Me._grossSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSales", 0)
            Me._netSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", 0)
            Me._taxCollected = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxCollected", 0)
            Me._taxableSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxableSales", 0)
            ' This fallback is String.Empty, unlike the Nothing used for rows and readers.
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
                ' Built on the first read after construction or after any setter. It holds boxed
                ' copies of the field values taken at that moment, so editing the dictionary does
                ' not change the properties. Its keys must match the property names listed in
                ' PropertyInformation.
                If Me._items Is Nothing Then
                    Me._items = New Generic.Dictionary(Of String, Object)()
                    Me._items.Add("GrossSales", Me._grossSales)
                    Me._items.Add("NetSales", Me._netSales)
                    Me._items.Add("TaxCollected", Me._taxCollected)
                    Me._items.Add("TaxableSales", Me._taxableSales)
                    Me._items.Add("TradingDate", Me._tradingDate)
                End If

                Return Me._items
            End Get
        End Property

        Private _items As Generic.Dictionary(Of String, Object)

        ''' <summary>
        '''     A shared instance that represents the "empty"
        '''     ReportWeeklyActivityds3 class instance.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ReportWeeklyActivityds3
            Get
                ' Created once, and the same instance is returned on every call. Because it has
                ' public setters, a change made to it is seen by every later caller of Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ReportWeeklyActivityds3()
                    With emptyInstance
                        ' Set through the setters, which also clear its Items cache. TradingDate
                        ' becomes String.Empty here rather than Nothing.
                        .GrossSales = 0
                        .NetSales = 0
                        .TaxCollected = 0
                        .TaxableSales = 0
                        .TradingDate = String.Empty
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As ReportWeeklyActivityds3

#End Region
#Region " Helper Methods "

        ''' <summary>
        '''     Creates a collection holding general information for the ReportWeeklyActivityds3
        '''     properties.
        ''' </summary>
        ''' <returns>
        '''     A new <see cref="PropertyInfoCollection" /> filled with the generic available property
        '''     information.
        ''' </returns>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' The order of the Add calls sets the column order of the reader from CreateReader.
            ' GetProperty returns Nothing for a name it does not find, so renaming a property
            ' without updating its string here adds Nothing.
            Dim retVal As New PropertyInfoCollection
            Dim t As Type = GetType(ReportWeeklyActivityds3)

            retVal.Add(t.GetProperty("GrossSales"))
            retVal.Add(t.GetProperty("NetSales"))
            retVal.Add(t.GetProperty("TaxCollected"))
            retVal.Add(t.GetProperty("TaxableSales"))
            retVal.Add(t.GetProperty("TradingDate"))

            Return retVal
        End Function

        ''' <summary>
        '''     Creates a collection holding general reader information for the 
        '''     ReportWeeklyActivityds3properties.
        ''' </summary>
        ''' <returns>
        '''     A new <see cref="PropertyInfoCollection" /> filled with the generic available property
        '''     information.
        ''' </returns>
        Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Being Shared and declared Shadows, this is bound to the type named at the call site.
            ' A call made through MxBusinessObject does not reach it.
            Return ReportWeeklyActivityds3.PropertyInformation()
        End Function

#End Region

#End Region

    End Class
#End Region
End Namespace
