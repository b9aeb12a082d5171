' Holds one shared application data cache, created the first time ApplicationDataCache is read and
' returned unchanged on every later read.
Imports CALNENIX.API.Base
Namespace Global.CALNENIX.API
<Serializable> _
<ComponentModel.Bindable(True)> _
<ComponentModel.ListBindable(True)> _
Public Class CachedApplicationData
    Private Shared _ApplicationDataCache As DataCache.IApplicationDataCache
    Public Shared ReadOnly Property ApplicationDataCache As DataCache.IApplicationDataCache
        Get
            ' Lazy creation: all callers share the single instance stored in the Shared field.
            If _ApplicationDataCache Is Nothing Then
                _ApplicationDataCache = New DataCache.ApplicationDataCache
            End If
            Return _ApplicationDataCache
        End Get
    End Property
End Class
End Namespace
