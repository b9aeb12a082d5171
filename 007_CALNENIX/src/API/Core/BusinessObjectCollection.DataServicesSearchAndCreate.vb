Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Configuration
Imports System.Reflection
Imports Milerel.DataServices.Common
Imports Milerel.DataServices.Common.Interfaces
Imports Milerel.DataServices.Common.ServiceInfoDefinition
Imports CALNENIX.Enumerations

Namespace API.Core
    Partial Public MustInherit Class BusinessObjectCollection
        Inherits BindingList(Of IBusinessObject)
        Implements IBusinessObjectCollection, ITypedList, System.Xml.Serialization.IXmlSerializable, System.Runtime.Serialization.ISerializable

#Region "Methods and Events"
        ''' <summary>
        ''' This takes the first association whose MapPath has the principal as segment 0 and the
        ''' dependent as segment 1, ignoring case, and returns the path's last segment. When none
        ''' matches, fixed pairs of customer address entities give set names. Any other pair falls
        ''' back to the entity's own Name.
        ''' </summary>
        Protected Shared Function GetDataServicesAssociation(ByVal TheEntity As Milerel.DataServices.Common.ServiceInfoDefinition.Entity, ByVal PrincipalName As String, ByVal DependentName As String, ByVal DataModelNameSpace As String) As String

            'Find the first association that has a mappath to the principal 
            Dim Association = TheEntity.AssociationRefs([Global].ServiceInformation(DataModelNameSpace)).Where(Function(assoc) assoc.MapPath.Split("."c)(0).ToLower = PrincipalName.ToLower AndAlso assoc.MapPath.Split("."c)(1).ToLower = DependentName.ToLower).FirstOrDefault

            Dim AssociationName As String

            If Association IsNot Nothing Then
                Dim MapPathParts = Association.MapPath.Split("."c)

                AssociationName = MapPathParts(MapPathParts.Length - 1)
            Else
                'Now it gets nasty.
                'We're dealing with a requested build from the BO of an BOC that will actually have a different name.

                If GetDataServicesEntity(DependentName, DataModelNameSpace).APIObjectName.ToLower = "customeraddressdetails" AndAlso GetDataServicesEntity(PrincipalName, DataModelNameSpace).APIObjectName.ToLower = "customeraddresses" Then
                    AssociationName = "Address"

                ElseIf GetDataServicesEntity(DependentName, DataModelNameSpace).APIObjectName.ToLower = "customeraddresses" AndAlso GetDataServicesEntity(PrincipalName, DataModelNameSpace).APIObjectName.ToLower = "customeraddressdetails" Then
                    AssociationName = "Details"

                ElseIf GetDataServicesEntity(DependentName, DataModelNameSpace).APIObjectName.ToLower = "customeraddresses" AndAlso GetDataServicesEntity(PrincipalName, DataModelNameSpace).APIObjectName.ToLower = "customers" Then
                    AssociationName = "CustomerInformation"

                ElseIf GetDataServicesEntity(DependentName, DataModelNameSpace).APIObjectName.ToLower = "customers" AndAlso GetDataServicesEntity(PrincipalName, DataModelNameSpace).APIObjectName.ToLower = "customeraddresses" Then
                    AssociationName = "Addresses"

                ElseIf GetDataServicesEntity(DependentName, DataModelNameSpace).APIObjectName.ToLower = "customers" AndAlso GetDataServicesEntity(PrincipalName, DataModelNameSpace).APIObjectName.ToLower = "customeraddressdetails" Then
                    AssociationName = "AddressDetails"

                ElseIf GetDataServicesEntity(DependentName, DataModelNameSpace).APIObjectName.ToLower = "customeraddressdetails" AndAlso GetDataServicesEntity(PrincipalName, DataModelNameSpace).APIObjectName.ToLower = "customers" Then
                    AssociationName = "CustomerInformation"

                Else
                    AssociationName = TheEntity.Name
                End If

            End If
            Return AssociationName
        End Function

        'WHen the names dont match
        Protected Shared Function TranslateEntityObjectNametoAPIName(ByVal TheEntity As Milerel.DataServices.Common.ServiceInfoDefinition.Entity, ByVal AssociatedEntityName As String, ByVal DataModelNameSpace As String) As String
            ' Contains matches the name followed by a dot anywhere in the MapPath, and the first
            ' match wins. With no match, the name is returned unchanged.
            Dim Association = TheEntity.AssociationRefs([Global].ServiceInformation(DataModelNameSpace)).Where(Function(assoc) assoc.MapPath.ToLower.Contains(AssociatedEntityName.ToLower & ".")).FirstOrDefault
            Dim AssociationName As String

            If Association IsNot Nothing Then
                Dim MapPathParts = Association.MapPath.Split("."c)

                AssociationName = MapPathParts(MapPathParts.Length - 1)
            Else
                AssociationName = AssociatedEntityName
            End If
            Return AssociationName
        End Function

        Protected Shared Function GetBOFromDataCache(ByVal OrgId As String, ByVal OrgUnitID As String, ByVal TheNameSpaceEnum As CALNENIX.Enumerations.NamespaceEnum, ByVal SearchParams As MilerelApiParams,
                                                     ByVal TheEntity As ServiceInfoDefinition.Entity
                                                     ) As IBusinessObjectCollection

            ' This collection only supplies its type. The cache load below replaces it.
            Dim TheBOC = [Global].GetCollection(OrgId, OrgUnitID, TheNameSpaceEnum, TheEntity.APIObjectName)
            Dim FilterItems As New Collection(Of CacheFilterItem)

            'Code to trim off the "string" at the end of entity names if the consumer used it.
            For Each ParamItem In SearchParams.Filters
                If ParamItem.ColumnName IsNot Nothing AndAlso ParamItem.ColumnName.ToLower.EndsWith("string") Then
                    ' This rewrites the caller's filter objects in place, so SearchParams leaves
                    ' this method with the suffix already removed. "string" is 6 characters, so
                    ' "CityString" becomes "City". The match ignores case and only looks at the
                    ' end of the name.
                    ParamItem.ColumnName = ParamItem.ColumnName.Substring(0, ParamItem.ColumnName.Length - 6)
                End If
            Next

            'Load filters from web service call.
            For i = 0 To SearchParams.Filters.Count - 1
                ' Filters without a column name are dropped from the cache query.
                If Not String.IsNullOrEmpty(SearchParams.Filters(i).ColumnName) Then
                    FilterItems.Add(New CacheFilterItem(SearchParams.Filters(i).ColumnName, SearchParams.Filters(i).Value, GetDataServicesOperator(SearchParams.Filters(i).FilterOperator)))
                End If
            Next

            TheBOC = CacheLoader.LoadBOCFromCache(TheBOC.GetType, FilterItems.ToArray)
            Return TheBOC
        End Function


        Protected Shared Function GetBOForDataServices(ByVal SearchParams As MilerelApiParams, ByVal TheEntity As Entity) As DataServicesBOReturnType
            Dim OrgId As String = GetDataServicesOrgID()
            Dim OrgUnitID As String = GetDataServicesOrgUnitID()
            Dim NeedsToBeLoaded As Boolean
            ' Enum.Parse throws ArgumentException when APINameSpace is not a NamespaceEnum name,
            ' and the comparison is case-sensitive.
            Dim TheNameSpaceEnum As CALNENIX.Enumerations.NamespaceEnum = [Enum].Parse(GetType(CALNENIX.Enumerations.NamespaceEnum), TheEntity.APINameSpace)

            'NOTE THERE IS NO CHECK FOR SYSTEM ENTITY HERE. WHEN DO WE NEED TO ADDRESS THIS.

            NeedsToBeLoaded = TheEntity.EntityType <> ServiceInfoDefinition.EntityTypeEnum.TransactionalEntity

            ' Cached entities are loaded here with the filters already applied. Fill then skips
            ' the database search for them.
            If TheEntity.FetchFromCache = True Then
                'FetchFromCache - business class
                'This is an read only cached object added from the OM.
                Dim TheBOC = GetBOFromDataCache(OrgId, OrgUnitID, TheNameSpaceEnum, SearchParams, TheEntity)
                Dim BOReturnType = New DataServicesBOReturnType(True, TheBOC, NeedsToBeLoaded)

                Return BOReturnType
            Else
                'We need to look up a BOC by EntityName for a non-cached entity.            
                'When doing so, we need to find out if the client wants a read only BOC or not.

                Dim TheBOC As IBusinessObjectCollection

                ' Entities that are not transactional get a read-only collection.
                If NeedsToBeLoaded = True Then
                    'get read-only collection.
                    TheBOC = [Global].GetCollectionReadOnly(OrgId, OrgUnitID, TheNameSpaceEnum, TheEntity.APIObjectName) 'If this entity has a unique name in two different namespaces I am booched!

                Else
                    TheBOC = [Global].GetCollection(OrgId, OrgUnitID, TheNameSpaceEnum, TheEntity.APIObjectName) 'get regular BOC
                End If

                Dim BOReturnType = New DataServicesBOReturnType(False, TheBOC, NeedsToBeLoaded)

                Return BOReturnType

            End If

        End Function

        Protected Shared Function GetBOForDataServices(ByVal SearchParams As MilerelApiParams) As DataServicesBOReturnType
            'The SearchParams.ResultTableName value is passed in from the Client. If an entity name is different than the BO name, then the Client passes the BO name.
            'Entity names are unique to the namespace. BO names are unique to Org_Unit. This implies that we always need to pass the entity name in the searchparams.resulttablename
            'property. If a BO base class has an entityname different from its BO name, then that entity is being passed from the BO itself.

            'Handle Objects - Entity mapping.
            Dim ObjectName As String = String.Empty

            'Same as how we look for the entity name in the case of the associated entities, we need to look for both a filter that is a transient property AND the transient property has the same
            'object name as another entity that is part of the MapPath of a property of this object. The condition may be too restrictive, in which case it will be more correct to say that if we find
            'a filter item that matches with a transient property, then pick that as the object to be processed.
            Dim ResultColumn = SearchParams.Filters.Where(Function(collpropinfo) IsTransientProperty(collpropinfo.ColumnName, [Global].GetCollection(GetDataServicesOrgID(),
                                                                                                                                           GetDataServicesOrgUnitID(),
                                                                                                                                           [Enum].Parse(GetType(CALNENIX.Enumerations.NamespaceEnum),
                                                                                                                                                        GetDataServicesEntity(SearchParams.ResultTableName,
                                                                                                                                                                              SearchParams.AssemblyName).APINameSpace),
                                                                                                                                           SearchParams.ResultTableName))).FirstOrDefault
            If ResultColumn IsNot Nothing AndAlso ResultColumn.TableName.ToLower <> SearchParams.ResultTableName.ToLower Then
                'Means we found a condition that involves a property that belongs to an associated entity.
                ObjectName = ResultColumn.TableName
            End If
            'End Handle Objects - Entity mapping

            Dim ReturnType As DataServicesBOReturnType
            ' AssemblyName is used as the data model namespace for the entity lookup.
            Dim TheEntity As Entity = GetDataServicesEntity(SearchParams.ResultTableName, SearchParams.AssemblyName)
            ReturnType = BusinessObjectCollection.GetBOForDataServices(SearchParams, TheEntity)
            Return ReturnType
        End Function

        Public Shared Function CreateNewDataServicesEntity(ByVal EntityName As String, ByVal DataModelNameSpace As String) As MilerelAPIIntegration.CreateEntityReturnType
            ' The entity name is replaced with the resolved type name before the instance is
            ' created.
            EntityName = Milerel.DataServices.Common.Helpers.ReflectionHelper.GetBusinessEntityTypeName(EntityName, DataModelNameSpace)

            Dim zNewlyCreatedEntity As BusinessEntity = Nothing
            Dim TheCurrentSchema = Milerel.DataServices.Common.Helpers.ReflectionHelper.GetModelAssembly(DataModelNameSpace)

            If TheCurrentSchema IsNot Nothing Then
                zNewlyCreatedEntity = TheCurrentSchema.CreateInstance(EntityName)
            End If

            If zNewlyCreatedEntity IsNot Nothing Then
                Return CreateNewDataServicesEntity(zNewlyCreatedEntity, DataModelNameSpace)
            Else
                ' This is reached both when no model assembly is found and when the assembly
                ' creates no instance.
                Throw New Milerel.DataServices.Common.Exceptions.InvalidEntityException(EntityName, DataModelNameSpace)
            End If

        End Function

        Public Shared Function CreateNewDataServicesEntity(ByVal TheEntity As BusinessEntity, ByVal DataModelNameSpace As String) As MilerelAPIIntegration.CreateEntityReturnType
            Dim TheBOCollection As IBusinessObjectCollection = Nothing
            Dim TheNewBOA As IBusinessObject = Nothing
            Dim EntityName As String = TheEntity.GetType.Name
            Dim TheDSEntity As Entity = GetDataServicesEntity(EntityName, DataModelNameSpace)

            'Steps:
            'The definition: Rather than default from the BO (so as to always match the DS model), we take the DS to mean whatever is the current version of the model. 
            'Hence in case the incoming object doesn't match, just ignore that property.
            'Hence we look for the intersection between the incoming object's characteristics and the DS model.
            'The implementation: Create a BOC of DS Entity, and do searchobject.search

            'This BOC is always empty, except possibly for transient properties.

            'Fetch a BOC of the incoming entity.
            'Dont need to fill it.
            Dim TheCurrentEntityGuid = System.Guid.NewGuid.ToString("N")

            ' No search parameters: the cache branch of GetBOForDataServices reads their filters,
            ' which are empty here.
            TheBOCollection = GetBOForDataServices(New MilerelApiParams, TheDSEntity).BOC

            ' ReturnEntity is the same instance that was passed in, so the caller's entity is
            ' changed in place and then returned.
            Dim ReturnEntity As BusinessEntity = TheEntity
            Dim TheValue As Object

            If TheBOCollection IsNot Nothing Then 'legitimate condition. Dont need to iterate over the entity's properties for a BOC that isnt populated.
                ' The new record stays in TheBOCollection, which is returned together with the
                ' entity and the GUID.
                TheNewBOA = TheBOCollection.AddNew
                Dim TheAssociatedPropertyName As String()
                Dim ConvertedPropertyName As String
                Dim ExistingProperty As System.Reflection.PropertyInfo

                If TheNewBOA IsNot Nothing Then
                    'For each property in the DS model.
                    For Each AnEntityProperty In TheDSEntity.Properties 'only entities present in both the BO and the DS model are supported.

                        TheAssociatedPropertyName = AnEntityProperty.MapPath.Split("."c)
                        ' This takes the last MapPath segment. For example, "A.B.NameString" gives
                        ' "NameString", which the next step trims to "Name".
                        ConvertedPropertyName = TheAssociatedPropertyName(TheAssociatedPropertyName.Length - 1)

                        'If you have a BO, and you want an associated BO, or you want an entity's properties inside a BO, you need to tell the code "Hey, this is a DS concept and hence is suffixed with "string".
                        If ConvertedPropertyName.ToLower.EndsWith("string") Then
                            ConvertedPropertyName = ConvertedPropertyName.Substring(0, ConvertedPropertyName.Length - 6)
                        End If

                        'For a property in each property in the entity, SET a value if the incoming entity has one. Otherwise default already exists.
                        TheValue = TheNewBOA.GetPropertyValue(ConvertedPropertyName)

                        'Does incoming object have this property?
                        ExistingProperty = ReturnEntity.GetType.GetProperty(AnEntityProperty.Name)

                        ' The lookup uses the model property's Name, not the trimmed MapPath name,
                        ' and Type.GetProperty is case-sensitive, so only exact matches are
                        ' copied. Any exception while setting one property is swallowed. That
                        ' property keeps the incoming entity's value and the loop moves on.
                        If ExistingProperty IsNot Nothing Then

                            'Couldnt figure out how to set a property to a reftype to "Nothing" using this call.
                            'So the update is unfortunately iterated. A different design could be used at some point in the future.
                            Try
                                If TypeOf TheNewBOA.Schema.Item(ConvertedPropertyName) Is ICodePropertyInfo Then
                                    ExistingProperty.SetValue(ReturnEntity, TheNewBOA.GetCodeInfo(CType(TheNewBOA.Schema.Item(ConvertedPropertyName), ICodePropertyInfo)).Code, Nothing)
                                Else
                                    If ExistingProperty.Name.Contains("EntityGUID") Then
                                        ' Every property whose name contains EntityGUID gets the
                                        ' same GUID, and that GUID is also returned, so the entity
                                        ' and the return value agree. Format "N" gives 32 hex
                                        ' digits with no hyphens.
                                        ExistingProperty.SetValue(ReturnEntity, TheCurrentEntityGuid, Nothing)
                                    Else
                                        ExistingProperty.SetValue(ReturnEntity, TheValue, Nothing)
                                    End If
                                End If

                            Catch ex As Exception

                            End Try
                        End If

                    Next
                End If

            End If

            Dim ReturnValue As New MilerelAPIIntegration.CreateEntityReturnType(ReturnEntity, TheBOCollection, TheCurrentEntityGuid)
            Return ReturnValue

        End Function

        Public Shared Function GetDataServicesOrgID() As String
            Return Milerel.DataServices.Common.Helpers.Utils.CurrentOrgIdOfAuthnUser
        End Function

        Public Shared Function GetDataServicesOrgUnitID() As String
            Return Milerel.DataServices.Common.Helpers.Utils.CurrentOrgUnitIdOfAuthnUser
        End Function

        Protected Shared Sub OnQueryLimitWarning(ByVal sender As Object,
                                     ByVal e As QueryLimitWarningEventArgs)
            ' Warnings never cancel the query.
            e.Cancel = False
        End Sub

        Protected Shared Sub OnQueryLimitError(ByVal sender As Object,
                                    ByVal e As QueryLimitErrorEventArgs)
            ' A record count equal to the limit is allowed; only a count strictly greater than the
            ' limit throws.
            If e.Records > e.Limit Then
                Throw New Milerel.DataServices.Common.Exceptions.QueryErrorLimitExceededException(e.Limit)
            End If
        End Sub

        'Return a Namevaluecollection of filters to be applied. Parameters to the et method of a datasource control.
        '1. Take care of mapping table names to entity names.
        '2. Enumerations
        '3. Query Operators
        Protected Shared Function PopulateSearchObjectParameters(ByVal TheBOC As IBusinessObjectCollection, ByVal TheSearchObject As ISearchObject, ByVal SearchParams As MilerelApiParams) As System.Collections.Specialized.NameValueCollection
            'set the filter
            'after setting the filter, subscribe to the error and alert if too high object, and cancel.
            Dim filter As SearchProperty
            Dim TempTableName As String
            Dim dsEntity As Entity
            Dim dsExprOperator As ExpressionOperatorEnum
            Dim EnumOperator As QueryOperatorEnum
            Dim currentTableName As String = String.Empty
            TempTableName = String.Empty
            Dim TheProperty As ServiceInfoDefinition.[Property]
            Dim ReturnTable As New Collections.Specialized.NameValueCollection

            For Each param In SearchParams.Filters
                'to handle multiple filters
                dsExprOperator = GetDataServicesExpressionOperator(param.ExpressionOperator)
                ' When the expression operator is neither And nor Or, the filter adds a parameter
                ' that carries only that operator. Its table, column and value are not read.
                If dsExprOperator <> ExpressionOperatorEnum.And AndAlso dsExprOperator <> ExpressionOperatorEnum.Or Then
                    'Only AND and OR are supported in the API. A single one is sufficient.
                    filter = New SearchProperty
                    filter.ExpressionOperator = dsExprOperator
                    TheSearchObject.Parameters.Add(filter)
                Else
                    TempTableName = currentTableName
                    currentTableName = param.TableName
                    dsEntity = GetDataServicesEntity(currentTableName, SearchParams.AssemblyName)
                    Dim ColumnName = param.ColumnName
                    TheProperty = GetDataServicesProperty(dsEntity, ColumnName)
                    EnumOperator = GetDataServicesOperator(param.FilterOperator)

                    ' Transient properties have no database column, so they never become search
                    ' parameters. Their values go into the returned collection, keyed by the
                    ' property's object name, and Fill rejects the call when that collection is
                    ' not empty.
                    If Not IsTransientProperty(TheProperty.APIObjectName, TheBOC) Then
                        filter = New SearchProperty
                        TheSearchObject.Parameters.Add(filter)
                        filter.ExpressionOperator = dsExprOperator

                        'Populate the filter with properties
                        'Populate the PropertyName Column
                        Dim AssociatedEntityName As String
                        ' A property on the collection's own object uses its bare name. Other
                        ' properties need a path through an association.
                        If TheProperty.APIObjectName.ToLower = TheBOC.Name.ToLower Then
                            filter.PropertyName = TheProperty.APIPropertyName '"CustomerContact"
                        Else
                            'Find the corresponding mappath back to the datamodel for this table.

                            If param.TableName.ToLower <> SearchParams.ResultTableName.ToLower Then
                                'apiname= toentity.name
                                AssociatedEntityName = GetDataServicesAssociation(dsEntity, param.TableName, SearchParams.ResultTableName, SearchParams.AssemblyName)
                            Else

                                AssociatedEntityName = TranslateEntityObjectNametoAPIName(dsEntity, TheProperty.APIObjectName, SearchParams.AssemblyName)

                                'Entity name is used when the entity name is different from the name of the BOC 
                                If AssociatedEntityName.StartsWith(TheSearchObject.Target.Name) Then
                                    ' Replace removes every occurrence of the target name plus a
                                    ' dot, not only the leading one. For example, target
                                    ' "Customers" turns "Customers.Addresses" into "Addresses".
                                    AssociatedEntityName = AssociatedEntityName.Replace((TheSearchObject.Target.Name & "."), String.Empty)
                                End If
                            End If

                            'Dont add associated entity when the property is at the root level
                            If TheBOC.Schema(TheProperty.APIPropertyName) Is Nothing Then
                                ' Only a name that is missing from the collection's own schema
                                ' gets the association prefix, for example "Addresses.City".
                                filter.PropertyName = String.Format("{0}.{1}", AssociatedEntityName, TheProperty.APIPropertyName)
                            Else
                                filter.PropertyName = TheProperty.APIPropertyName '"CustomerContact"
                            End If

                        End If
                        ' The suffix is trimmed from the end of the whole path, so
                        ' "Addresses.CityString" becomes "Addresses.City".
                        If filter.PropertyName.ToLower.EndsWith("string") Then
                            filter.PropertyName = filter.PropertyName.Substring(0, filter.PropertyName.Length - 6)
                        End If

                        filter.ShowInQuery = False 'Compulsorilly always false here.
                        ' A filter with an empty value is still added as a parameter, but it is
                        ' not applied to the query.
                        filter.UseInQuery = (Not String.IsNullOrEmpty(param.Value) AndAlso param.Value.Length > 0)
                        filter.ShowInResults = False
                        filter.Value = param.Value
                        filter.Operator = EnumOperator

                        ' These two operators compare against no user value, so they are always
                        ' applied. The literal "null" or "not null" goes into Value, overriding
                        ' the empty-value rule above.
                        If filter.Operator = QueryOperatorEnum.IsNullOrEmpty Then
                            'special handling for IsNullOrEmpty
                            filter.Value = "null"
                            filter.UseInQuery = True

                        ElseIf filter.Operator = QueryOperatorEnum.IsNotNullOrEmpty Then
                            filter.Value = "not null"
                            filter.UseInQuery = True
                        End If

                    Else

                        ReturnTable.Add(TheProperty.APIObjectName, param.Value)
                    End If
                End If
            Next

            Return ReturnTable

        End Function

        Public Shared Function Fill(ByVal SearchParams As MilerelApiParams) As MilerelAPIIntegration.APIReturnCollection

            Dim MaxRecordsToFetch As Int32

            'By default load 10 records for complex queries that are weighed down by no where clause set.
            Dim TheSearchObject As SearchObject = Nothing

            Try
                Dim OrgId As String = GetDataServicesOrgID()
                Dim OrgUnitID As String = GetDataServicesOrgUnitID()

                Dim BOReturnType = GetBOForDataServices(SearchParams)

                Dim TheBOC As IBusinessObjectCollection = BOReturnType.BOC
                Dim dsEntity As Entity
                Dim theentityGuid As String

                'When the entity needs to be filled with data.
                If BOReturnType.FetchedFromCache = False Then
                    Dim filters As System.Collections.Specialized.NameValueCollection

                    ' The row cap applies only when there are no filters at all. Any filter lifts
                    ' it, even one with an empty value that is not applied.
                    If SearchParams.Filters.Count = 0 Then
                        Try
                            ' A setting that cannot be converted to Int32 falls back to 10 rows.
                            MaxRecordsToFetch = If(ConfigurationManager.AppSettings("MaxRowsToFetchWithNoWherePredicate"), "10")
                        Catch ex As Exception
                            'Default 10 records to be fetched.
                            MaxRecordsToFetch = 10
                        End Try

                        'minimal property set
                        TheBOC.MaximumRows = MaxRecordsToFetch
                    End If

                    'Searchobject preparation.
                    TheSearchObject = GetDataServicesSearchObject(OrgId, OrgUnitID, TheBOC)

                    filters = PopulateSearchObjectParameters(TheBOC, TheSearchObject, SearchParams)

                    'These are available after calling searchobject.fill or searchobject.search
                    'To order the resultset
                    TheSearchObject.RowsPerPage = SearchParams.RowsPerPage
                    TheSearchObject.PageNumber = SearchParams.PageNumber

                    ' Sort settings index Parameters by ColumnName, so they depend on the
                    ' parameters added above. Each sort column gets SortOrder by its position,
                    ' starting at 1. Paging and sorting must be set before Search runs.
                    Dim SortPriority As Int32 = 0
                    For Each sortParam In SearchParams.OrderByColumns
                        'set sortorder to priority of the item existing in the collection. Priority 1 = SortOrder1...etc.
                        'set sortdirection to aerc/desc
                        SortPriority += 1
                        TheSearchObject.Parameters(sortParam.ColumnName).SortOrder = SortPriority
                        If sortParam.Ascending = True Then
                            TheSearchObject.Parameters(sortParam.ColumnName).SortDirection = CALNENIX.Enumerations.SortDirection.Asc
                        Else
                            TheSearchObject.Parameters(sortParam.ColumnName).SortDirection = CALNENIX.Enumerations.SortDirection.Desc
                        End If
                    Next

                    ' The fill priorities below are set between Search and Fill, so they must stay
                    ' ahead of TheBOC.Fill.
                    TheSearchObject.Search()

                    Dim EnableIncrementalLoad As Boolean
                    Try
                        ' A setting that does not convert to Boolean leaves incremental loading
                        ' off.
                        EnableIncrementalLoad = ConfigurationManager.AppSettings("EnableIncrementalDataLoad")
                    Catch ex As Exception
                        EnableIncrementalLoad = False
                    End Try

                    If EnableIncrementalLoad = True Then
                        TheBOC.EnableIncrementalDataLoad = True

                        For Each ResultColumn In SearchParams.ResultColumnNames
                            dsEntity = GetDataServicesEntity(SearchParams.ResultTableName, SearchParams.AssemblyName)
                            Dim dsproperty As ServiceInfoDefinition.[Property]

                            dsproperty = GetDataServicesProperty(dsEntity, ResultColumn.ColumnName)


                            ' Names with the suffix are trimmed before the schema lookup, so
                            ' "CityString" is looked up as "City".
                            If dsproperty.APIPropertyName.ToLower.EndsWith("string") Then
                                If TheBOC.Schema(dsproperty.APIPropertyName.Substring(0, dsproperty.APIPropertyName.Length - 6)) IsNot Nothing Then
                                    DirectCast(TheBOC.Schema(dsproperty.APIPropertyName.Substring(0, dsproperty.APIPropertyName.Length - 6)), IValuePropertyInfo).DatabaseFillPriority = 6
                                End If
                            Else
                                If TheBOC.Schema(dsproperty.APIPropertyName) IsNot Nothing Then
                                    DirectCast(TheBOC.Schema(dsproperty.APIPropertyName), IValuePropertyInfo).DatabaseFillPriority = 6
                                End If

                            End If

                        Next
                    End If

                    'We were not even using the highpriority property. Fill always fetched all properties.
                    'This brings down the load on the server.
                    TheBOC.Fill(TheSearchObject)

                    ' This check runs after TheBOC.Fill, so the query has already executed by the
                    ' time a transient filter raises the exception.
                    If filters.Count > 0 Then
                        'filtering on transient properties not implemented for this release.
                        Throw New NotImplementedException("Searching on transient properties is not implemented.")
                    End If

                    ' Read-only entities and cached collections get an empty GUID. Writable
                    ' results get a new GUID on every call.
                    If BOReturnType.IsReadOnlyEntity = True Then
                        'currently only cached object from the OM can have this property set to readonlyentity.
                        theentityGuid = String.Empty

                    Else
                        theentityGuid = System.Guid.NewGuid.ToString("N")
                    End If

                    Dim rtn As MilerelAPIIntegration.APIReturnCollection = BuildDataServicesReturnArray(TheBOC, SearchParams, theentityGuid)

                    Return rtn

                Else
                    theentityGuid = String.Empty

                    Dim rtn As MilerelAPIIntegration.APIReturnCollection = BuildDataServicesReturnArray(TheBOC, SearchParams, theentityGuid)

                    Return rtn
                End If

            Finally
                'detach handlers and dispose searchobject.
                If TheSearchObject IsNot Nothing Then
                    ' This runs even when the fill throws. Handlers are detached only when a
                    ' search object was created.
                    RemoveHandler TheSearchObject.QueryLimitWarning, AddressOf OnQueryLimitWarning
                    RemoveHandler TheSearchObject.QueryLimitError, AddressOf OnQueryLimitError
                End If
            End Try
        End Function

        Protected Shared Function IsTransientProperty(ByVal PropertyName As String, ByVal TheBOC As IBusinessObjectCollection) As Boolean

            ' In a dotted path, segment 0 is the entity name and is skipped.
            ' "CustomerAddressDetails.ZipCodeIntl.ZipCodeIntlId.TYPE" checks ZipCodeIntl,
            ' ZipCodeIntlId and TYPE against this collection's schema.
            If PropertyName.Contains(".") Then
                ': CustomerAddressDetails.ZipCodeIntl.ZipCodeIntlId.TYPE

                Dim MapPathParts = PropertyName.Split("."c)
                Dim BOProperty As IPropertyInfo
                For index As Int32 = 1 To MapPathParts.Length - 1
                    BOProperty = TheBOC.Schema(MapPathParts(index))
                    ' Only value-type properties with an empty ColumnName count as transient. The
                    ' first such segment returns True. Segments missing from the schema are
                    ' ignored, and if none qualifies the result is False.
                    If BOProperty IsNot Nothing AndAlso BOProperty.IsValueType = True Then
                        If String.IsNullOrEmpty(DirectCast(BOProperty, IValuePropertyInfo).ColumnName) = True Then
                            'Transient property found
                            Return True
                        Else
                            'Search for more transient properties
                            IsTransientProperty = False
                        End If
                    End If
                Next

            Else
                ' A name that is absent from the schema, or that is not a value type, gives False.
                Dim BOProperty As IPropertyInfo = TheBOC.Schema(PropertyName)
                If BOProperty IsNot Nothing AndAlso BOProperty.IsValueType = True Then
                    If String.IsNullOrEmpty(DirectCast(BOProperty, IValuePropertyInfo).ColumnName) = True Then
                        'Transient property found
                        Return True
                    Else
                        'Table property found
                        Return False
                    End If
                End If
            End If

        End Function

        Public Shared Function UpdateBOCData(ByVal EntityToSave As BusinessEntity, ByVal BOC As IBusinessObjectCollection, ByVal DataModelNameSpace As String, ByVal UserId As String) As MilerelAPIIntegration.SaveEntityReturnType
            ' UpdateBOCData passes False for CommitChangesToDB, while the public Save overloads
            ' pass True. An empty UserId leaves AddModOperatorAlias untouched.
            Return Save(EntityToSave, BOC,
                        DataModelNameSpace, UserId, False)
        End Function

        Public Shared Function UpdateBOCData(ByVal EntityToSave As BusinessEntity,
                                             ByVal BOC As IBusinessObjectCollection, ByVal DataModelNameSpace As String) As MilerelAPIIntegration.SaveEntityReturnType

            Return Save(EntityToSave, BOC, DataModelNameSpace, String.Empty, False)

        End Function

        Public Shared Function Save(ByVal EntityToSave As BusinessEntity,
                                    ByVal BOC As IBusinessObjectCollection, ByVal DataModelNameSpace As String, ByVal UserId As String) As MilerelAPIIntegration.SaveEntityReturnType
            Return Save(EntityToSave, BOC, DataModelNameSpace, UserId, True)

        End Function

        Public Shared Function Save(ByVal EntityToSave As BusinessEntity,
                                    ByVal BOC As IBusinessObjectCollection, ByVal DataModelNameSpace As String) _
                                    As MilerelAPIIntegration.SaveEntityReturnType

            Return Save(EntityToSave, BOC, DataModelNameSpace, String.Empty, True)
        End Function

        Protected Shared Function Save(ByVal EntityToSave As BusinessEntity,
                                       ByVal BOC As IBusinessObjectCollection, ByVal DataModelNameSpace As String, ByVal UserId As String, ByVal CommitChangesToDB As Boolean) _
                                       As MilerelAPIIntegration.SaveEntityReturnType

            Dim TheBOA As IBusinessObject = Nothing

            'check modified operator conditions
            If Not String.IsNullOrEmpty(UserId) AndAlso BOC IsNot Nothing Then 'BOC can be null at this stage, accepting this could be a new object.
                ' The alias is set only when UserId is not empty and a collection exists. This
                ' happens before the entity itself is validated.
                BOC.AddModOperatorAlias = UserId
            End If

            'We are not here to read only
            If EntityToSave Is Nothing Then
                Throw New Milerel.DataServices.Common.Exceptions.InvalidEntityForSaveOperationException("The value for parameter EntityToSave was not passed or is null.")
            End If

            'We will accept any type implementing BusinessEntity or IrsEntity. At this stage,
            'Lets handle the BusinessEntity.
            Dim TheDataSource As Entity = GetDataServicesEntity(EntityToSave.GetType.Name, DataModelNameSpace)

            ' Rejections happen in this order: no entity, unknown entity type, not a transactional
            ' entity, cached entity. A cached entity that is also non-transactional is reported as
            ' non-transactional.
            If TheDataSource Is Nothing Then
                Throw New Milerel.DataServices.Common.Exceptions.InvalidEntityException(EntityToSave.GetType.Name)
            Else
                'Can you save a read only object?. The answer is no. Be on the same side unless itis necessitated by business needs.
                If TheDataSource.EntityType <> ServiceInfoDefinition.EntityTypeEnum.TransactionalEntity Then
                    Throw New Milerel.DataServices.Common.Exceptions.InvalidEntityForSaveOperationException(String.Format("Entity named {0} is not a read/write entity.", TheDataSource.Name))

                End If

                'Can a cached OM entity object be saved?
                If TheDataSource.FetchFromCache = True Then
                    Throw New Milerel.DataServices.Common.Exceptions.InvalidEntityForSaveOperationException(String.Format("Entity named {0} is a cached entity object. Cached entity objects cannot be saved. " &
                                                                                               "Please use a read/write entity instead.", TheDataSource.Name))
                End If

                If BOC IsNot Nothing Then
                    ' A single-item collection is taken as the match without comparing keys.
                    ' Otherwise, including an empty collection, the record is found by primary key
                    ' values read from the entity through each key's property Name.
                    If BOC.Count = 1 Then
                        TheBOA = BOC.Item(0)
                    Else

                        Dim PrimaryKeysList As New System.Collections.Specialized.ListDictionary
                        For Each AssociatedEntityProperty In TheDataSource.PrimaryKeys
                            'Property name could be either AssociatedEntityProperty.Name or AssociatedEntityProperty.APIObjectName
                            Dim EntityProperty As System.Reflection.PropertyInfo = EntityToSave.GetType.GetProperty(AssociatedEntityProperty.Name)
                            PrimaryKeysList.Add(AssociatedEntityProperty.Name, EntityProperty.GetValue(EntityToSave, Nothing))
                        Next

                        TheBOA = BOC.FindObject(PrimaryKeysList)
                    End If

                End If

                Return Save(EntityToSave, BOC, TheBOA, TheDataSource, DataModelNameSpace, False, CommitChangesToDB)

            End If

        End Function
#End Region

    End Class
End Namespace
