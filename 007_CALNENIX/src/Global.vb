Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms
Imports CALNENIX.API.Core

''' <summary>
''' Namespace in this assembly that stores objects from top level namespaces.  This keeps us usefbuffered from a compile estandpoint.
''' </summary>
<Serializable>
Public NotInheritable Class [Global]


#Region "Static class variables"
  Private Shared _ServiceInformation As Milerel.DataServices.Common.ServiceInfoDefinition.ServiceInformation
  Private Shared _applicationFacade As New ApplicationFacade
  Private Shared _interfaceParameters As API.ApplicationInfo.IApplicationInterfaceParameters
  Private Shared _syncRoot As Object = New Object
  Private Shared _milerelDataContext As New MilerelDataContext(Enumerations.ApplicationName.CRM)
  Private Shared _instanceId As Long
  Private Shared _UseContextInQuery As Boolean = True
  Private Shared _globalPlaceholder As GlobalPlaceholder
  Private Shared _UserInfo As New Hashtable
  Private Shared _FinancialBatches As FinancialBatches
  Private Shared _BaseRemotingContext As Messaging.RemotingContext.BaseRemotingContext
  ''' <summary>
  ''' This table is synchronized for single operations. The check-then-add in ServiceInformation
  ''' still relies on SyncRoot.
  ''' </summary>
  Private Shared _ServiceInfoHash As Hashtable = Hashtable.Synchronized(New Hashtable())
  Private Shared ReadOnly _sqlLogger As Milerel.Logging.Logger = Milerel.Logging.LogManager.GetLogger("Milerel.SQL")

  Public Shared ReadOnly Property ServiceInformation(DataModelNameSpace As String) As Milerel.DataServices.Common.ServiceInfoDefinition.ServiceInformation
    Get

      ' The first lookup runs without the lock, so two callers who miss together may both fetch.
      ' The second Contains check under the lock keeps only the first result stored, though each
      ' caller returns the instance it fetched.
      If _ServiceInfoHash.Contains(DataModelNameSpace) Then
        Return CType(_ServiceInfoHash(DataModelNameSpace), Milerel.DataServices.Common.ServiceInfoDefinition.ServiceInformation)
      End If

      Dim oServiceInformation = Milerel.DataServices.Common.Helpers.SerializationUtils.GetServiceInformation(DataModelNameSpace)

      'Lock the Global SyncRoot 
      ' This must be done explicitly at the top of each method that uses locking
      ' If these objects are exposed to other libraries they must be locked externally
      If oServiceInformation IsNot Nothing Then

        SyncLock SyncRoot
          If Not _ServiceInfoHash.Contains(DataModelNameSpace) Then
            _ServiceInfoHash.Add(DataModelNameSpace, oServiceInformation)
          End If
        End SyncLock
      End If

      ' A Nothing result is never stored, so a namespace with no service information is fetched
      ' again on every call.
      Return oServiceInformation

    End Get
  End Property

  ''' <summary>
  ''' This is the one lock object shared by every locked member of this class.
  ''' </summary>
  Private Shared ReadOnly Property SyncRoot As Object
    Get
      Return _syncRoot
    End Get
  End Property
#End Region

#Region "Public properties"

  Public Shared Property BaseRemotingContext() As Messaging.RemotingContext.BaseRemotingContext
    Get
      Return _BaseRemotingContext
    End Get
    Set(value As Messaging.RemotingContext.BaseRemotingContext)
      _BaseRemotingContext = value
    End Set
  End Property

  Friend Shared Sub AddUserInformation(UserInformation As UserInformation)
    SyncLock SyncRoot
      If UserInformation IsNot Nothing AndAlso Not String.IsNullOrEmpty(UserInformation.UserId) Then
        ' Keys are the upper-cased user id, so "abc" and "ABC" share one entry. A second add for
        ' the same id replaces the earlier details rather than throwing.
        If Not _UserInfo.ContainsKey(UserInformation.UserId.ToUpper()) Then
          _UserInfo.Add(UserInformation.UserId.ToUpper(), UserInformation)
        Else
          _UserInfo(UserInformation.UserId.ToUpper()) = UserInformation
        End If
      End If
    End SyncLock
  End Sub

  ''' <summary>
  ''' UserId must not be Nothing, because ToUpper is called on it; lookups are case-insensitive
  ''' because keys are stored upper-cased.
  ''' </summary>
  Public Shared ReadOnly Property UserInformation(UserId As String) As UserInformation
    Get
      If _UserInfo.ContainsKey(UserId.ToUpper()) Then
        Return CType(_UserInfo(UserId.ToUpper()), UserInformation)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' ApplicationFacade object.  Contains objects in a particular namespace
  ''' </summary>
  Public Shared ReadOnly Property App() As ApplicationFacade
    <System.Diagnostics.DebuggerStepThrough()> _
    Get
      SyncLock SyncRoot
        Return _applicationFacade
      End SyncLock
    End Get
  End Property

  Private Shared _Personas As Personas
  Public Shared ReadOnly Property Personas As Personas
    Get
      SyncLock SyncRoot
        If _Personas Is Nothing Then
          _Personas = New Personas
        End If
        Return _Personas
      End SyncLock
    End Get
  End Property

  ''' <summary>
  ''' ApplicationInterfaceParameters
  ''' </summary>
  Public Shared ReadOnly Property InterfaceParameters() As API.ApplicationInfo.IApplicationInterfaceParameters
    Get
      SyncLock SyncRoot
        If _interfaceParameters Is Nothing Then
          _interfaceParameters = CType(GetCollection("STARTUP", "STARTUP", GetType(API.ApplicationInfo.IApplicationInterfaceParameters)), API.ApplicationInfo.IApplicationInterfaceParameters)
        End If

        Return _interfaceParameters
      End SyncLock
    End Get
  End Property

  ''' <summary>
  ''' Clear the current interface parameters values
  ''' </summary>
  Public Shared Sub RefreshInterfaceParameters()
    SyncLock SyncRoot
      ' The next read of InterfaceParameters builds a fresh instance.
      _interfaceParameters = Nothing
    End SyncLock
  End Sub

  ''' <summary>
  ''' Retrieve the value of the control flag for a particular organization and organization unit.
  ''' </summary>
  ''' <param name="OrgId">Organization Identifier</param>
  ''' <param name="OrgUnitId">Organization Unit Identifier</param>
  ''' <returns>Returns a boolean value based on the control flag.</returns>
  Public Shared ReadOnly Property IsSegmentationEnforced(OrgId As String, OrgUnitId As String) As Boolean
    Get
      SyncLock SyncRoot

        Dim FilterItems(1) As CacheFilterItem
        FilterItems(0) = New CacheFilterItem("OrganizationID", OrgId)
        FilterItems(1) = New CacheFilterItem("OrganizationUnitID", OrgUnitId)

        Dim oItems As IBusinessObjectCollection = CacheLoader.LoadBOCFromCache(GetAPIType("ApplicationInfo.ApplicationOrganizationUnits"), FilterItems)
        ' Only an exact single match counts. Zero or several matching organization units give
        ' False.
        If oItems.Count = 1 Then
          Return CBool(oItems.Item(0).GetPropertyValue("SegmentControlFlag"))
        End If

      End SyncLock
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Clears the local cache holding application specific objects for caching purposes
  ''' </summary>
  Public Shared Sub ClearCachedApplicationData()
    SyncLock SyncRoot
      ' This drops the interface parameters, expires every loader cache entry and clears the
      ' code cache, all under one lock.
      _interfaceParameters = Nothing
      CacheLoader.ExpireAllCache()
      CurrentMilerelDataContext.ClearCodeCache()
    End SyncLock
  End Sub

  Public Shared ReadOnly Property CurrentMilerelDataContext() As MilerelDataContext
    Get
      Return _milerelDataContext
    End Get
  End Property


  Public Shared ReadOnly Property CurrentDeliveryStrategy() As CALNENIX.Messaging.IMessageProcessor
    Get
      ' BaseRemotingContext must be assigned before any data call, since every server request
      ' goes through this processor.
      Return BaseRemotingContext.MessageProcessor
    End Get
  End Property

  Public Shared Function GetSeatInformation() As CALNENIX.Security.Network.SeatInformation

    Dim oToken As CALNENIX.Security.Network.IMilerelUserToken = CType(BaseRemotingContext.NetworkAccessTokenStorage.GetNetworkAccessToken(), CALNENIX.Security.Network.IMilerelUserToken)
    Return oToken.SeatInformation

  End Function

  Friend Shared Property InstanceId() As Long
    Get
      Return _instanceId
    End Get
    Set(value As Long)
      _instanceId = value
    End Set
  End Property

  ''' <summary>
  ''' Used to control whether or not the ApplicationFacade object will force the context sensitive business logic into queries, or if she
  ''' will supply the strongly typed value directly.
  ''' </summary>
  Public Shared Property UseContextInQuery() As Boolean
    Get
      Return _UseContextInQuery
    End Get
    Set(value As Boolean)
      SyncLock SyncRoot
        _UseContextInQuery = value
      End SyncLock
    End Set
  End Property

#End Region

#Region "Public methods"

  Public Shared ReadOnly Property GlobalPlaceholder() As GlobalPlaceholder
    Get
      SyncLock SyncRoot
        If _globalPlaceholder Is Nothing Then
          _globalPlaceholder = New GlobalPlaceholder()
          ' The payment application value is seeded only once, when the placeholder is first
          ' created. Neither refresh method resets it.
          _globalPlaceholder.Store("PaymentApplication", "FAR002")
        End If
      End SyncLock

      Return _globalPlaceholder
    End Get
  End Property

  Public Shared ReadOnly Property FinancialBatches() As FinancialBatches
    Get
      SyncLock SyncRoot
        If _FinancialBatches Is Nothing Then
          _FinancialBatches = New FinancialBatches()
        End If
      End SyncLock

      Return _FinancialBatches
    End Get
  End Property

  ''' <summary>
  ''' Returns the result of a single request.
  ''' </summary>
  ''' <param name="Request">Request to execute</param>
  ''' <returns>Result of the request as an IRecordSet</returns>
  Public Shared Function GetData(Request As Interfaces.IRequest) As Interfaces.IResultSet
    ' A single request is wrapped in a set so it follows the same audit and logging path,
    ' reported as a single event.
    Dim oRequestSet As Interfaces.IRequestSet = New DataAccess.RequestSet()
    oRequestSet.Add(Request)
    Return GetData(oRequestSet)
  End Function

  ''' <summary>
  ''' Returns a result set based on the input request set
  ''' </summary>
  ''' <param name="RequestSet"></param>
  ''' <returns></returns>
  Public Shared Function GetData(RequestSet As Interfaces.IRequestSet) As Interfaces.IResultSet
    Dim oRequest As New Server.BusinessMessages.DataAccess.OldGetDataRequest()
    oRequest.Request = RequestSet
    Dim oResponse As Server.BusinessMessages.DataAccess.OldGetDataResponse

    Dim AuditDate As DateTime = DateTime.Now()
    ' Steps run in this order: begin event, logging and per-statement audit, the server call,
    ' then the complete event. The same AuditDate is passed to both events as the start time.
    BeforeExecuteRequestSet(AuditDate, RequestSet.Count)

    AuditSQL(RequestSet)

    oResponse = CType(CurrentDeliveryStrategy.ProcessSync(oRequest), Server.BusinessMessages.DataAccess.OldGetDataResponse)

    AfterExecuteRequestSet(AuditDate, DateTime.Now(), RequestSet.Count)

    Return oResponse.Result
  End Function

  ''' <summary>
  ''' A batch of queries to execute, local or remote
  ''' </summary>
  ''' <param name="QueryRequestCollection"></param>
  ''' <returns></returns>
  Public Shared Function GetDataBatchExecution(QueryRequestCollection As SqlObjects.QueryRequestCollection) As SqlObjects.QueryResultCollection
    Dim oRequest As New Server.BusinessMessages.DataAccess.QueryBatchExecutionRequest
    oRequest.QueryRequestCollection = QueryRequestCollection

    Dim AuditDate As DateTime = DateTime.Now()
    BeforeExecuteRequestSet(AuditDate, QueryRequestCollection.Count)

    AuditSQL(QueryRequestCollection)

    Dim oResponse As Server.BusinessMessages.DataAccess.QueryBatchExecutionResponse = CType(CurrentDeliveryStrategy.ProcessSync(oRequest), Server.BusinessMessages.DataAccess.QueryBatchExecutionResponse)

    AfterExecuteRequestSet(AuditDate, DateTime.Now(), QueryRequestCollection.Count)

    Return oResponse.QueryResultCollection
  End Function

  ''' <summary>
  ''' Returns the result of a single request.
  ''' </summary>
  ''' <param name="Request">Request to execute</param>
  ''' <returns>Result of the request as an IRecordSet</returns>
  Public Shared Function GetDataSet(Request As Interfaces.IRequest) As DataSet
    Dim oRequestSet As Interfaces.IRequestSet = New DataAccess.RequestSet()

    oRequestSet.Add(Request)
    Return GetDataSet(oRequestSet)
  End Function

  ''' <summary>
  ''' Returns a result set based on the input request set
  ''' </summary>
  ''' <param name="RequestSet"></param>
  ''' <returns></returns>
  Public Shared Function GetDataSet(RequestSet As Interfaces.IRequestSet) As DataSet
    Dim oResultSet As Interfaces.IResultSet = GetData(RequestSet)
    Return oResultSet.Unpack()
  End Function

  ''' <summary>
  ''' Returns a result set based on the input request set
  ''' </summary>
  ''' <param name="RequestSet"></param>
  ''' <returns></returns>
  Public Shared Function SaveData(RequestSet As Interfaces.IRequestSet) As Interfaces.IResultSet
    Dim oRequest As New Server.BusinessMessages.DataAccess.OldSaveDataRequest()
    oRequest.Request = RequestSet
    Dim AuditDate As DateTime = Date.Now()

    BeforeExecuteRequestSet(AuditDate, RequestSet.Count)

    AuditSQL(RequestSet)

    Dim oResponse As Server.BusinessMessages.DataAccess.OldSaveDataResponse
    oResponse = CType(CurrentDeliveryStrategy.ProcessSync(oRequest), Server.BusinessMessages.DataAccess.OldSaveDataResponse)
    AfterExecuteRequestSet(AuditDate, Date.Now(), RequestSet.Count)

    Return CType(oResponse, Server.BusinessMessages.DataAccess.OldGetDataResponse).Result
  End Function

  Public Shared Function NextNumber(tableName As String, columnName As String) As Long
    Dim oRequest As New CALNENIX.Server.BusinessMessages.DataAccess.GetNextNumberRequest
    oRequest.TableName = tableName
    oRequest.ColumnName = columnName
    Dim oResponse As Server.BusinessMessages.DataAccess.GetNextNumberResponse = CType(CurrentDeliveryStrategy.ProcessSync(oRequest), Server.BusinessMessages.DataAccess.GetNextNumberResponse)
    Return oResponse.NextNumber
  End Function

  Public Shared Function Execute(request As SqlObjects.IBaseRequest, ParamArray parameters() As Object) As SqlObjects.IQueryResult

    Dim theParameters As SqlObjects.IRequestParameters = New SqlObjects.RequestParameters
    ' An odd count throws before any parameter is built, so a trailing name without a value
    ' never reaches the server.
    If (parameters.Length Mod 2) > 0 Then Throw New ArgumentException("The number of request parameters must be even.")

    ' Arguments are name/value pairs. For example, Execute(req, "@Id", 5, "@Name", Nothing)
    ' builds two parameters, and the second one gets DBNull.Value.
    For i As Integer = 0 To parameters.Length - 2 Step 2
      If parameters.Length > 0 Then
        If Not TypeOf (parameters(i)) Is String Then
          Throw New ArgumentException("The name of the parameter must be specified as a string. Please check argument #" & i.ToString() & ".")
        Else
          If parameters(i + 1) Is Nothing Then
            ' When the caller passes an array explicitly instead of separate arguments, its
            ' Nothing entries are replaced in that same array.
            parameters(i + 1) = DBNull.Value
          End If
          theParameters.Add(CStr(parameters(i)), parameters(i + 1))
        End If
      End If
    Next

    Dim queryRequest = New SqlObjects.QueryRequest(request, theParameters, Nothing)
    Return InternalExecute(queryRequest)

  End Function

  Public Shared Function Execute(request As SqlObjects.IBaseRequest, parameters As IDictionary) As SqlObjects.IQueryResult

    Dim theParameters As SqlObjects.IRequestParameters = New SqlObjects.RequestParameters
    For Each de As DictionaryEntry In parameters
      If Not TypeOf (de.Key) Is String Then
        Throw New ArgumentException("The dictionary keys must be strings.", "parameters")
      End If
      If de.Value Is Nothing Then
        ' Only the loop's own copy of the entry changes. The caller's dictionary keeps Nothing,
        ' while the added parameter gets DBNull.Value.
        de.Value = DBNull.Value
      End If
      theParameters.Add(CStr(de.Key), de.Value)
    Next

    Dim queryRequest = New SqlObjects.QueryRequest(request, theParameters, Nothing)
    Return InternalExecute(queryRequest)

  End Function

  Public Shared Function Execute(request As SqlObjects.IQueryRequest) As SqlObjects.IQueryResult
    Return InternalExecute(request)
  End Function

  Private Shared Function InternalExecute(queryRequest As SqlObjects.IQueryRequest) As SqlObjects.IQueryResult

    Dim oRequest As New Server.BusinessMessages.DataAccess.QueryRequestExecutionRequest
    oRequest.QueryRequest = queryRequest

    ' Only the single request's SQL is logged here; no auditor events are raised on this path.
    If _sqlLogger.IsTraceEnabled Then
      Try
        If queryRequest.Request IsNot Nothing Then
          _sqlLogger.Trace("About to execute sql: {0}", queryRequest.Request.SQL)
        End If
      Catch ex As Exception
        _sqlLogger.DebugException("Exception while trying to log sql statement", ex)
      End Try
    End If

    Dim response As Server.BusinessMessages.DataAccess.QueryRequestExecutionResponse = CType(CurrentDeliveryStrategy.ProcessSync(oRequest), Server.BusinessMessages.DataAccess.QueryRequestExecutionResponse)
    Return response.QueryResult
  End Function


  Public Shared Function Execute(requestsToExecute As SqlObjects.IQueryRequestCollection) As SqlObjects.QueryResultCollection
    Dim oRequest = New Server.BusinessMessages.DataAccess.QueryBatchExecutionRequest()
    ' Only the concrete QueryRequestCollection is accepted here; any other implementation fails
    ' this cast. This path also sends without the auditor or SQL logging that
    ' GetDataBatchExecution applies.
    oRequest.QueryRequestCollection = CType(requestsToExecute, SqlObjects.QueryRequestCollection)

    Dim response As Server.BusinessMessages.DataAccess.QueryBatchExecutionResponse = CType(CurrentDeliveryStrategy.ProcessSync(oRequest), Server.BusinessMessages.DataAccess.QueryBatchExecutionResponse)
    Return response.QueryResultCollection
  End Function


#End Region


#Region "SQL"
  Private Shared _SQLAuditor As Interfaces.ISQLAuditor
  Private _SQLTraps As ArrayList

  ''' <summary>
  ''' This replaces any current auditor. StopSQLAudit, or passing Nothing, turns auditing and
  ''' trapping off.
  ''' </summary>
  Public Shared Sub StartSQLAudit(SQLAuditor As Interfaces.ISQLAuditor)
    _SQLAuditor = SQLAuditor
  End Sub

  Public Shared Sub StopSQLAudit()
    _SQLAuditor = Nothing
  End Sub

  Private Shared Sub BeforeExecuteRequestSet(AuditDate As DateTime, RequestCount As Integer)
    If _SQLAuditor IsNot Nothing Then
      ' A count above one uses the batch events. A count of zero or one uses the
      ' single-statement events, so a wrapped single request is reported as one event.
      If RequestCount > 1 Then
        _SQLAuditor.SQLBatchEventBegin(AuditDate, RequestCount)
      Else
        _SQLAuditor.SQLEventBegin(AuditDate)
      End If
    End If
  End Sub

  Private Shared Sub AfterExecuteRequestSet(StartTime As DateTime, CompleteTime As DateTime, RequestCount As Integer)

    If _SQLAuditor IsNot Nothing Then
      If RequestCount > 1 Then
        _SQLAuditor.SQLBatchEventComplete(StartTime, CompleteTime)
      Else
        _SQLAuditor.SQLEventComplete(StartTime, CompleteTime)
      End If
    End If

  End Sub

  Private Shared Sub AuditSQL(oRequestSet As Interfaces.IRequestSet)

    ' Logging failures are swallowed so that trace logging can never stop the query from being
    ' sent.
    If _sqlLogger.IsTraceEnabled Then
      Try

        For Each oRequest As Interfaces.IRequest In oRequestSet
          _sqlLogger.Trace("About to execute sql: {0}", oRequest.SQL)
        Next

      Catch ex As Exception
        _sqlLogger.DebugException("Exception while trying to log request set sql statements", ex)
      End Try

    End If


    If _SQLAuditor IsNot Nothing Then
      For Each oRequest As Interfaces.IRequest In oRequestSet
        ' When trapping is on and the auditor matches this SQL, execution halts in the debugger
        ' before the statement is recorded or sent.
        If _SQLAuditor.TrappingEnabled AndAlso _SQLAuditor.ShouldTrap(oRequest.SQL) Then
          Debugger.Break()
        End If

        ' Seat details come from the network token on each request, so auditing needs
        ' BaseRemotingContext and its token storage to be set.
        Dim oSeatToken As Security.Network.SeatInformation = GetSeatInformation()

        _SQLAuditor.SQLEvent(oSeatToken.DatabaseName, oSeatToken.Login, oRequest.SQL)
      Next
    End If

  End Sub

  Private Shared Sub AuditSQL(oQueryRequestCollection As SqlObjects.QueryRequestCollection)
    Try

      ' This overload logs at Debug rather than Trace level and reports logging failures as
      ' errors, but it still never throws.
      If _sqlLogger.IsDebugEnabled Then
        For Each oQueryRequest As SqlObjects.IQueryRequest In oQueryRequestCollection
          _sqlLogger.Debug($"AuditSQL: About to execute sql: {oQueryRequest.Request.SQL}")
        Next
      End If

    Catch ex As Exception
      _sqlLogger.Error(Of Exception)("AuditSQL: Exception while trying to log request set sql statements", ex)
    End Try


    If _SQLAuditor IsNot Nothing Then
      For Each oQueryRequest As SqlObjects.IQueryRequest In oQueryRequestCollection
        If _SQLAuditor.TrappingEnabled AndAlso _SQLAuditor.ShouldTrap(oQueryRequest.Request.SQL) Then
          Debugger.Break()
        End If

        Dim oSeatToken As Security.Network.SeatInformation = GetSeatInformation()

        _SQLAuditor.SQLEvent(oSeatToken.DatabaseName, oSeatToken.Login, oQueryRequest.Request.SQL)
      Next
    End If

  End Sub


#End Region

  ''' <summary>
  ''' Returns a schema for a given typename.  This routine does not create a business object instance unless the type is a 
  ''' business object.  This routine either performs in the client context or script context.
  ''' </summary>
  ''' <param name="OrgId">Organization Identifier for which to create the the schema resource</param>
  ''' <param name="OrgUnitId">Organization Unit Identifier for which to create the the schema resource</param>
  ''' <param name="Type"></param>
  ''' <returns></returns>
  Public Shared Function GetCollectionSchema(OrgId As String, OrgUnitId As String, Type As Type) As ISchema

    If IsBusinessObject(Type) Then
      ' For a business object type, the type is swapped for its container collection type, so
      ' the schema returned is the collection's.
      Type = GetItem(Type, Nothing, Nothing).ContainerType
    End If

    If IsBusinessObjectCollection(Type) Then
      Return GetCollection(OrgId, OrgUnitId, Type, String.Empty, Nothing).Schema
    End If

    Return Nothing

  End Function

  Public Shared Function IsBusinessObjectCollection(Type As Type) As Boolean
    ' The interface is matched by its full name string, so the name must stay in step with the
    ' namespace of IBusinessObjectCollection.
    Return Type.GetInterface("CALNENIX.API.Core.IBusinessObjectCollection") IsNot Nothing
  End Function

  Public Shared Function IsBusinessObject(Type As Type) As Boolean
    Return Type.GetInterface("CALNENIX.API.Core.IBusinessObject") IsNot Nothing
  End Function

  Private Shared Function GetItem(TypeName As String) As IBusinessObject
    'This is used for comparison purposes
    Try
      Dim oType As Type = GetAPIType(TypeName)
      If oType IsNot Nothing Then
        ' A type the cache does not know returns Nothing. A failed construction is rethrown with
        ' the type name attached.
        Dim oField As IBusinessObject = DirectCast(oType.Assembly.CreateInstance(oType.FullName, False, System.Reflection.BindingFlags.CreateInstance, Nothing, Nothing, Nothing, Nothing), IBusinessObject)
        Return oField
      End If
    Catch ex As Exception
      Throw New Exception("Can't create an instance of " & TypeName, ex)
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' Creates an instance of an object.  The object could be of any type.  The base class/interface signifies an identifier for the actual object type.
  ''' Such as, a customer, demographics, solicitation or tickets.
  ''' </summary>
  ''' <param name="oType">Type to create an instance for</param>
  ''' <returns>Object of the input type, or nothing.</returns>
  ''' <remarks>All parameters are optional</remarks>
  Friend Shared Function GetItem(oType As Type, Container As IBusinessObjectCollection, SourceRow As DataRow) As IBusinessObject
    Dim oItem As IBusinessObject = Nothing
    Dim oLocalType As Type = Nothing
    Dim params(1) As Object
    Try
      'AppBase-1283
      'If we are requested a particular interface then drill to the underlying API type.
      'This type is basically used for comparison.
      If oType.IsInterface Then
        oLocalType = GetAPITypeForInterface(oType)
      Else
        oLocalType = oType
      End If

      If oLocalType IsNot Nothing Then
        ' With no container, the parameterless constructor is used and SourceRow is ignored.
        ' With a container, a (container, row) constructor is required.
        If Container Is Nothing Then
          oItem = DirectCast(oLocalType.Assembly.CreateInstance(oLocalType.FullName, False, System.Reflection.BindingFlags.CreateInstance, Nothing, Nothing, Nothing, Nothing), IBusinessObject)
        Else
          params(0) = Container
          params(1) = SourceRow
          oItem = DirectCast(oLocalType.Assembly.CreateInstance(oLocalType.FullName, False, System.Reflection.BindingFlags.CreateInstance, Nothing, params, Nothing, Nothing), IBusinessObject)
        End If
        Return oItem
      End If
    Catch ex As Exception
      Throw New Exception("Can't create an instance of " & oLocalType.Name, ex)
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' Creates an instance of an object.  The object could be of any type.  The base class/interface signifies an identifier for the actual object type.
  ''' Such as, a customer, demographics, solicitation or tickets.
  ''' </summary>
  ''' <param name="oType">Type to create an instance for</param>
  ''' <returns>Object of the input type, or nothing.</returns>
  Public Shared Function GetItem(oType As Type) As IBusinessObject

    Return GetItem(oType, Nothing, Nothing)

  End Function


  Public Shared Function GetAPIType(TypeName As String) As Type
    Return CurrentMilerelDataContext.TypeCache.GetAPIType(TypeName)
  End Function

  Public Shared Function GetAPITypeForInterface([Interface] As Type) As Type

    ' Example: "CALNENIX.API.Core.IPerson" splits into four words, giving ns "Core" and name
    ' "Person", so "Core.Person" is looked up. Only the last two segments are used.
    Dim fullName As String = [Interface].FullName  'expected format is like: CALNENIX.API.Core.IPerson
    Dim words = fullName.Split(New Char() {"."c})

    If words.Length < 2 Then Return Nothing

    Dim ns As String = words(words.Length - 2)
    Dim name As String = words(words.Length - 1)

    ' The first character is dropped whatever it is. A one-character name is kept as it is.
    If name.Length > 1 Then name = name.Substring(1)  ' remove leading "I"

    Return CurrentMilerelDataContext.TypeCache.GetAPIType(ns & "." & name)
  End Function

  ''' <summary>
  ''' Creates an instance of a collection.  The collection could be of any type.  The base class/interface signifies an identifier for the actual object type.
  ''' Such as, a customer, demographics, solicitation or tickets.
  ''' </summary>
  ''' <param name="oType">Type to create a collection for</param>
  ''' <returns>Object Collection of the input type, or nothing.</returns>
  Public Shared Function GetCollection(OrgId As String, OrgUnitId As String, oType As Type) As IBusinessObjectCollection

    'Defaults to the searching entire list of available objects in the list
    Return GetCollection(OrgId, OrgUnitId, oType, String.Empty, Nothing)

  End Function

  ''' <summary>
  ''' Provides a collection of objects based on strongly named strings.  This consumes the root object namespaces, as well as a typename within 
  ''' that namespace to locate the item on the type cache.  This routine provides single point for looking up the type.  An exception is thrown 
  ''' if the item can't be located in the type cache.
  ''' </summary>
  ''' <param name="OrgId">Organization Identifier for the collection object is requested</param>
  ''' <param name="OrgUnitId">Organization Unit Identifier for the collection object is requested</param>
  ''' <param name="Namespace">Namespace for the object to look-up in the type cache</param>
  ''' <param name="TypeName">Typename of the object to look-up in the type cache</param>
  ''' <returns>Business Object Collection</returns>
  Public Shared Function GetCollection(OrgId As String, OrgUnitId As String, [Namespace] As Enumerations.NamespaceEnum, TypeName As String) As IBusinessObjectCollection
    ' The enum member name becomes the namespace prefix. For example, a member named Core with
    ' "Person" looks up "Core.Person".
    Return GetCollection(OrgId, OrgUnitId, System.Enum.GetName(GetType(Enumerations.NamespaceEnum), [Namespace]) & "." & TypeName)
  End Function

  Public Shared Function GetCollection(OrgId As String, OrgUnitId As String, TypeName As String) As IBusinessObjectCollection
    'This is used for comparison purposes
    Dim oParams(1) As Object
    Try
      Dim oType As Type = GetAPIType(TypeName)
      If oType IsNot Nothing Then
        oParams(0) = OrgId
        oParams(1) = OrgUnitId
        Dim oField As IBusinessObjectCollection = DirectCast(oType.Assembly.CreateInstance(oType.FullName, False, System.Reflection.BindingFlags.CreateInstance, Nothing, oParams, Nothing, Nothing), IBusinessObjectCollection)
        Return oField
      End If
    Catch ex As Exception
      Throw New Exception("Can't create an instance of " & TypeName, ex)
    End Try
    Return Nothing

  End Function

  Public Shared Function GetCollection(OrgId As String, OrgUnitId As String, oType As Type, Name As String, ParentObject As IBusinessObject) As IBusinessObjectCollection
    'Provides a collection of objects based on the caller requested type
    Dim oField As IBusinessObjectCollection = Nothing
    Dim oLocalType As Type = Nothing
    Dim params(1) As Object

    Try
      If oType IsNot Nothing Then
        'AppBase-1283
        'If we are requested a particular interface then drill to the underlying API type.
        If oType.IsInterface Then
          oLocalType = GetAPITypeForInterface(oType)
        Else
          oLocalType = oType
        End If

        ' The (Name, ParentObject) constructor is chosen only when both are supplied. Otherwise
        ' the collection is built with (OrgId, OrgUnitId).
        If String.IsNullOrEmpty(Name) OrElse ParentObject Is Nothing Then
          params(0) = OrgId
          params(1) = OrgUnitId
        Else
          params(0) = Name
          params(1) = ParentObject
        End If

        oField = DirectCast(oLocalType.Assembly.CreateInstance(oLocalType.FullName, False, System.Reflection.BindingFlags.CreateInstance, Nothing, params, Nothing, Nothing), IBusinessObjectCollection)

        Return oField
      End If
    Catch ex As Exception
      Throw New Exception("Can't create an instance of " & If(oLocalType, oType).Name, ex)
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' Same behavior as above with the exception that the list is marked read-only.  I.e. the list methods for adding and removing are disabled.
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function GetCollectionReadOnly(OrgId As String, OrgUnitId As String, [Namespace] As Enumerations.NamespaceEnum, TypeName As String) As IBusinessObjectCollection
    Dim oInstance As IBusinessObjectCollection = GetCollection(OrgId, OrgUnitId, System.Enum.GetName(GetType(Enumerations.NamespaceEnum), [Namespace]) & "." & TypeName)
    If oInstance IsNot Nothing Then
      ' The read-only flag is set only when the type was found. An unknown type still returns
      ' Nothing.
      oInstance.SetCollectionReadOnly()
    End If
    Return oInstance
  End Function

#Region "Property Grid Delay Population"
  ''' <summary>
  ''' Retrieve the type of the indexed collection.
  ''' </summary>
  ''' <param name="sourceType">Type of the collection.</param>
  ''' <param name="propertyName">Name of the property.</param>
  ''' <returns></returns>
  Private Shared Function GetProperty(sourceType As Type, propertyName As String) As System.Reflection.PropertyInfo
    Dim oCollection As System.Reflection.PropertyInfo() = sourceType.GetProperties()
    Dim oProperty As System.Reflection.PropertyInfo

    ' Property names are matched without regard to case.
    propertyName = propertyName.ToUpper()

    'Temporary collection of property information for a BOC.  It's possible that we have two overloads and we
    'want to choose the most specific option here.
    Dim fallback As System.Reflection.PropertyInfo = Nothing

    For Each oProperty In oCollection
      If oProperty.Name.ToUpper() = propertyName Then

        'This criteria will weed out problem condition.  If the collection has an item of type IBusinessObject then that is not
        'what we are looking for.

        If oProperty.PropertyType IsNot GetType(IBusinessObject) Then
          Return oProperty
        Else
          fallback = oProperty
        End If
      End If
    Next

    Return fallback

  End Function

  Public Shared Function GetPropertyList(oType As Type) As System.ComponentModel.PropertyDescriptorCollection
    'Try and select first item in the collection
    Dim localType As Type

    If oType.IsInterface Then
      localType = GetAPITypeForInterface(oType)
    Else
      localType = oType
    End If

    'Default to default property
    Dim oItemProp As System.Reflection.PropertyInfo = GetProperty(localType, "Item")
    Dim oPropType As Type
    If oItemProp Is Nothing Then
      oPropType = localType
    Else
      oPropType = oItemProp.PropertyType
    End If

    ' This is reached only when the interface had no API type in the cache, and an empty
    ' descriptor list is returned.
    If oPropType Is Nothing Then
      'Can't populate this property grid case unless we have some real values from somewhere.
      Return New System.ComponentModel.PropertyDescriptorCollection(New System.ComponentModel.PropertyDescriptor() {})
    End If


    ' This takes care of a problem where GetProperty always redives the collection type AS A SCHEMA not a BOC.
    If oPropType.IsInterface Then
      oPropType = GetAPITypeForInterface(oPropType)
    End If

    Return App.TypeCache.GetProperties(oPropType)
  End Function

#End Region

#Region "Global DateTime"

  ''' <summary>
  ''' Gets the current server data time
  ''' </summary>
  Public Shared ReadOnly Property ServerDateTime() As DateTime
    Get
      Return DateValuePropertyInfo.ServerDateTime
    End Get
  End Property


#End Region

#Region "Image Manipulation"

  Public Shared Function GetImageFormat(FileName As String) As ImageFormat
    Dim format As String = String.Empty
    'AppBase-567
    'Add a guard around the filename in the image format case.
    If Not String.IsNullOrWhiteSpace(FileName) Then
      ' Example: "Photo.JPG" gives "jpg", which maps to Jpeg. A name with no extension, a blank
      ' name or an unlisted extension falls through to Png.
      format = Path.GetExtension(FileName).Replace(".", "").ToLower()
    End If

    Select Case format
      Case "bmp"
        Return ImageFormat.Bmp

      Case "emf"
        Return ImageFormat.Emf

      Case "exif"
        Return ImageFormat.Exif

      Case "gif"
        Return ImageFormat.Gif

      Case "icon", "ico"
        Return ImageFormat.Icon

      Case "jpeg", "jpg"
        Return ImageFormat.Jpeg

      Case "tiff", "tif"
        Return ImageFormat.Tiff

      Case Else
        Return ImageFormat.Png
    End Select
  End Function

  ''' <summary>
  ''' Height comes before Width in these overloads, while Size takes Width then Height.
  ''' </summary>
  Public Shared Function ResizeImage(opicdata As Byte(), Height As Integer, Width As Integer) As Byte()
    Dim NewImageSize As Size
    NewImageSize.Width = Width
    NewImageSize.Height = Height

    Return ResizeImage(opicdata, NewImageSize)

  End Function

  Public Shared Function ResizeImage(opicdata As Byte(), Height As Integer, Width As Integer, FileName As String) As Byte()
    Dim oImageFormat As ImageFormat
    Dim NewImageSize As Size
    NewImageSize.Width = Width
    NewImageSize.Height = Height
    oImageFormat = GetImageFormat(FileName)

    Return ResizeImage(opicdata, NewImageSize, oImageFormat)

  End Function


  Public Shared Function ResizeImage(opicdata As Byte(), Height As Integer, Width As Integer, ImageFormat As ImageFormat) As Byte()
    Dim NewImageSize As Size
    NewImageSize.Width = Width
    NewImageSize.Height = Height

    Return ResizeImage(opicdata, NewImageSize, ImageFormat)

  End Function

  ''' <summary>
  ''' The defaults are PNG output at 24 bits per pixel.
  ''' </summary>
  Public Shared Function ResizeImage(opicdata As Byte(), NewImageSize As Size) As Byte()
    Return ResizeImage(opicdata, NewImageSize, ImageFormat.Png, PixelFormat.Format24bppRgb)
  End Function

  Public Shared Function ResizeImage(opicdata As Byte(), NewImageSize As Size, ImageFormat As ImageFormat) As Byte()
    Return ResizeImage(opicdata, NewImageSize, ImageFormat, PixelFormat.Format24bppRgb)
  End Function

  Public Shared Function ResizeImage(opicdata As Byte(), NewImageSize As Size, ImageFormat As ImageFormat, ImagePixelFormat As PixelFormat) As Byte()
    ' A zero width or height returns the original bytes unchanged, with no re-encoding.
    If NewImageSize.Height = 0 Or NewImageSize.Width = 0 Then Return opicdata

    Try
      ' ** Fetch the image from the stream **
      Using img As Image = Image.FromStream(New MemoryStream(opicdata))

        Using resizedImage As New Bitmap(NewImageSize.Width, NewImageSize.Height, ImagePixelFormat)

          resizedImage.MakeTransparent()

          ' ** Prepare a graphics object to draw on to the Bitmap **
          Using g As Graphics = System.Drawing.Graphics.FromImage(resizedImage)
            ' ** Draw the image on to the Bitmap **
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = PixelOffsetMode.HighQuality
            ' The whole source is drawn into the target rectangle, so the aspect ratio is not
            ' kept. For example, 400x200 resized to 100x100 is squashed horizontally.
            g.DrawImage(img, New Rectangle(New Point(0, 0), NewImageSize))

            ' ** Save the resized image as an array of bytes **
            Dim msResizedImage As New MemoryStream
            resizedImage.Save(msResizedImage, ImageFormat)
            Return msResizedImage.ToArray()

          End Using
        End Using
      End Using
    Catch ex As Exception
      ' Any failure, such as unreadable image data or a negative size, shows a message box and
      ' returns Nothing instead of throwing.
      MessageBox.Show("Error In Resizing Image. " & ex.Message)
    End Try

    Return Nothing
  End Function

#End Region

End Class
