' Describes one revenue centre, a Byte identifier, a name and two flags, loadable from a DataRow,
' the current row of an open IDataReader, an IDictionary or direct arguments. Each property setter
' resets the cached Items map, which the Items getter rebuilds on demand from the four fields.
' RevenueCentreList calls the reader constructor once per row with closeAfterRead False, leaving
' the reader's lifetime to the list. PropertyInformation supplies the reflected property list that
' RevenueCentreList.CreateReader passes to MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Data
Imports RENVATEC.Utilities

Namespace Sales

    <Global.System.Serializable()> _
    Public Class RevenueCentreInfo
        Inherits MxBusinessObject

#Region " Class Member Declarations "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _revenueCentreID As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _revenueCentre As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isDefault As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _excludeFromTransactionCount As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As RevenueCentreInfo

#End Region

#Region " Public Properties "
        Public Overridable Property RevenueCentreID() As Byte
            Get
                Return Me._revenueCentreID
            End Get
            Set(ByVal Value As Byte)
                Me._revenueCentreID = Value
                ' Invalidates the cached Items map so its next read reflects the new identifier;
                ' each other setter does the same for its own field.
                Me._items = Nothing
            End Set
        End Property
        Public Overridable Property RevenueCentre() As String
            Get
                Return Me._revenueCentre
            End Get
            Set(ByVal Value As String)
                Me._revenueCentre = Value
                Me._items = Nothing
            End Set
        End Property
        Public Overridable Property IsDefault() As Boolean
            Get
                Return Me._isDefault
            End Get
            Set(ByVal Value As Boolean)
                Me._isDefault = Value
                Me._items = Nothing
            End Set
        End Property
        Public Overridable Property ExcludeFromTransactionCount() As Boolean
            Get
                Return Me._excludeFromTransactionCount
            End Get
            Set(ByVal Value As Boolean)
                Me._excludeFromTransactionCount = Value
                Me._items = Nothing
            End Set
        End Property
#End Region

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal revenueCentreID As Byte, ByVal revenueCentre As String, ByVal isDefault As Boolean, ByVal excludeFromTransactionCount As Boolean)
            Me._revenueCentreID = revenueCentreID
            Me._revenueCentre = revenueCentre
            Me._isDefault = isDefault
            Me._excludeFromTransactionCount = excludeFromTransactionCount
        End Sub

        ''' <summary>
        ''' Typed Business Object from a database datarow
        ''' </summary>
        ''' <param name="row">
        ''' The datarow containing information about a single revenue centre.
        ''' </param>
        Public Sub New(ByVal row As DataRow)
            ' The name falls back to Nothing here but to String.Empty in the IDictionary
            ' constructor, so an absent name can surface in either form.
            Me._revenueCentreID = MxDataUtility.TryGetValueFromRow(row, "RevenueCentreID", CByte(0))
            Me._revenueCentre = MxDataUtility.TryGetValueFromRow(Of String)(row, "RevenueCentre", Nothing)
            Me._isDefault = MxDataUtility.TryGetValueFromRow(row, "IsDefault", False)
            Me._excludeFromTransactionCount = MxDataUtility.TryGetValueFromRow(row, "ExcludeFromTransactionCount", False)

        End Sub

        ''' <summary>
        ''' Typed Business Object from an open data reader
        ''' </summary>
        ''' <param name="reader">
        ''' The open data reader containing information about a single revenue centre.
        ''' </param>
        ''' <param name="closeAfterRead">
        ''' Indicates whether the reader should be closed following a successful read.
        ''' </param>
        ''' <remarks>
        ''' For this constructor to work, either the sql statement
        ''' used to fill the data reader MUST have the select statement alias the column name in the event
        ''' they differ;  OR use the constructor which named columns in the data reader.
        ''' </remarks>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Reads only the reader's current row and never advances it, so the caller must
            ' already have called Read and received True.
            Me._revenueCentreID = MxDataUtility.TryGetValueFromReader(reader, "RevenueCentreID", CByte(0))
            Me._revenueCentre = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RevenueCentre", Nothing)
            Me._isDefault = MxDataUtility.TryGetValueFromReader(reader, "IsDefault", False)
            Me._excludeFromTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "ExcludeFromTransactionCount", False)

            ' closeAfterRead defaults to True, so a direct caller that omits it loses the reader
            ' after one row; RevenueCentreList passes False so it can keep reading.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub

        ''' <summary>
        ''' Typed Business Object from a IDictionary
        ''' </summary>
        ''' <param name="dictionary">
        ''' The IDictionary containing information about a single revenue centre.
        ''' </param>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Uses the same fallbacks as the row constructor except for the name, which becomes
            ' String.Empty when absent.
            Me._revenueCentreID = MxDataUtility.TryGetValueFromDictionary(dictionary, "RevenueCentreID", CByte(0))
            Me._revenueCentre = MxDataUtility.TryGetValueFromDictionary(dictionary, "RevenueCentre", String.Empty)
            Me._isDefault = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsDefault", False)
            Me._excludeFromTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExcludeFromTransactionCount", False)

        End Sub
#End Region

#Region " Class Methods "
        ''' <summary>
        ''' Cache behind Items, shadowing any base member of the same name; the setters set it to
        ''' Nothing to force a rebuild.
        ''' </summary>
        Private Shadows _items As Dictionary(Of String, Object)

        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Keys match the property names exactly, so a new field needs an entry here, a
                ' setter that clears the cache and a line in PropertyInformation.
                If Me._items Is Nothing Then
                    Me._items = New Dictionary(Of String, Object)
                    Me._items.Add("RevenueCentreID", Me._revenueCentreID)
                    Me._items.Add("RevenueCentre", Me._revenueCentre)
                    Me._items.Add("IsDefault", Me._isDefault)
                    Me._items.Add("ExcludeFromTransactionCount", Me._excludeFromTransactionCount)
                End If
                Return Me._items
            End Get
        End Property

        Public Shared ReadOnly Property Empty() As RevenueCentreInfo
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New RevenueCentreInfo()
                    With emptyInstance
                        ' Assigning Nothing to a Byte stores 0, so Empty's identifier equals the
                        ' CByte(0) fallback used by the loading constructors.
                        .RevenueCentreID = Nothing
                        .RevenueCentre = String.Empty
                        .IsDefault = False
                        .ExcludeFromTransactionCount = False
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Returns PropertyInformation for RevenueCentreInfo Class
        ''' </summary>
        ''' <returns>
        ''' PropertyInfoCollection for RevenueCentreInfo Class.
        ''' </returns>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim retVal As PropertyInfoCollection = New PropertyInfoCollection

            ' The order of these Add calls sets the order of the returned collection; GetProperty
            ' yields Nothing for a misspelt or renamed property, so these strings must track the
            ' property names.
            With GetType(RevenueCentreInfo)
                retVal.Add(.GetProperty("RevenueCentreID"))
                retVal.Add(.GetProperty("RevenueCentre"))
                retVal.Add(.GetProperty("IsDefault"))
                retVal.Add(.GetProperty("ExcludeFromTransactionCount"))
            End With

            Return retVal

        End Function
        ''' <summary>
        ''' Used by RevenueCentreList.CreateReader; each call builds a new collection through
        ''' PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
