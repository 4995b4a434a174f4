' Models a single cash-over amount as an EntityBase entity, alongside a list type that loads many
' of them. An instance is filled from the current row of a reader or from a dictionary, with
' Double.MinValue as the fallback, and the shared Empty instance also uses that value. Items
' exposes the amount as a cached name-value dictionary that the setter discards whenever the value
' changes. The list reads every row through the entity's non-closing constructor and closes the
' reader once at the end, if asked to.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

 Namespace DALSAVEX

    ''' <summary>
    ''' Cashier Tranasction under-over objects
    ''' </summary>
    <Serializable()> _
    Public Class CashierOSTransaction
        Inherits EntityBase

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _cashOver As Double

        ''' <summary>
        ''' Cash Over amount
        ''' </summary>
        Public Overridable Property CashOver() As Double
            Get
                Return _cashOver
            End Get
            Set(ByVal value As Double)
                ' Boxing a Double never yields Nothing, so only the Equals test decides whether
                ' anything changes. Double.Equals treats NaN as equal to NaN, so assigning NaN
                ' twice raises only one change notification.
                If (CObj(_cashOver) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cashOver.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashOver) IsNot Nothing) Then
                    _cashOver = value
                    ' Drops the cached dictionary so the next Items read rebuilds it with the new
                    ' amount.
                    _items = Nothing
                    OnPropertyChanged("CashOver")
                End If
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal cashOver As Double)
            _cashOver = cashOver
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.new(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads the reader's current row without calling Read, so the caller must already have
            ' positioned it. Unlike the list constructor, this closes the reader without first
            ' checking IsClosed.
            _cashOver = DataHelper.TryGetValueFromReader(Of Double)(reader, "CashOver", Double.MinValue)

            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _cashOver = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CashOver", Double.MinValue)
        End Sub

        Private _items As Dictionary(Of String, Object)

        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built lazily on first access and reused until CashOver changes.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("CashOver", _cashOver)
                End If

                Return _items
            End Get
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private Shared _empty As CashierOSTransaction
        Public Shared ReadOnly Property Empty() As CashierOSTransaction
            Get
                ' One shared instance is returned to every caller, created on first use. Setting
                ' its amount through the property also raises a change notification on the new
                ' object.
                If _empty Is Nothing Then
                    Dim emptyInstance As New CashierOSTransaction()
                    emptyInstance.CashOver = Double.MinValue
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Supplies the property metadata that CreateReader hands to MxBusinessObjectDataReader, so
        ''' CashOver is the only column it exposes.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection

            Dim type As Type = GetType(CashierOSTransaction)

            properties.Add(type.GetProperty("CashOver"))
            Return properties
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

    <Serializable()> _
    Public Class CashierOSTransactionList
        Inherits List(Of CashierOSTransaction)

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.new(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                ' Each row is built with closeAfterRead False, because closing inside the loop
                ' would end the reading after the first row.
                While (reader.Read())
                    Add(New CashierOSTransaction(reader, False))
                End While
            Finally
                ' Runs even when a row throws, and the reader is closed only when closeAfterRead
                ' is True and it is still open.
                If Not reader.IsClosed Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of CashierOSTransaction)
            Return New MxBusinessObjectDataReader(Of CashierOSTransaction)(Me, CashierOSTransaction.ReaderPropertyInformation())
        End Function

    End Class
End Namespace
