' Gathers in one class what business objects reach through [Global]: the caches and settings of
' the current data context, the signed-in user's application context, the message delivery
' strategy, the server time, type and schema lookups, and the data, execute and number-allocation
' calls. Every member is Shared and the class keeps no state of its own. Each member forwards to
' [Global] on every call, so what it returns depends on [Global]'s state at that moment.
Namespace API.Core

  ''' <summary>
  ''' What the parts reach through [Global].App: the current data context's caches, the user's
  ''' application context, the delivery strategy and the data calls of [Global].
  ''' </summary>
  <Serializable>
  Public Class ApplicationFacade

    Public Shared ReadOnly Property TypeCache() As TypeCache
      Get
        ' This is read through CurrentMilerelDataContext on each access. The same holds for the
        ' schema, code, runtime parameter, auto-response and application name properties below.
        Return [Global].CurrentMilerelDataContext.TypeCache
      End Get
    End Property

    Public Shared ReadOnly Property SchemaCache() As SchemaCache
      Get
        Return [Global].CurrentMilerelDataContext.SchemaCache
      End Get
    End Property

    Public Shared ReadOnly Property CodeCache() As CodeCache
      Get
        Return [Global].CurrentMilerelDataContext.CodeCache
      End Get
    End Property

    Public Shared ReadOnly Property ApplicationRuntimeParameters() As ApplicationRuntimeParameters
      Get
        Return [Global].CurrentMilerelDataContext.ApplicationRuntimeParameters
      End Get
    End Property

    Public Shared ReadOnly Property AutoResponses() As Validation.AutoResponsesCollection
      Get
        Return [Global].CurrentMilerelDataContext.AutoResponses
      End Get
    End Property

    Public Shared ReadOnly Property ApplicationName() As Enumerations.ApplicationName
      Get
        Return [Global].CurrentMilerelDataContext.ApplicationName
      End Get
    End Property

    ''' <summary>
    ''' The signed-in user's context, which the remoting context factory stores among the remoting
    ''' context's entries; Nothing before sign-in.
    ''' </summary>
    Public Shared ReadOnly Property Context() As CALNENIX.Common.ApplicationContext
      Get
        If [Global].BaseRemotingContext Is Nothing Then Return Nothing
        ' Entries are scanned in the order that Values yields them, and entries of other types are
        ' skipped. The first ApplicationContext found is returned, so any later ones are never
        ' reached.
        For Each oEntry As Object In [Global].BaseRemotingContext.Contexts.Values
          If TypeOf oEntry Is CALNENIX.Common.ApplicationContext Then Return CType(oEntry, CALNENIX.Common.ApplicationContext)
        Next
        ' This is reached when the remoting context holds no ApplicationContext entry.
        Return Nothing
      End Get
    End Property

    Public Shared ReadOnly Property CurrentDeliveryStrategy() As CALNENIX.Messaging.IMessageProcessor
      Get
        Return [Global].CurrentDeliveryStrategy
      End Get
    End Property

    Public Shared ReadOnly Property ServerDateTime() As DateTime
      Get
        Return [Global].ServerDateTime
      End Get
    End Property

    Public Shared Function GetAPIType(TypeName As String) As Type
      Return [Global].GetAPIType(TypeName)
    End Function

    Public Shared Function GetAPITypeForInterface([Interface] As Type) As Type
      Return [Global].GetAPITypeForInterface([Interface])
    End Function

    ''' <summary>
    ''' The schema of a collection or business object type, built under the start-up organization
    ''' as a parameterless collection is.
    ''' </summary>
    Public Shared Function GetCollectionSchema(Type As Type) As ISchema
      Return [Global].GetCollectionSchema("STARTUP", "STARTUP", Type)
    End Function

    Public Shared Function GetData(Request As Interfaces.IRequest) As Interfaces.IResultSet
      Return [Global].GetData(Request)
    End Function

    Public Shared Function GetData(RequestSet As Interfaces.IRequestSet) As Interfaces.IResultSet
      Return [Global].GetData(RequestSet)
    End Function

    Public Shared Function GetDataBatchExecution(QueryRequestCollection As SqlObjects.QueryRequestCollection) As SqlObjects.QueryResultCollection
      Return [Global].GetDataBatchExecution(QueryRequestCollection)
    End Function

    ''' <summary>
    ''' The ParamArray overload lets callers list parameter values inline. Both this overload and
    ''' the IDictionary overload hand the request and its parameters to [Global].Execute unchanged.
    ''' </summary>
    Public Shared Function Execute(request As SqlObjects.IBaseRequest, ParamArray parameters() As Object) As SqlObjects.IQueryResult
      Return [Global].Execute(request, parameters)
    End Function

    Public Shared Function Execute(request As SqlObjects.IBaseRequest, parameters As IDictionary) As SqlObjects.IQueryResult
      Return [Global].Execute(request, parameters)
    End Function

    Public Shared Function Execute(request As SqlObjects.IQueryRequest) As SqlObjects.IQueryResult
      Return [Global].Execute(request)
    End Function

    ''' <summary>
    ''' Runs a whole collection of query requests and returns their results together as one
    ''' QueryResultCollection. Unlike GetDataBatchExecution, it accepts the IQueryRequestCollection
    ''' interface.
    ''' </summary>
    Public Shared Function Execute(requestsToExecute As SqlObjects.IQueryRequestCollection) As SqlObjects.QueryResultCollection
      Return [Global].Execute(requestsToExecute)
    End Function

    Public Shared Function NextNumber(tableName As String, columnName As String) As Long
      Return [Global].NextNumber(tableName, columnName)
    End Function

  End Class

End Namespace
