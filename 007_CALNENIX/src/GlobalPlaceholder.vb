''' <summary>
''' Keeps string values by key in a synchronized hashtable, storing Nothing as an empty string and
''' returning an empty string for keys never stored, so Fetch cannot tell those cases apart.
''' </summary>
<Serializable()>
Public Class GlobalPlaceholder
    Private _globalPlaceholder As Hashtable
    Public Sub New()
        _globalPlaceholder = Hashtable.Synchronized(New Hashtable())
    End Sub
    Public Sub Store(Key As String, value As String)
        If value Is Nothing Then
            value = String.Empty
        End If
        ' The key is checked again inside the lock so two threads adding the same key do not both
        ' call Add, which throws on a duplicate; existing keys are overwritten.
        If Not _globalPlaceholder.Contains(Key) Then
            'For first add sync the collection
            SyncLock _globalPlaceholder
                If Not _globalPlaceholder.Contains(Key) Then
                    _globalPlaceholder.Add(Key, value)
                End If
            End SyncLock
        Else
            _globalPlaceholder(Key) = value
        End If
    End Sub
    Public Function Fetch(Key As String) As String
        If _globalPlaceholder.Contains(Key) Then
            Return CType(_globalPlaceholder(Key), String)
        End If
        Return String.Empty
    End Function

End Class
