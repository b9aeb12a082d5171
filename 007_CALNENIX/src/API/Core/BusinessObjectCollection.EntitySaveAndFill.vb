' Saves, deletes and loads business objects in this collection. It copies values between
' data-service entities and business objects, commits through the collection, and reads rows from
' cache or database under a filter. Delete finds the target object, removes it and passes control
' to Save. Save pushes entity values into the object, commits, tries to answer validation issues
' with configured default responses, and copies the saved values back onto the entity. The Fill
' overloads turn key lists, search results and extra filter items into calls to one core Fill.
' That core Fill builds the final filter from the stored filter, the parent relationship and the
' organisation context. Shared state is the stored filter, the parent object and the filled and
' clearing flags, which the core Fill reads and resets.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Text
Imports System.Xml
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Helper
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Integration.Utility
Imports CALNENIX.Client.Implementation
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports Milerel.ApplicationFramework
Imports Milerel.DataServices.Common.ServiceInfoDefinition
Imports Milerel.DataServices.Common
Imports Milerel.DataServices.Common.Exceptions
Imports Milerel.DataServices.Common.Interfaces

Namespace API.Core
    Partial Public MustInherit Class BusinessObjectCollection
        Inherits BindingList(Of IBusinessObject)
        Implements IBusinessObjectCollection, ITypedList, System.Xml.Serialization.IXmlSerializable, System.Runtime.Serialization.ISerializable

#Region " IBusinessObjectCollection "

#Region " Methods "

#Region "Save and Peristance (partial implementation in base class, partial in subs)"

        ''' <summary>
        ''' Returns a SaveEntityReturnType holding the entity, the collection, the error and
        ''' validation flags, the messages and an XML message document. Problems found here go into
        ''' that result instead of being thrown. Exceptions raised by the helpers it calls still
        ''' escape, such as a missing required value from PropogateValuesFromEntityToBO. When a BO
        ''' is found, its latest values are always copied back onto the entity at the end, for
        ''' deletes too.
        ''' </summary>
        Protected Shared Function Save(
                EntityToSave As Milerel.DataServices.Common.Interfaces.BusinessEntity,
                ByVal BOC As IBusinessObjectCollection,
                BOItem As IBusinessObject,
                ByVal TheEntity As Milerel.DataServices.Common.ServiceInfoDefinition.Entity,
                ByVal DataModelNameSpace As String,
                IsDeleteOperation As Boolean,
                ByVal CommitChangesToDB As Boolean) As Milerel.DataServices.Common.MilerelAPIIntegration.SaveEntityReturnType

#Region "Initializations"
            ' EmptyMessage holds the entity's EntityGUID as text, or an empty string when the
            ' entity type has no such property, and it is handed back in the result unchanged.
            Dim EmptyMessage As String
            Dim PropInfo As System.Reflection.PropertyInfo
            Dim hasError As Boolean = False
            Dim hasValidationIssues As Boolean = False
            Dim ErrorMessage As String = String.Empty

            Dim ValidationIssueListMessage As New System.Text.StringBuilder()
            Dim ResponseListMessage As New System.Text.StringBuilder()

            Dim docValidationIssues As XDocument = New XDocument()
            Dim docExceptionsNode As XElement
            Dim docExceptionNode As XElement
            Dim docValidationIssuesNode As XElement
            Dim docValidationMessageNode As XElement

            ' The result document always has the shape
            ' <Messages><Exceptions/><ValidationIssues/></Messages>, so both child nodes exist
            ' even when nothing is added to them.
            docExceptionNode = New XElement("Messages")
            docValidationIssues.Add(docExceptionNode)
            docExceptionsNode = New XElement("Exceptions")
            docValidationIssuesNode = New XElement("ValidationIssues")
            docExceptionNode.Add(docExceptionsNode)
            docExceptionNode.Add(docValidationIssuesNode)
#End Region

            'Grab the internal ID for this entity we are saving
            PropInfo = EntityToSave.[GetType]().GetProperty("EntityGUID")
            If PropInfo IsNot Nothing Then
                EmptyMessage = PropInfo.GetValue(EntityToSave, Nothing).ToString()
            Else
                EmptyMessage = String.Empty
            End If

            ' Only single-record entities can be saved; any other entity type produces an error
            ' result without touching the collection.
            If TheEntity.EntityType = EntityTypeEnum.SingleRecord Then

                ' BOItem is Nothing when Delete could not find a matching object, or when the
                ' caller passed none.
                If BOItem IsNot Nothing Then

                    'Populate the newly saved BO object with the values for the entity

                    'DO NOT call this method if this is a DELETE operation on the existing object, otherwise setting a new row state triggers a call to EndEdit which throws if there is a ValidationIssue that is returned.
                    'Deleting an object makes no changes to the BO, all we're checking for now is for ValidationIssues that can be returned from the delete (Delete sproc or AFTER REMOVE ON TABLE trigger)
                    If Not IsDeleteOperation Then PropogateValuesFromEntityToBO(EntityToSave, BOItem, TheEntity)

                    'The newly saved BO object determines if we need to call Save on the BOC to persist the change to the DB
                    If BOC.IsDirty Then
                        'Forcing all Saves on BOs to not call "Save" on the BOC... we want to call that ON DEMAND in the API Agent. 
                        'Personify BOApp calls Save on BOC automatically, but not in our model.
                        Dim GeneratedSomethingSavable As Boolean
                        ' With CommitChangesToDB False the flag is forced to True, so the issue
                        ' handling below is skipped and hasValidationIssues stays False. With it
                        ' True, a False return from BOC.Save is what leads into the issue
                        ' handling.
                        If CommitChangesToDB Then GeneratedSomethingSavable = BOC.Save() Else GeneratedSomethingSavable = True 'We often want to simply elevate the validation issue

                        If Not GeneratedSomethingSavable Then
                            hasValidationIssues = BOC.ValidationIssues.Count > 0
                            If hasValidationIssues Then
                                'Issues are matched by name and answered with their default response where one is defined
                                For Each TheIssue As IIssue In BOC.ValidationIssues
                                    ' The issue name is the last dot-separated part of the issue's
                                    ' type name, and it must equal a configured issue name
                                    ' exactly.
                                    Dim parts2() As String = TheIssue.GetType().Name.Split(".")
                                    Dim IssueName As String = parts2(parts2.Length - 1)
                                    Dim pp As Milerel.DataServices.Common.ServiceInfoDefinition.ValidationIssue

                                    'First check at Entity Level
                                    pp = TheEntity.ValidationIssues.Where(Function(i) i.Name = IssueName).FirstOrDefault()
                                    If pp IsNot Nothing Then
                                        For Each Resp As Validation.IssueResponse In TheIssue.Responses
                                            ' A response is picked when its value equals the
                                            ' configured default ignoring case, so a default of
                                            ' "Yes" selects a response valued "YES". The first
                                            ' match wins, and a blank value on either side never
                                            ' matches.
                                            If Not (String.IsNullOrEmpty(Resp.Value)) AndAlso Not String.IsNullOrEmpty(pp.DefaultResponse) AndAlso Resp.Value.ToLower() = pp.DefaultResponse.ToLower() Then
                                                TheIssue.Responses.SelectedResponse = Resp
                                                Exit For
                                            End If
                                        Next
                                        ' Issues still lacking a selected response are listed.
                                        ' They stay unanswered and will block the retried save
                                        ' below.
                                        If TheIssue.Responses.SelectedResponse Is Nothing Then
                                            ValidationIssueListMessage.AppendLine(TheIssue.Message)
                                        End If
                                    Else 'Then Check at Service level
                                        Dim pp2 As Milerel.DataServices.Common.ServiceInfoDefinition.ValidationIssue
                                        ' Service information is looked up by DataModelNameSpace.
                                        ' An issue named in neither place gets no response and is
                                        ' not added to this interim list.
                                        pp2 = [Global].ServiceInformation(DataModelNameSpace).ValidationIssues.Where(Function(i) i.Name = IssueName).FirstOrDefault()
                                        If pp2 IsNot Nothing Then
                                            For Each Resp As Validation.IssueResponse In TheIssue.Responses
                                                If Not (String.IsNullOrEmpty(Resp.Value)) AndAlso Not String.IsNullOrEmpty(pp2.DefaultResponse) AndAlso Resp.Value.ToLower() = pp2.DefaultResponse.ToLower() Then
                                                    TheIssue.Responses.SelectedResponse = Resp
                                                    Exit For
                                                End If
                                            Next
                                            If TheIssue.Responses.SelectedResponse Is Nothing Then
                                                ValidationIssueListMessage.AppendLine(TheIssue.Message)
                                            End If

                                        End If
                                    End If

                                Next

                            End If

                            ' If we are saving with delete in mind, we know we want to save to DB. So check for validation issues which we need to bubble to the API consumer
                            If CommitChangesToDB Then GeneratedSomethingSavable = BOC.Save()

                            ' After the retried save, the flag and the message list are rebuilt
                            ' from whatever issues the collection still holds, which replaces the
                            ' interim list above. Each remaining issue is also written as a
                            ' ValidationMessage node with Message and FriendlyMessage attributes.
                            hasValidationIssues = BOC.ValidationIssues.Count > 0
                            ValidationIssueListMessage = New System.Text.StringBuilder()
                            For Each Issue As IIssue In BOC.ValidationIssues
                                ValidationIssueListMessage.AppendLine(Issue.Message)

                                docValidationMessageNode = New XElement("ValidationMessage", New XAttribute("Message", Issue.Message))
                                docValidationMessageNode.SetAttributeValue("FriendlyMessage", Issue.FriendlyMessage)
                                docValidationIssuesNode.Add(docValidationMessageNode)
                            Next
                        End If
                    End If

                    'GO Grab the latest values out of the newly saved BO object and put those back on the entity to be returned
                    EntityToSave = PropogateValuesToEntityFromBO(EntityToSave, BOItem, DataModelNameSpace)

                Else
                    ' Reached when no business object backs the entity. The collection is not
                    ' saved and the entity is returned as passed in.
                    hasError = True
                    ErrorMessage = String.Format("Personify API Save failed because the Personify business object that represents this entity could not be found. Entity Name where save was attempted: {0}", TheEntity.Name)
                    docExceptionsNode.Add(New XElement("Exception", New XAttribute("Message", ErrorMessage)))
                End If
            Else
                hasError = True
                ' Non-single-record entities end here with hasError set and the message also
                ' recorded as an Exception node.
                ErrorMessage = String.Format("Unable to save the entity named {0} of entity type {1}", TheEntity.Name, TheEntity.EntityType.ToString())
                docExceptionsNode.Add(New XElement("Exception", New XAttribute("Message", ErrorMessage)))
            End If

            'Return the new entity
            Return New Milerel.DataServices.Common.MilerelAPIIntegration.SaveEntityReturnType(EntityToSave, BOC, hasValidationIssues, hasError, EmptyMessage, ValidationIssueListMessage.ToString(), ErrorMessage, ResponseListMessage.ToString(), docValidationIssues)

        End Function

        ''' <summary>
        ''' Locates the business object matching EntityToDelete, removes it from BOC and commits
        ''' through Save with the delete flag set, so the result has the same form as a save.
        ''' </summary>
        Public Shared Function Delete(EntityToDelete As Milerel.DataServices.Common.Interfaces.BusinessEntity,
                                          ByVal BOC As IBusinessObjectCollection,
                                          ByVal DataModelNameSpace As String) _
                                      As Milerel.DataServices.Common.MilerelAPIIntegration.SaveEntityReturnType
            Dim TheBO As IBusinessObject = Nothing


            ' A missing entity is the one case that throws instead of returning an error result.
            If EntityToDelete Is Nothing Then Throw New InvalidEntityException("The value for parameter EntityToDelete was not passed or is null.")

            ' The data-service definition is found by the entity's runtime type name within
            ' DataModelNameSpace; an unknown type throws with just that type name as the message.
            Dim TheEntity As Entity = GetDataServicesEntity([EntityToDelete].[GetType]().Name, DataModelNameSpace)
            If TheEntity Is Nothing Then Throw New InvalidEntityException([EntityToDelete].[GetType]().Name)
            ' With no collection, TheBO stays Nothing and Save returns its object-not-found error.
            If BOC IsNot Nothing Then
                ' A one-item collection is taken to hold the target without comparing keys.
                If BOC.Count = 1 Then
                    TheBO = BOC(0)
                Else
                    ' 1 or more objects found
                    ' We are likely trying to delete a line item, so find based on Key values
                    Dim bolist As New ListDictionary()
                    ' collect unique field values
                    For Each PK As AssociatedProperty In TheEntity.PrimaryKeys
                        ' Zero or several items both take this branch. Primary-key values are read
                        ' from the entity by reflection, so keys OrderNo=100 and LineNo=2 become a
                        ' two-entry dictionary for FindObject. ListDictionary.Add throws on a
                        ' repeated name, so each key name must appear once.
                        Dim prop As System.Reflection.PropertyInfo = [EntityToDelete].[GetType]().GetProperty(PK.Name)
                        bolist.Add(PK.Name, prop.GetValue(EntityToDelete, Nothing))
                    Next

                    ' find in BOC
                    TheBO = BOC.FindObject(bolist)
                End If
            End If
            ' The object is removed before Save runs. Save then skips pushing entity values onto
            ' it, commits the collection when it reports itself dirty, and still reads the removed
            ' object's values back into the entity.
            If TheBO IsNot Nothing Then BOC.Remove(TheBO)
            Return Save(EntityToDelete, BOC, TheBO, TheEntity, DataModelNameSpace, True, True)

        End Function

        ''' <summary>
        ''' Builds the same Messages document shape that Save returns. Exceptions stays empty, and
        ''' there is one ValidationMessage per collection issue, in collection order.
        ''' </summary>
        Public Shared Function ValidationIssuesToXDocument(TheBOC As IBusinessObjectCollection) As XDocument
            Dim xdoc As XDocument = New XDocument()
            Dim docExceptionsNode As XElement
            Dim docExceptionNode As XElement
            Dim docValidationIssuesNode As XElement
            Dim docValidationMessageNode As XElement
            docExceptionNode = New XElement("Messages")
            xdoc.Add(docExceptionNode)
            docExceptionsNode = New XElement("Exceptions")
            docValidationIssuesNode = New XElement("ValidationIssues")
            docExceptionNode.Add(docExceptionsNode)
            docExceptionNode.Add(docValidationIssuesNode)
            For Each Issue As IIssue In TheBOC.ValidationIssues
                docValidationMessageNode = New XElement("ValidationMessage", New XAttribute("Message", Issue.Message))
                docValidationMessageNode.SetAttributeValue("FriendlyMessage", Issue.FriendlyMessage)
                docValidationIssuesNode.Add(docValidationMessageNode)
            Next

            Return xdoc

        End Function

        ''' <summary>
        ''' For BOCName "Orders" and one criterion on property ID with value 5, the text is the "No
        ''' data found in Orders using the query criteria" line, then a line with the property name,
        ''' the operator's ToString and 5.
        ''' </summary>
        Protected Shared Function GetFilterItemsMessage(ByVal BOCName As String, ByVal TheFilter As IFilter) As String
            'We are going to create a message to return to the caller indicating the search criteria that did not result in any rows.
            'This will replace the value in IntegrationResponse.Message and ValidationMessage.Message when there are no rows found
            Dim retval As New StringBuilder()
            retval.AppendLine(String.Format("No data found in {0} using the query criteria", BOCName))
            For Each Critereon As IFilterItem In TheFilter
                retval.AppendLine(String.Format("{0} {1} {2}", Critereon.Property.Name, Critereon.Operator.ToString(), Critereon.Value))
            Next
            Return retval.ToString()
        End Function

        ''' <summary>
        ''' Copies business-object values onto the entity, driven by the entity's public properties.
        ''' Each property is mapped through the data-service definition to a business-object
        ''' property name.
        ''' </summary>
        Protected Shared Function PropogateValuesToEntityFromBO(EntityToReturn As Milerel.DataServices.Common.Interfaces.BusinessEntity, BOItem As IBusinessObject, ByVal DataModelNameSpace As String) As Milerel.DataServices.Common.Interfaces.BusinessEntity

            Dim NewVal As Object
            Dim PropOnBO As String
            Dim DSEntity As Entity
            Dim Prop As [Property]

            For Each propInfoOnEntityToReturn As System.Reflection.PropertyInfo In [EntityToReturn].[GetType]().GetProperties()

                DSEntity = GetDataServicesEntity([EntityToReturn].[GetType]().Name, DataModelNameSpace)
                PropOnBO = String.Empty
                Prop = Nothing
                If DSEntity IsNot Nothing Then
                    Try
                        ' Entity properties without a definition raise
                        ' InvalidFilterParameterException, leave Prop as Nothing and are skipped.
                        Prop = GetDataServicesProperty(DSEntity, propInfoOnEntityToReturn.Name)
                    Catch ex As InvalidFilterParameterException
                        'Let Prop stay nothing and the next line will not fire
                    End Try

                    If Prop IsNot Nothing Then
                        ' The business-object name is the last MapPath segment, so
                        ' "Order.ShipDate" reads ShipDate. Unlike the reverse copy, no "string"
                        ' suffix is removed here.
                        Dim parts() As String = Prop.MapPath.Split(".")
                        PropOnBO = parts(parts.Length - 1)
                    End If

                End If
                If Not String.IsNullOrEmpty(PropOnBO) Then
                    NewVal = BOItem.GetPropertyValue(PropOnBO)

                    ' Nothing values are not copied, so the entity keeps its earlier value;
                    ' read-only entity properties are skipped.
                    If NewVal IsNot Nothing AndAlso propInfoOnEntityToReturn.CanWrite Then
                        propInfoOnEntityToReturn.SetValue(EntityToReturn, NewVal, Nothing)
                    End If

                End If

            Next

            Return EntityToReturn

        End Function

        ''' <summary>
        ''' Pushes entity values into the business object, driven by the definition's property list
        ''' rather than by the entity's own properties. New objects and existing objects follow
        ''' different rules for which properties may be written.
        ''' </summary>
        Protected Shared Sub PropogateValuesFromEntityToBO([EntityToSave] As Milerel.DataServices.Common.Interfaces.BusinessEntity,
                                                           ByVal BOItem As IBusinessObject, ByVal TheEntity As Entity)
            Dim PropOnBO As String
            Dim NewVal As Object
            For Each DSProp As [Property] In TheEntity.Properties
                Try
                    Dim propInfoOnEntityToSave As System.Reflection.PropertyInfo = [EntityToSave].[GetType]().GetProperty(DSProp.Name)
                    Dim parts() As String = DSProp.MapPath.Split(".")
                    ' MapPath "Cust.LastNameString" yields "LastNameString". The case-insensitive
                    ' check below then cuts the last six characters, giving "LastName".
                    PropOnBO = parts(DSProp.MapPath.Split(".").Length - 1)
                    If PropOnBO.ToLower.EndsWith("string") Then
                        PropOnBO = PropOnBO.Substring(0, PropOnBO.Length - 6)
                    End If
                    'We have on type Value or Flag property
                    Dim PropToSet As IPropertyInfo = BOItem.Schema.Item(PropOnBO)
                    If PropToSet IsNot Nothing Then
                        NewVal = propInfoOnEntityToSave.GetValue([EntityToSave], Nothing)

                        ' MissingRequiredValueException is not caught by this loop's Catch. It
                        ' stops the copy and leaves values already set on earlier properties in
                        ' place.
                        If DSProp.IsRequired AndAlso PropertyHasAValue(DSProp, NewVal) Then
                            'Situation is OK
                        ElseIf DSProp.IsRequired Then
                            ' This property is required but a value wasn't supplied by the entity - throw an exception and return it to the caller immediately
                            Throw New MissingRequiredValueException(String.Format("A value for property {0} which is a required property was not supplied.", DSProp.Name))
                        End If

                        ' On a new object, a value is written only when insert allows it and the
                        ' entity supplied a value, so blanks leave schema defaults alone.
                        If BOItem.IsNewObjectFlag Then
                            If Not PropToSet.IsReadOnly.OnInsert AndAlso PropertyHasAValue(DSProp, NewVal) Then
                                BOItem.SetPropertyValue(CType(PropToSet, PropertyInfo), NewVal, ValuePropogationFlags.APIAgent_FromEntity)
                            End If
                        ElseIf TypeOf PropToSet Is IValuePropertyInfo Then
                            If Not BOItem.Schema.PrimaryKey.Contains(PropToSet.Name) AndAlso Not PropToSet.IsReadOnly.OnUpdate Then
                                BOItem.SetPropertyValue(CType(PropToSet, PropertyInfo), NewVal, ValuePropogationFlags.APIAgent_FromEntity)
                            End If
                        End If

                    End If
                Catch ex As InvalidFilterParameterException
                    'Parameter didn't exist

                End Try
            Next
        End Sub

        ''' <summary>
        ''' Decided from Value alone. Nothing, DBNull and "" give False, while " ", 0 and False give
        ''' True, because only strings are tested for emptiness.
        ''' </summary>
        Protected Shared Function PropertyHasAValue(TheProperty As Milerel.DataServices.Common.ServiceInfoDefinition.Property, Value As Object) As Boolean
            Dim HasAValue As Boolean = If(
                Value IsNot Nothing AndAlso 'Null is a VALUE on a SaveDataExecutionRequest, and it unsets the field in the BO as well
                Value IsNot DBNull.Value AndAlso
                (Not TypeOf Value Is String OrElse
                 Not String.IsNullOrEmpty(CType(Value, String))), True, False)
            Return HasAValue
        End Function

#End Region
#End Region

#End Region

        ''' <summary>
        ''' Context applies, nothing is forced and nothing is appended. A collection that is already
        ''' filled, or has FillMode 0, is left unchanged.
        ''' </summary>
        Public Overridable Sub Fill() Implements IBusinessObjectCollection.Fill
            Me.Fill(False, False, False)
        End Sub

        ''' <summary>
        ''' Same as Fill() except that the caller chooses whether the organisation context filter is
        ''' applied.
        ''' </summary>
        Public Overridable Sub Fill(IgnoreContext As Boolean) Implements IBusinessObjectCollection.Fill
            Me.Fill(IgnoreContext, False, False)
        End Sub

        ''' <summary>
        ''' The overload below always fills in append mode, so clearing here is what makes a
        ''' non-append call replace the list.
        ''' </summary>
        Public Overridable Sub Fill(IgnoreContext As Boolean, NewFilter As IFilterItem, IgnoreParentContext As Boolean, Append As Boolean) Implements IBusinessObjectCollection.Fill
            If (Not Append) Then Me.Clear()
            Fill(IgnoreContext, NewFilter, IgnoreParentContext)
        End Sub

        ''' <summary>
        ''' Runs one forced, appended fetch with NewFilter added for that fetch only, and ignores
        ''' the parent join meanwhile. The stored filter is afterwards put back as it was.
        ''' </summary>
        Public Overridable Sub Fill(IgnoreContext As Boolean, NewFilter As IFilterItem, IgnoreParentContext As Boolean) Implements IBusinessObjectCollection.Fill
            Dim tempFilter As IFilter = Nothing
            ' The stored filter items are copied out first, so they can be restored after Reset
            ' below empties the filter.
            If (Me.Filter IsNot Nothing AndAlso _Filter.Count > 0) Then
                tempFilter = New Filter()
                For Each fi As IFilterItem In _Filter
                    tempFilter.Add(fi)
                Next
            End If

            If Me.Filter IsNot Nothing Then
                _IgnoreParentContext = True
                ' Without a parent, the stored filter is emptied so only NewFilter applies. With a
                ' parent, NewFilter is added alongside the existing items.
                If _ParentObject Is Nothing Then _Filter.Reset()
                Me.Filter.Add(NewFilter)
                ' ForceFromDatabase and Append both True take the SynchronizeList path of the core
                ' Fill.
                Fill(IgnoreContext, True, True)
                _IgnoreParentContext = False
                Me.Filter.Remove(NewFilter)
                ' The snapshot is restored only when there is no parent and it was non-empty,
                ' because only then was the filter reset.
                If _ParentObject Is Nothing AndAlso tempFilter IsNot Nothing AndAlso tempFilter.Count > 0 Then
                    _Filter = tempFilter
                End If
            End If

        End Sub

        ''' <summary>
        ''' Builds the effective filter and loads rows from cache or database into the list. It
        ''' returns early, leaving _IsFilled False, when a parent's join key is not yet usable.
        ''' </summary>
        Public Overridable Sub Fill(IgnoreContext As Boolean, ForceFromDatabase As Boolean, Optional Append As Boolean = False) Implements IBusinessObjectCollection.Fill
            Dim FetchFromCacheFlag As Boolean
            Dim ShouldFetchFromDatabase As Boolean
            Dim MyFilter As Filter = Nothing
            Dim rows() As DataRow = Nothing

            ' Under some specific circumstances, we want to override the Context for specific objects/collections
            Dim TableName As String = Me.Schema.TableName.ToLower()
            ' These tables always ignore context, so no ORG_ID or ORG_UNIT_ID filter is added. The
            ' comparison is lower-cased, and any name starting with app_interface_parameter
            ' matches by prefix.
            If TableName = "customer" OrElse
                TableName = "app_organization" OrElse
                TableName = "fgl_company" OrElse
                TableName.StartsWith("app_interface_parameter") Then
                IgnoreContext = True
            End If

            _IgnoreContext = IgnoreContext
            _Append = False

            ' AndAlso binds tighter than OrElse, so this reads (not filled and FillMode nonzero)
            ' or forced. An already-filled collection called without ForceFromDatabase does
            ' nothing.
            If _IsFilled = False AndAlso _FillMode <> 0 OrElse ForceFromDatabase Then
                ' A fresh filter is built from the schema plus the stored items, so the join and
                ' context items added below do not change the stored filter.
                MyFilter = New Filter(_Schema)

                If _Filter IsNot Nothing Then
                    MyFilter.Add(_Filter)
                End If
                If MyFilter.IsCacheable AndAlso Not ForceFromDatabase Then
                    FetchFromCacheFlag = True
                Else
                    FetchFromCacheFlag = False
                End If
                ShouldFetchFromDatabase = True
                ' The parent join is applied unless the parent is in Cleanup state or parent
                ' context is being ignored, as the NewFilter overload does.
                If _ParentObject IsNot Nothing AndAlso _ParentObject.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Cleanup AndAlso Not _IgnoreParentContext Then
                    'If we are doing a PARENT CHILD relationship, we should not FETCH until the PARENT has been saved because it'll be a valid cached object at that point
                    For Each relationship As RelationshipPair In _Relationship
                        If relationship.IsJoinKey Then
                            ' A blank parent UniqueKey once "|" separators are removed (for
                            ' example "||"), an empty SQL value or a null source column stops the
                            ' fill and leaves it unfilled, so a later Fill retries.
                            If String.IsNullOrEmpty(_ParentObject.UniqueKey.Replace("|", "")) OrElse
                                relationship.TargetProperty.SQLValue(_ParentObject.SourceRow(relationship.SourceProperty.ColumnName)).Length = 0 OrElse
                                _ParentObject.SourceRow.IsNull(relationship.SourceProperty.ColumnName) Then
                                _IsFilled = False
                                Return
                            Else 'Valid Join Key exists

                                MyFilter.Add(New FilterItem(relationship.TargetProperty, relationship.TargetProperty.SQLValue(_ParentObject.SourceRow(relationship.SourceProperty.ColumnName))))

                                ' When the parent has a temporary key and the join uses one of its
                                ' key columns, the database is skipped and rows come only from
                                ' cache.
                                If Not ForceFromDatabase AndAlso _ParentObject.HasTemporaryKey AndAlso relationship.SourceProperty.KeyPosition > 0 Then
                                    ShouldFetchFromDatabase = False
                                End If
                            End If
                        End If
                    Next
                End If

                If IgnoreContext = False AndAlso CALNENIX.[Global].UseContextInQuery Then
                    ' ORG_ID is added only when the table has that column and the filter SQL does
                    ' not already contain "ORG_ID=" or "ORG_ID =" in any case. This way a
                    ' caller-supplied restriction is not duplicated.
                    If _Schema.ContainsColumn("ORG_ID") AndAlso
                        MyFilter.SQL().Trim(" "c, Environment.NewLine, Convert.ToChar(8)).IndexOf("ORG_ID" & "=", StringComparison.OrdinalIgnoreCase) = -1 AndAlso
                        MyFilter.SQL().Trim(" "c, Environment.NewLine, Convert.ToChar(8)).IndexOf("ORG_ID" & " =", StringComparison.OrdinalIgnoreCase) = -1 Then
                        MyFilter.Add(New FilterItem(_Schema.Column("ORG_ID"), Me.BusinessContext.OrgId))
                    End If

                    ' Same rule for ORG_UNIT_ID, using BusinessContext.OrgUnitId.
                    If _Schema.ContainsColumn("ORG_UNIT_ID") AndAlso
                        MyFilter.SQL().Trim(" "c, Environment.NewLine, Convert.ToChar(8)).IndexOf("ORG_UNIT_ID" & "=", StringComparison.OrdinalIgnoreCase) = -1 AndAlso
                        MyFilter.SQL().Trim(" "c, Environment.NewLine, Convert.ToChar(8)).IndexOf("ORG_UNIT_ID" & " =", StringComparison.OrdinalIgnoreCase) = -1 Then
                        MyFilter.Add(New FilterItem(_Schema.Column("ORG_UNIT_ID"), Me.BusinessContext.OrgUnitId))
                    End If
                End If

                ' While clearing, the cache is bypassed and the database is read with forcing on.
                If _IsClearing Then
                    rows = FetchFromDatabase(MyFilter, True)
                Else

                    If FetchFromCacheFlag Then
                        rows = FetchFromCache(MyFilter)
                        ' A cache hit, or a prefetched collection, skips the database; an empty
                        ' cache result on a collection that is not prefetched still queries.
                        If rows.Length > 0 OrElse Me.IsPrefetched Then ShouldFetchFromDatabase = False
                    End If

                    If ShouldFetchFromDatabase Then
                        ' Children of a new parent with relationship type None cannot be stored
                        ' yet, so no query is made and rows stays as the cache left it; a single
                        ' related object (MaxOccurs 1) is still looked up.
                        If ForceFromDatabase = False AndAlso ParentObject IsNot Nothing AndAlso ParentObject.IsNewObjectFlag AndAlso Relationship IsNot Nothing AndAlso Relationship.RelationshipType = RelationshipTypeEnum.None AndAlso Relationship.MaxOccurs <> 1 Then
                            'Don't call the server to check if there are children by the NEW Parent. We know they can't be saved
                        Else
                            rows = FetchFromDatabase(MyFilter, ForceFromDatabase)
                        End If
                    End If

                End If

                ' Synchronize reaches SynchronizeList here. Otherwise FillList runs only when some
                ' source produced rows, so a skipped fetch leaves the list as it was.
                If ForceFromDatabase AndAlso Append Then
                    SynchronizeList(rows)
                Else
                    If Not rows Is Nothing Then
                        FillList(rows, Append)
                    End If
                End If
                ' The collection counts as filled even when no rows came back, so later unforced
                ' Fill calls do nothing until a forced fill or a Refresh.
                _IsFilled = True
                _IsClearing = False
                _ResourcesToBeDeleted = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Key parts are matched to primary-key columns by position. With key (ORDER_NO, LINE_NO)
        ''' and parts {100}, only ORDER_NO=100 is filtered, and extra parts are ignored.
        ''' </summary>
        Public Overridable Sub Fill(UniqueKey As IObjectKey) Implements IBusinessObjectCollection.Fill
            If _Filter Is Nothing Then
                _Filter = New Filter(_Schema)
            Else
                _Filter.Reset()
            End If
            Dim PK As IPropertyInfoList = _Schema.PrimaryKey
            For KeyPartCounter As Integer = 0 To PK.Count - 1
                If KeyPartCounter < (UniqueKey.KeyParts.Length) Then
                    _Filter.Add(PK.Item(KeyPartCounter).Name, UniqueKey.KeyParts(KeyPartCounter))
                End If
            Next
            ' Fill(True) ignores context without forcing, so it queries only while the collection
            ' is unfilled and FillMode is nonzero.
            Me.Fill(True)
        End Sub

        ''' <summary>
        ''' Loads several objects in one query by joining a per-key where clause for each key with
        ''' "or" into a single raw filter item on the reset stored filter.
        ''' </summary>
        Public Overridable Sub Fill(KeyList() As IObjectKey) Implements IBusinessObjectCollection.Fill
            Dim PK As IPropertyInfoList = Nothing
            Dim TempFilter As Filter = Nothing
            Dim OrClause As StringBuilder = Nothing


            If _Filter Is Nothing Then
                _Filter = New Filter(_Schema)
            Else
                _Filter.Reset()
            End If

            OrClause = New StringBuilder()

            PK = _Schema.PrimaryKey

            For Each keyListItem As IObjectKey In KeyList

                If TempFilter Is Nothing Then

                    ' The first key creates the filter items, one per primary-key column it has a
                    ' part for.
                    TempFilter = New Filter(_Schema)
                    For KeyPartCounter As Integer = 0 To PK.Count - 1
                        If KeyPartCounter < (keyListItem.KeyParts.Length) Then
                            TempFilter.Add(PK.Item(KeyPartCounter).Name, keyListItem.KeyParts(KeyPartCounter))
                        End If
                    Next

                    ' Two keys give "(<clause for key 1>) or (<clause for key 2>)", each clause
                    ' being the filter's where text without the leading keyword.
                    OrClause.Append("(")
                    OrClause.Append(TempFilter.WhereClause(False))
                    OrClause.Append(")")

                Else
                    OrClause.Append(" or ")

                    For KeyPartCounter As Integer = 0 To PK.Count - 1
                        If KeyPartCounter < (keyListItem.KeyParts.Length) Then
                            ' Later keys reuse the same items and overwrite their values by
                            ' position, so a part that a later key lacks keeps the earlier key's
                            ' value.
                            TempFilter(KeyPartCounter).Value = keyListItem.KeyParts(KeyPartCounter)
                        End If
                    Next

                    OrClause.Append("(")
                    OrClause.Append(TempFilter.WhereClause(False))
                    OrClause.Append(")")

                End If

            Next
            _Filter.Add(New FilterItem(OrClause.ToString()))
            Me.Fill(True)


        End Sub

        ''' <summary>
        ''' Execute a SEARCH based on the values passed into the SearchObject
        ''' </summary>
        ''' <param name="SearchObject">Object containing values used to search.</param> 
        Public Overridable Sub Fill(SearchObject As SearchObject) Implements IBusinessObjectCollection.Fill

            ' With no results object, or an empty one, the collection is left untouched.
            If SearchObject.Results IsNot Nothing Then
                If SearchObject.Results.Count = 0 Then Exit Sub
                Dim ObjectKeyList As New ArrayList
                For Idx As Integer = 0 To SearchObject.Results.Count - 1
                    ObjectKeyList.Add(SearchObject.GetObjectKey(Idx))
                Next
                ' The keys, one per result row index, are copied into a typed array for the
                ' key-list Fill.
                Dim Keys() As IObjectKey = CType(ObjectKeyList.ToArray(GetType(IObjectKey)), IObjectKey())

                Me.Fill(Keys)

            End If

        End Sub

        ''' <summary>
        ''' Rebuilds keys from each source item's primary-key column values, then loads the matching
        ''' objects through the key-list Fill.
        ''' </summary>
        Public Overridable Sub Fill(SourceCollection As IBusinessObjectCollection) Implements IBusinessObjectCollection.Fill
            Dim i As Integer
            Dim IC As Integer = SourceCollection.Count
            ' With an empty source, IC - 1 is -1, giving an empty array.
            Dim KeyArray(IC - 1) As IObjectKey
            For i = 0 To IC - 1
                Dim keys As IPropertyInfoList = SourceCollection.Schema.PrimaryKey
                Dim key As ObjectKey = New ObjectKey(keys.Count)
                For j As Integer = 0 To SourceCollection.Schema.PrimaryKey.Count - 1
                    key.KeyParts(j) = SourceCollection.Item(i).SourceRow(CType(keys.Item(j), IValuePropertyInfo).ColumnName)
                Next
                KeyArray(i) = key
            Next
            Me.Fill(KeyArray)

        End Sub

#Region " Public "

        ''' <summary>
        ''' The filtered view is returned only when it exists and carries a filter; otherwise the
        ''' collection itself stands in.
        ''' </summary>
        Public ReadOnly Property FilteredCollection() As IBusinessObjectCollection Implements IBusinessObjectCollection.FilteredCollection
            Get
                If _FilteredCollection IsNot Nothing AndAlso _FilteredCollection.Filter IsNot Nothing Then
                    Return _FilteredCollection
                Else
                    Return Me
                End If
            End Get
        End Property

        Public Overridable Sub Refresh(IgnoreContext As Boolean) Implements IBusinessObjectCollection.Refresh
            ' Forces a database read with Append False, so the fetched rows go to FillList rather
            ' than SynchronizeList.
            Me.Fill(IgnoreContext, True)
        End Sub

        Public Overridable Sub Synchronize(IgnoreContext As Boolean) Implements IBusinessObjectCollection.Synchronize
            ' Synchronize = Fill(IgnoreContext, ForceFromDatabase:=True, Append:=True)
            Me.Fill(IgnoreContext, True, True)
        End Sub

        ''' <summary>
        ''' Tries to append a row to an existing BOC. If the row already exists in the
        ''' collection nothing is fetched.
        ''' </summary>
        ''' <param name="ItemKey">The Key for the entry that you are existence checking</param>
        ''' <returns>Boolean if the entry exists</returns>
        Public Overridable Function Append(ItemKey As ObjectKey) As Boolean Implements IBusinessObjectCollection.Append
            ' Existence is checked through the key's string form. A hit returns True without
            ' querying.
            Dim index As Integer = IndexOfKey(ItemKey.ToString())
            If index >= 0 Then
                Return True 'Object exists in the collection
            Else

                Dim rs As CALNENIX.Interfaces.IRequestSet = Nothing
                Dim resp As CALNENIX.Interfaces.IResultSet = Nothing
                Dim ds As DataSet = Nothing
                Dim sql As System.Text.StringBuilder = Nothing
                sql = New System.Text.StringBuilder
                ' The select and from clauses come from this collection, and the where clause
                ' comes from the key against this schema.
                sql.Append(SelectClause(Nothing))
                sql.Append(FromClause())
                sql.Append(" where ")
                sql.Append(ItemKey.GetWhereClause(Me.Schema))
                rs = New CALNENIX.DataAccess.RequestSet
                rs.Add(New CALNENIX.DataAccess.SimpleRequest(Me.Schema.TableName, sql.ToString, Nothing))
                resp = CALNENIX.[Global].App.GetData(rs)
                ds = resp.Unpack()
                ' Only the first returned row is appended. False means no row matched the key.
                If ds.Tables(0).Rows.Count > 0 Then
                    FillList(New DataRow() {ds.Tables(0).Rows(0)}, True)
                    Return True
                Else
                    Return False
                End If
            End If

        End Function

#End Region

    End Class
End Namespace
