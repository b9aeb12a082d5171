Imports CALNENIX.Enumerations

Namespace API.Core
    Partial Public MustInherit Class BusinessObjectCollection

#Region "Members every collection sets up"

        ''' <summary>
        ''' Each collection names its list and item interfaces and the API types behind them.
        ''' </summary>
        Protected MustOverride Sub InitializeClass()

        ''' <summary>
        ''' Each collection adds its schema (table, columns, relationships) to Schemas. The base adds
        ''' none: a collection that calls it first, as DigitalContentDeliverySendLogs does, still
        ''' registers the only schema under its list interface's name.
        ''' </summary>
        Protected Overridable Sub InitializeSchema()
        End Sub

        Protected _ListInterface As Type
        Protected _ListType As Type
        Protected _ItemInterface As Type

#End Region

#Region "State of the collection"

        Private Const C_PREFETCH_FILENAME As String = "Prefetch.xml"
        ''' <summary>
        ''' Marks an add/mod operator alias given for a web user.
        ''' </summary>
        Private Const C_WEBUSER_PREFIX As String = "WEB_"

        Private ReadOnly _syncObject As New Object
        Private _Namespace As NamespaceEnum
        <NonSerialized()> Private _Serializing As Boolean
        <NonSerialized()> Private _SearchObject As ISearchObject
        Private _IgnoreContext As Boolean
        Private _IgnoreParentContext As Boolean
        Private _Append As Boolean
        <NonSerialized()> Private _FilteredCollection As IBusinessObjectCollection
        Private _ResourcesToBeDeleted As List(Of ThirdPartyInterfaces.ServerResource)
        Private _EnableIncrementalDataLoad As Boolean
        Private _IncrementalLoadEntireCollection As Boolean
        Private _SchemaSyncronizedWithDatabase As Boolean
        Private _DisableNew As Boolean
        Private _DisableAdd As Boolean
        Private _DisableEdit As Boolean
        Private _DisableRemove As Boolean
        Private _Initialized As Boolean

#End Region

    End Class
End Namespace
