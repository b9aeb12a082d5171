' Packages a business object collection with two flags fixed at construction, fetched-from-cache
' and read-only-entity, exposed only through read-only properties, so an instance never changes
' once built.
Namespace API.Core
<Serializable()>
Public Class DataServicesBOReturnType

    Private _FetchedFromCache As Boolean
    Private _BOC As IBusinessObjectCollection
    Private _IsReadOnlyEntity As Boolean

    ''' <summary>
    ''' No argument is checked, so a Nothing BOC is stored and returned as is.
    ''' </summary>
    Sub New(FetchedFromCache As Boolean, BOC As IBusinessObjectCollection, IsReadOnlyEntity As Boolean)
        _FetchedFromCache = FetchedFromCache
        _BOC = BOC
        _IsReadOnlyEntity = IsReadOnlyEntity
    End Sub

    Public ReadOnly Property FetchedFromCache As Boolean
        Get
            Return _FetchedFromCache
        End Get
    End Property

    Public ReadOnly Property IsReadOnlyEntity As Boolean
        Get
            Return _IsReadOnlyEntity
        End Get
    End Property

    Public ReadOnly Property BOC As IBusinessObjectCollection
        Get
            Return _BOC
        End Get
    End Property

End Class
End Namespace
