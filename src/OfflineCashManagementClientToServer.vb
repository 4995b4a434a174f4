Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' A cash-management record sent from an offline client to the server, with the sync record that orders it.
''' </summary>
<Serializable()> _
Public Class OfflineCashManagementClientToServer
    Inherits EntityBase

    Private _offlineSync As OfflineSync
    ''' <summary>
    ''' Cached name/value snapshot built by Items. The OfflineSync setter sets it back to Nothing so
    ''' the next read rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the field directly, so no change event fires and _items stays unbuilt. A Nothing
    ''' source throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As OfflineCashManagementClientToServer)
        _offlineSync = source.OfflineSync
    End Sub

    Public Overridable Property OfflineSync() As OfflineSync
        Get
            Return _offlineSync
        End Get
        Set(ByVal value As OfflineSync)
            ' Compares references, so a different OfflineSync instance counts as a change even if
            ' its contents match, while reassigning the same instance raises nothing.
            If _offlineSync IsNot value Then
                _offlineSync = value
                _items = Nothing
                OnPropertyChanged("OfflineSync")
            End If
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and reused until the setter clears it, so it always holds the
            ' current OfflineSync.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("OfflineSync", _offlineSync)
            End If
            Return _items
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim t As Type = GetType(OfflineCashManagementClientToServer)
        result.Add(t.GetProperty("OfflineSync"))
        Return result
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Gives the same single-property set as PropertyInformation.
        Return PropertyInformation()
    End Function

End Class
