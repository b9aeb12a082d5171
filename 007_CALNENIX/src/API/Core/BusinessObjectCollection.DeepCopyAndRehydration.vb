Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports Milerel.DataServices.Common.Interfaces.ServiceInfoDefinition
Imports CALNENIX.API.Core.Validation
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.Configuration
Imports CALNENIX.Enumerations.BusinessObjects
Imports CALNENIX.API.Core.BusinessObjectResults
Imports CALNENIX.Configuration
Imports Milerel.DataServices.Common

Namespace API.Core
Partial Public MustInherit Class BusinessObjectCollection
    Inherits BindingList(Of IBusinessObject)
    Implements IBusinessObjectCollection
    Implements ITypedList
    Implements IXmlSerializable
    Implements ISerializable

#Region " Implementations "

    ''' <summary>
    ''' List change events stay off for the whole merge, and one Reset event is raised at the end
    ''' instead of one per row.
    ''' </summary>
    Public Sub Merge(ByVal collection As BusinessObjectCollection)
        Me.RaiseListChangedEvents = False

        ' The schemas are merged first so ImportRow and LoadDataRow accept columns that exist only
        ' in the incoming table.
        MergeDataTableSchema(Me.Table, collection.Table)

        Dim child As IBusinessObject, dataRow As DataRow
        For Each BO As BusinessObject In collection
            ' Rows marked deleted are skipped entirely; they are neither imported nor used to keep
            ' a local object during the removal pass.
            If BO.SourceRow.RowState <> DataRowState.Deleted Then
                If BO.SourceRow.RowState = DataRowState.Modified Then
                    ' Modified rows are upserted before the Find so the primary key lookup below
                    ' sees the current values.
                    Me.Table.LoadDataRow(BO.SourceRow.ItemArray, LoadOption.Upsert)
                End If
                ' Find needs a primary key on Me.Table; Nothing means no local row has this key
                ' yet.
                dataRow = Me.Table.Rows.Find(BO.GetPrimaryKeyValues(BO.SourceRow))
                If (BO.SourceRow.RowState = DataRowState.Unchanged _
                Or BO.IsNewObjectFlag) AndAlso dataRow Is Nothing Then
                    'Add it to our row and create the new BO and add to our collection..
                    Me.Table.ImportRow(BO.SourceRow)
                    child = BaseCreateNew(Me, Me.Table.Rows(Me.Table.Rows.Count - 1))
                    ' The incoming object records the hash code of the new local object, which
                    ' ties the two together for the removal pass below.
                    BO.ClonedObjectHashCode = child.GetHashCode()
                    Me.Add(child)
                End If
                If BO.SourceRow.RowState = DataRowState.Unchanged _
                AndAlso dataRow IsNot Nothing Then
                    'If the data row already existed then do 
                    'an overwrite Load.                    
                    Me.Table.LoadDataRow(BO.SourceRow.ItemArray, LoadOption.OverwriteChanges)
                End If
                If BO.SourceRow.RowState = DataRowState.Added _
                AndAlso dataRow IsNot Nothing Then
                    Me.Table.LoadDataRow(BO.SourceRow.ItemArray, LoadOption.Upsert)
                End If
                ' Every kept incoming object must have a local object with the same UniqueKey by
                ' now; IndexOfKey returning -1 would make Item throw.
                DirectCast(Me.Item(Me.IndexOfKey(BO.UniqueKey)), BusinessObject).Merge(BO)
            End If
        Next
        ' Removed objects are only detected when the incoming collection belongs to a parent
        ' object.
        If collection.ParentObject IsNot Nothing Then
            ' Removal works on a snapshot copy of Me so that Me.Remove at the end does not change
            ' a list while it is being enumerated.
            Dim copyCol As New ArrayList
            For Each BO As BusinessObject In Me
                copyCol.Add(BO)
            Next
            'Filter out objects that exist in the collection.  anything left is
            'a removed object.  Remove it.
            For Each BO As BusinessObject In collection
                'Don't remove any items flagged for deletion
                If BO.SourceRow.RowState <> DataRowState.Deleted Then
                    ' Removing from copyCol inside this For Each is only valid because Exit For
                    ' follows at once; the enumerator is never advanced after the change.
                    For Each filterBO As BusinessObject In copyCol
                        'Compare serverside object against clients clonedobjecthashcode.
                        'This ties clientside object to the serverside object
                        If filterBO.GetHashCode = BO.ClonedObjectHashCode Then
                            copyCol.Remove(filterBO)
                            Exit For
                        End If
                    Next
                End If
            Next
            ' Whatever is still in copyCol matched no kept incoming object by
            ' ClonedObjectHashCode, so it is treated as removed on the other side and dropped
            ' here.
            For Each filterBO As BusinessObject In copyCol
                Me.Remove(filterBO)
            Next
        End If
        Me.RaiseListChangedEvents = True
        Me.RaiseListChanged()
    End Sub

    ''' <summary>
    ''' Deep copy a collection. Deep copy ensures referential and structural integrity.
    ''' </summary>
    ''' <returns>Cloned collection</returns>
    Public Function DeepCopy() As IBusinessObjectCollection Implements IBusinessObjectCollection.DeepCopy
        DeepCopy = DeepCopy(Nothing, 0)
    End Function

    ''' <summary>
    ''' Deep copy a collection and its children objects
    ''' </summary>
    ''' <param name="CloneParentObject">If the cloned object has a parent collection then the cloned parent object is passed here. 
    ''' If the cloned object is the ultimate parent in clonied hiearchy then nothing is passed.</param>
    ''' <remarks>Cloned Collection</remarks>
    Public Function DeepCopy(ByVal CloneParentObject As IBusinessObject) As IBusinessObjectCollection Implements IBusinessObjectCollection.DeepCopy
        DeepCopy = DeepCopy(CloneParentObject, 0)
    End Function

    ''' <summary>
    ''' Deep copy a collection and its children objects
    ''' </summary>
    ''' <param name="CloneParentObject">If the cloned object has a parent collection then the cloned parent object is passed here. 
    ''' If the cloned object is the ultimate parent in clonied hiearchy then nothing is passed.</param>
    ''' <remarks>Cloned Collection</remarks>
    Public Function DeepCopy(ByVal CloneParentObject As IBusinessObject, ByVal TopLevelObjectHashCode As Integer) As IBusinessObjectCollection Implements IBusinessObjectCollection.DeepCopy
        Dim objectCollection As BusinessObjectCollection = [Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, Me.GetType, Me.Name, CloneParentObject)
        'Ensure we get clone of our dataset or the created field that is defined in the schema but not
        'in the database.
        MergeDataTableSchema(objectCollection.Table, Me.Table)
        'Manual copy of all the properties on collection.
        'This is done versus a direct copy from memory.  
        'Since Collection inherits from System.ComponentModel.BindingList and many other classes.
        'We need to copy and set appropriate fields..other wise we have pointers back to the original
        Dim properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me.GetType)
        For Each prop As PropertyDescriptor In properties
            If BusinessObject.ValueCopyRequired(prop) Then
                Dim value As Object = prop.GetValue(Me)
                prop.SetValue(objectCollection, value)
            End If
        Next
        objectCollection.RaiseListChangedEvents = False
        Dim newBO As IBusinessObject
        Dim isNew As Boolean
        For Each BO As BusinessObject In Me
            ' A TopLevelObjectHashCode of zero copies every object; any other value copies only
            ' the object whose hash code equals it.
            If TopLevelObjectHashCode = 0 OrElse BO.GetHashCode = TopLevelObjectHashCode Then
                ' Objects still in the Adding state are never copied.
                If BO.ObjectState <> BusinessObjectState.Adding Then
                    newBO = BO.DeepCopy(objectCollection)
                    ' The new flag is cleared only while Add runs and restored afterwards, so the
                    ' copy keeps the flag of its source object.
                    isNew = newBO.IsNewObjectFlag
                    newBO.IsNewObjectFlag = False
                    'In order to persist real objects we need a way to tie this new bo to the actual bo.  
                    'This might be a terrible way..but right now this clonedhashcode is introduced.
                    'We will use it to compare equality on persistance into DB.
                    newBO.ClonedObjectHashCode = BO.GetHashCode
                    'Add not AddNew so that childBO.IsNew and ObjectState is properly set.
                    objectCollection.Add(newBO)
                    newBO.IsNewObjectFlag = isNew
                End If
            End If
        Next
        ' Events are turned back on without raising a Reset; binders of the new collection are not
        ' notified of the bulk add.
        objectCollection.RaiseListChangedEvents = True
        ' Subclasses copy their own extra state here, after all objects are in place.
        SetCustomProperties(objectCollection)
        Return objectCollection
    End Function

    Protected Overridable Sub SetCustomProperties(ByVal newCollection As IBusinessObjectCollection)

    End Sub

    Public Function GetSchema() As Xml.Schema.XmlSchema Implements Xml.Serialization.IXmlSerializable.GetSchema
        Return Nothing
    End Function

    Public Sub ReadXml(ByVal reader As Xml.XmlReader) Implements Xml.Serialization.IXmlSerializable.ReadXml
        ' A context is created only when none exists, so a nested call reuses the outer one, and
        ' only the call that created it cleans it up.
        Dim generatedContext As Boolean = SerializationContextManager.SerializationContext Is Nothing
        Try
            'Create defaults for the serialization to XML
            If generatedContext Then
                SerializationContextManager.InitializeSerializationContext(XmlSerializationPropertyTypes.PrimaryKeys Or XmlSerializationPropertyTypes.Data, Me.GetType, False)
            End If
            SerializationContextManager.SerializationContext.DeserializeBusinessObjectCollection(Me, reader)
        Finally
            ' Errors from cleanup are swallowed so they cannot replace an exception thrown by the
            ' read itself.
            Try
                If generatedContext Then
                    SerializationContextManager.CleanUpSerializationContext()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Sub

    Public Sub WriteXml(ByVal writer As Xml.XmlWriter) Implements Xml.Serialization.IXmlSerializable.WriteXml
        Dim generatedContext As Boolean = SerializationContextManager.SerializationContext Is Nothing
        Try
            'Create defaults for the serialization to XML
            If generatedContext Then
                SerializationContextManager.InitializeSerializationContext(XmlSerializationPropertyTypes.PrimaryKeys Or XmlSerializationPropertyTypes.Data, Me.GetType, False)
            End If
            SerializationContextManager.SerializationContext.SerializeBusinessObjectCollection(Me, writer)
        Finally
            Try
                If generatedContext Then
                    SerializationContextManager.CleanUpSerializationContext()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Sort the value properties of a schema by their sequence number
    ''' </summary>
    ''' <param name="inputSchema">The schema whose properties are sorted</param>
    ''' <returns>Property names keyed by sequence number</returns>
    Private Function SortPropertiesBySequence(ByVal inputSchema As ISchema) As Collections.SortedList
        Dim sortedList As New Collections.SortedList
        For Each PI As IPropertyInfo In inputSchema
            If PI.IsValueType Then
                Dim VPI As IValuePropertyInfo
                VPI = CType(PI, IValuePropertyInfo)
                ' Sequence numbers from 1 to 1023 are used as keys as they are; any other number
                ' is shifted by the current count, e.g. an unset sequence (read as 1024) with 5
                ' entries already listed gets key 1029. A key already taken, e.g. by two properties
                ' of one number, moves up to the next free one. Keys must stay distinct because
                ' SortedList.Add throws on a duplicate.
                If VPI.PropertySequenceNumber > 0 AndAlso VPI.PropertySequenceNumber < 1024 Then
                    sortedList.Add(NextFreeSequenceKey(sortedList, VPI.PropertySequenceNumber), VPI.Name)
                Else
                    sortedList.Add(NextFreeSequenceKey(sortedList, VPI.PropertySequenceNumber + sortedList.Count), VPI.Name)
                End If
            End If
        Next
        Return sortedList
    End Function

    Private Shared Function NextFreeSequenceKey(ByVal list As Collections.SortedList, ByVal key As Integer) As Integer
        While list.ContainsKey(key)
            key += 1
        End While
        Return key
    End Function

    ''' <summary>
    ''' Capture the original query response from the server and reapply to local collection
    ''' </summary>
    ''' <param name="originalBOC">The collection holding the original responses</param>
    Public Sub RehydrateValidationIssues(originalBOC As IBusinessObjectCollection) Implements IBusinessObjectCollection.RehydrateValidationIssues
        ' Validate runs first so ValidationIssues reflects the current data before responses are
        ' matched to it.
        Validate()

        For Each lIssue As IIssue In ValidationIssues
            FindCorrespondingValidationIssue(originalBOC, lIssue)
        Next
    End Sub

    ''' <summary>
    ''' Compare the values of the current issue and the returned issue.
    ''' If the same keep eval'ing, if not we found a match.
    ''' </summary>
    ''' <param name="originalBOC">The collection holding the original responses</param>
    ''' <param name="localIssue">Issue currently in the issues collection</param>
    Private Sub FindCorrespondingValidationIssue(originalBOC As IBusinessObjectCollection, localIssue As IIssue)
        Dim lissueResponse As IssueResponse
        ' Issues are matched by key and then by response Value; the first equal value is selected.
        ' When no value matches, the current selection is left as it is.
        For Each rkey As String In originalBOC.ValidationIssueResponses.Keys

            If localIssue.Key = rkey Then
                lissueResponse = originalBOC.ValidationIssueResponses(rkey)

                For Each response As IssueResponse In localIssue.Responses
                    If response.Value = lissueResponse.Value Then
                        localIssue.Responses.SelectedResponse = response
                        Return
                    End If
                Next

            End If
        Next
    End Sub

    ''' <summary>
    ''' Compare the values of the local issue and the issues returned from the validation server
    ''' </summary>
    ''' <param name="currentLocalIssue">Issue currently in the issues collection</param>
    ''' <param name="receivedIssueKey">Issue just returned from the server</param>
    Private Function ValidationIssuesMatch(currentLocalIssue As IIssue, receivedIssueKey As String) As Boolean

        Return currentLocalIssue.Key = receivedIssueKey
    End Function
    Private Function IsUpdatableProperty(ByVal PI As IPropertyInfo) As Boolean
        ' Audit columns are compared in upper case, so their spelling in the schema does not
        ' matter.
        Dim ignoredpiList() As String = {"ADDDATE", "ADDOPER", "MODDATE", "MODOPER"}
        ' Primary key columns, columns read-only on update and properties without a column are
        ' never copied during an update.
        If PI.IsValueType _
              AndAlso Not Me.Schema.PrimaryKey.ContainsColumn(PI.Name) _
              AndAlso Not PI.IsReadOnly.OnUpdate _
              AndAlso Not String.IsNullOrEmpty(CType(PI, IValuePropertyInfo).ColumnName) _
              AndAlso Array.IndexOf(ignoredpiList, CType(PI, IValuePropertyInfo).ColumnName.ToUpper()) = -1 Then
            Return True
        End If
        Return False

    End Function

    Public Function HasAValue(ByVal businessObject As IBusinessObject, ByVal propertyInfo As IValuePropertyInfo, ByVal isUpdate As Boolean) As Boolean
        'If the object has a value or a default pending, do not add the property to the object so the defaults are evaluated.
        If businessObject.PropertiesToDefault.Contains(propertyInfo.Name) Then Return True

        Dim value As Object
        value = businessObject.SourceRow(propertyInfo.ColumnName)
        ' Null and DBNull count as no value for both inserts and updates.
        If value Is Nothing OrElse value Is DBNull.Value Then Return False

        'If this is an update, we want to send everything, even if it was set to 
        'an empty value. Otherwise set the value only if not an "empty value".
        If Not isUpdate Then
            'Evaluate property type
            Select Case propertyInfo.Type.ToString
                Case "System.Int32", "System.Int64", "System.Decimal"
                    Dim decValue As Decimal
                    decValue = CType(value, Decimal)
                    ' On insert, a numeric zero counts as empty unless the property's TypeRef is
                    ' SUB_SEQUENCE, where zero is still sent.
                    If Me.Schema.Item(propertyInfo.Name).TypeRef = "SUB_SEQUENCE" Then
                        Return True
                    Else
                        Return decValue <> 0
                    End If
                ' Booleans always count as a value, so False is sent on insert as well.
                Case "System.Boolean"
                    Return True
                Case "System.DateTime"
                    Dim dateValue As DateTime
                    dateValue = CType(value, DateTime)
                    ' DateTime.MinValue is treated as an unset date.
                    Return dateValue <> DateTime.MinValue
                Case "System.String"
                    Return Not String.IsNullOrEmpty(CType(value, String))
            End Select

        End If

        ' Types not listed above, and every non-null value on update, count as having a value.
        Return True
    End Function

    ''' <summary>
    ''' Import the items that were added into the a new collection locally
    ''' </summary>
    ''' <param name="originalBOC">The BOC to compare to the local BOC</param>
    Public Sub ImportItemsForAdding(originalBOC As IBusinessObjectCollection) Implements IBusinessObjectCollection.ImportItemsForAdding
        'Use a filtered column list, by sequence number, that represents what will be added locally
        'from the request.

        'Iterate the items from the remote collection and find the items (by key) locally that we want to match

        Dim newBO As IBusinessObject
        For Each remoteBO As IBusinessObject In originalBOC
            ' Properties are set in order of their sequence number, so a setter that depends on an
            ' earlier property sees it already set.
            Dim sortedPL As Collections.SortedList = SortPropertiesBySequence(Schema)
            newBO = AddNew()
            ' The new local object takes the remote Guid, which ties it back to the request.
            newBO.Guid = remoteBO.Guid
            'Iterate each property of the remote object and update the local item with the same values

            For i As Integer = 0 To sortedPL.Count - 1
                Dim PI As IPropertyInfo = Me.Schema(CType(sortedPL.GetValueList(i), String))

                If (PI.IsValueType AndAlso PI.PropertyType = Enumerations.PropertyTypeEnum.ValueType) _
                    Or PI.PropertyType = Enumerations.PropertyTypeEnum.ValueList _
                    Then
                    'Only persist properties for add on properties flagged as "updatable"
                    If Not PI.IsReadOnly.OnInsert Then
                        Dim VPI As IValuePropertyInfo
                        VPI = CType(PI, IValuePropertyInfo)
                        'this is adding new row, therefore it should not include the primary key(s); the "is auto Numbered
                        If Not VPI.IsAutoNumbered AndAlso Not String.IsNullOrEmpty(VPI.ColumnName) Then
                            If HasAValue(remoteBO, VPI, False) Then

                                ' Values are copied without flagging them as changed.
                                newBO.SetPropertyValue(DirectCast(PI, PropertyInfo), remoteBO.GetPropertyValue(PI.Name), ValuePropogationFlags.DoNotFlagAsChanged)

                            End If
                        End If

                    End If
                End If
            Next
            ' Pending defaults are inserted ahead of any already on the object so they are still
            ' evaluated on save.
            If remoteBO.PropertiesToDefault.Count > 0 Then
                newBO.PropertiesToDefault.InsertRange(0, remoteBO.PropertiesToDefault)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Import updated items from a rehydration request
    ''' </summary>
    ''' <param name="originalBOC">The rehydration request</param>
    ''' <remarks>This is performed client-side only, after the rehydration request has completed remotely</remarks>
    Public Sub ImportItemsForUpdating(originalBOC As IBusinessObjectCollection) Implements IBusinessObjectCollection.ImportItemsForUpdating
        '1. Gather the primary keys for the objects to be updated as indicated in the request.

        Dim lstObjectKeys As New List(Of IObjectKey)

        For Each BO As BusinessObject In originalBOC
            lstObjectKeys.Add(New ObjectKey(Me.Schema, BO.SourceRow))
        Next

        ' Only the objects named by the request keys are loaded, so FindObject below can resolve
        ' each of them.
        Me.Fill(lstObjectKeys.ToArray)

        '3. Iterate changes in the remote collection. 
        '   For each item, find the BO in the list that matches the primary key for the item in the remote collection
        '   and update accordingly.

        For Each remoteBO As IBusinessObject In originalBOC
            Dim sourceObjectDictionary As New System.Collections.Specialized.ListDictionary
            For Each PKIPI As IValuePropertyInfo In Me.Schema.PrimaryKey
                sourceObjectDictionary(PKIPI.Name) = remoteBO.GetPropertyValue(PKIPI.Name)
            Next
            Dim localBO As IBusinessObject
            localBO = FindObject(sourceObjectDictionary)
            ' A request key with no matching local object stops the whole import with
            ' BusinessObjectNotFoundException.
            If localBO Is Nothing Then Throw New BusinessObjectNotFoundException(sourceObjectDictionary)
            localBO.Guid = remoteBO.Guid

            Dim sortedPL As Collections.SortedList = SortPropertiesBySequence(Me.Schema)

            For i As Integer = 0 To sortedPL.Count - 1
                Dim PI As IPropertyInfo = Me.Schema(CType(sortedPL.GetValueList(i), String))
                If IsUpdatableProperty(PI) Then
                    Dim VPI As IValuePropertyInfo
                    VPI = CType(PI, IValuePropertyInfo)
                    Dim compare As New CaseInsensitiveComparer
                    Dim remoteValue As Object = remoteBO.GetPropertyValue(PI.Name)
                    ' With isUpdate True, empty strings and zeros are still copied; only null or
                    ' DBNull remote values are skipped.
                    If HasAValue(remoteBO, VPI, True) Then  'There is a value flag for the remote
                        ' The comparison ignores case, so a string that differs only in case is
                        ' not written.
                        If compare.Compare(remoteValue, localBO.GetPropertyValue(PI.Name)) <> 0 Then
                            localBO.SetPropertyValue(DirectCast(PI, PropertyInfo), remoteValue, ValuePropogationFlags.DoNotFlagAsChanged)
                        End If
                    End If
                End If
            Next
            If remoteBO.PropertiesToDefault.Count > 0 Then
                localBO.PropertiesToDefault.InsertRange(0, remoteBO.PropertiesToDefault)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Rehydrate items that were removed from the original collection
    ''' </summary>
    ''' <param name="originalBOC">The rehydration request</param>
    Public Sub ImportItemsForDeletion(originalBOC As IBusinessObjectCollection) Implements IBusinessObjectCollection.ImportItemsForDeletion
        '1. Gather the primary keys for the objects to be removed as indicated in the request.
        '2. Discard all items in the local collection in preparation for rehydration
        '3. Iterate changes in the remote collection. 
        '   For each item, find the BO in the list that matches the primary key for the item in the remote collection.

        Dim lstObjectKeys As New List(Of IObjectKey)
        For Each BO As BusinessObject In originalBOC
            lstObjectKeys.Add(New ObjectKey(Me.Schema, BO.SourceRow))
        Next

        ' The targets are loaded first and then removed, so Save deletes exactly the objects named
        ' in the request.
        Me.Fill(lstObjectKeys.ToArray)
        Me.RemoveAll()

        Dim localBO As IBusinessObject
        For Each remoteBO As IBusinessObject In originalBOC
            '3. Iterate changes in the remote collection. 
            Dim sourceObjectDictionary As New System.Collections.Specialized.ListDictionary
            For Each PKIPI As IValuePropertyInfo In Me.Schema.PrimaryKey
                sourceObjectDictionary(PKIPI.Name) = remoteBO.GetPropertyValue(PKIPI.Name)
            Next
            ' Each remote key must still resolve after RemoveAll, otherwise
            ' BusinessObjectNotFoundException is thrown; the match only takes the remote Guid.
            localBO = FindObject(sourceObjectDictionary)
            If localBO Is Nothing Then Throw New BusinessObjectNotFoundException(sourceObjectDictionary)
            localBO.Guid = remoteBO.Guid
        Next
    End Sub

    ''' <summary>
    ''' Persist the changes that were made during a rehydration request
    ''' </summary>
    ''' <param name="originalBOC">The original request</param>
    ''' <param name="operationType">The type of rehydration operation to set local collection values for</param>
    ''' <returns>True if the save was successful, false otherwise</returns>
    Public Function Commit(originalBOC As IBusinessObjectCollection, operationType As RehydrationOperationType) As Boolean Implements IBusinessObjectCollection.Commit
        Select Case operationType
            Case RehydrationOperationType.Add
                ImportItemsForAdding(originalBOC)
            Case RehydrationOperationType.Change
                ImportItemsForUpdating(originalBOC)
            Case RehydrationOperationType.Remove
                ImportItemsForDeletion(originalBOC)
            Case Else
                ' An unknown operation throws before anything is imported or saved.
                Throw New NotSupportedException
        End Select

        ' The result of Save is returned as the outcome of the whole commit.
        Return Me.Save()
    End Function


#End Region

#Region "Variables"

    Protected _IsReadOnlyCollection As Boolean
    Protected _IsPrefetched As Boolean
    Protected _BusinessContext As BusinessContext
    Protected _IsOnFillCompleteRequired As Boolean?

#End Region

#Region " Properties "

    Private _ValidationIssuesResponses As System.Collections.Generic.IDictionary(Of System.String, IssueResponse)

    Public ReadOnly Property ValidationIssueResponses As System.Collections.Generic.IDictionary(Of System.String, IssueResponse) Implements IBusinessObjectCollection.ValidationIssueResponses
        Get
            ' Created on first access, so callers never get Nothing.
            If _ValidationIssuesResponses Is Nothing Then

                _ValidationIssuesResponses = New System.Collections.Generic.Dictionary(Of System.String, IssueResponse)
            End If
            Return _ValidationIssuesResponses

        End Get
    End Property

#End Region

#Region " Events "

    Public Overloads Sub RaiseListChanged(ByVal index As Integer) Implements IBusinessObjectCollection.RaiseListChanged
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, index))
    End Sub

    Public Overloads Sub RaiseListChanged() Implements IBusinessObjectCollection.RaiseListChanged
        ' Reset with index -1 tells bound controls to reread the whole list.
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

#End Region

#Region " Public Methods "


    Public Overloads Sub Remove(ByVal Item As IBusinessObject) Implements IBusinessObjectCollection.Remove
        MyBase.Remove(Item)
    End Sub

    Public Overloads Sub RemoveAt(ByVal Index As Integer) Implements IBusinessObjectCollection.RemoveAt
        MyBase.RemoveAt(Index)
    End Sub

    Public Overloads Sub ClearAll() Implements IBusinessObjectCollection.ClearAll
        Me.Clear()
    End Sub

    Public Overloads ReadOnly Property Count() As Integer Implements IBusinessObjectCollection.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    Protected Overridable Overloads Sub OnInsertComplete( _
         ByVal index As Integer, _
         ByVal value As Object)
        OnInsertComplete(DirectCast(value, IBusinessObject))
    End Sub

    Protected Overridable Overloads Sub OnRemove( _
         ByVal index As Integer, _
         ByVal value As Object)
        OnRemove(DirectCast(value, IBusinessObject))
    End Sub

#End Region

#Region " Shared Methods "

    Public Overloads Function GetCollectionReadOnly(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection Implements IBusinessObjectCollection.GetCollectionReadOnly
        Dim oCollection As IBusinessObjectCollection = [Global].GetCollectionReadOnly(BusinessContext.OrgId, BusinessContext.OrgUnitId, [Namespace], TypeName)
        ' The read-only lookup may return Nothing, and then no alias is copied; the other
        ' overloads set the alias unconditionally.
        If oCollection IsNot Nothing Then
            'new object, copy it from current object.
            oCollection.AddModOperatorAlias = Me.AddModOperatorAlias
        End If
        Return oCollection
    End Function

    Public Overloads Function GetCollection(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection Implements IBusinessObjectCollection.GetCollection
        Dim oCollection As IBusinessObjectCollection = [Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, [Namespace], TypeName)
        oCollection.AddModOperatorAlias = Me.AddModOperatorAlias
        Return oCollection
    End Function

    Public Overloads Function GetCollection(ByVal oType As System.Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection Implements IBusinessObjectCollection.GetCollection
        Dim oCollection As IBusinessObjectCollection = [Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, oType, Name, ParentObject)
        oCollection.AddModOperatorAlias = Me.AddModOperatorAlias
        Return oCollection
    End Function

#End Region

#Region "ITypedList Members"

    Public Overridable Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        _Serializing = True
        ' These key names are what deserialization reads back, so renaming one breaks data
        ' serialized earlier.
        info.AddValue("THE_DS", _Dataset, GetType(DataSet))
        info.AddValue("THE_BC", _BusinessContext, GetType(BusinessContext))
        info.AddValue("THE_VI", _ValidationIssues, GetType(IIssuesCollection))
        info.AddValue("THE_OCR", ObjectChildrenRelationships, GetType(List(Of String)))
        info.AddValue("THE_OCU", ObjectChildrenUniqueIDs, GetType(List(Of String)))
        info.AddValue("THE_CN", Me.Name, GetType(String))
        info.AddValue("THE_WUID", AddModOperatorAlias, GetType(String))
        _Serializing = False
    End Sub

    Protected Shadows _WebUserId As String

    Public Property AddModOperatorAlias As String Implements IBusinessObjectCollection.AddModOperatorAlias
        Get
            ' Collections under a parent take the alias of the root object's container, so one
            ' alias applies to the whole object tree.
            If Me.ParentObject IsNot Nothing Then
                If Me.ParentObject.RootObject.Container IsNot Nothing Then Return Me.ParentObject.RootObject.Container.AddModOperatorAlias
            End If
            If Not String.IsNullOrEmpty(Me._WebUserId) Then
                Return _WebUserId
            Else
                ' With no stored alias, the current application user is used.
                Return [Global].App.Context.UserId
            End If
        End Get
        Set(ByVal value As String)
            Dim applySetting = CStr(CALNENIX.Configuration.Settings.GetValue("UserInterface.EnableAddModOperatorAlias", SettingsPropertyTypeEnum.Client))
            ' The setter does nothing unless the client setting is "true" in any case and the
            ' value is not empty.
            If Not String.IsNullOrEmpty(applySetting) AndAlso applySetting.ToString.ToLower = "true" AndAlso Not String.IsNullOrEmpty(value) Then
                ' Child collections store the alias on the root container rather than on
                ' themselves.
                If Me.ParentObject IsNot Nothing AndAlso Me.ParentObject.RootObject.Container IsNot Nothing Then
                    Me.ParentObject.RootObject.Container.AddModOperatorAlias = value
                Else
                    ' A value equal to the current user, ignoring case, is not stored, and any
                    ' earlier alias is kept.
                    If Not CALNENIX.Common.Utilities.StringsEqual(value.ToLower, [Global].App.Context.UserId.ToLower) Then
                        ' The prefix is added only once, even when the value already carries it.
                        If value.StartsWith(C_WEBUSER_PREFIX) Then
                            Me._WebUserId = value
                        Else
                            Me._WebUserId = C_WEBUSER_PREFIX & value
                        End If
                        'AddModOperator has a max of 20
                        If Me._WebUserId.Length > 20 Then
                            ' The stored alias, prefix included, is cut to 20 characters; a
                            ' 25-character result loses its last 5.
                            Me._WebUserId = Me._WebUserId.Substring(0, 20)
                        End If
                    End If
                End If
            End If
        End Set
    End Property

#End Region

#Region " Properties "

    Public Property IsOnFillCompleteRequired As Boolean Implements IBusinessObjectCollection.IsOnFillCompleteRequired
        Get
            ' Computed once and cached; the setter overrides the cached value.
            If Not _IsOnFillCompleteRequired.HasValue Then
                If Me.Relationship Is Nothing Then
                    ' A collection with no relationship fills its children unless it is read-only.
                    _IsOnFillCompleteRequired = Not Me.IsReadOnlyCollection
                    'If the relationship is to a subsequence root object then suppress the data..should be retrieved with the query.
                ElseIf Me.Relationship.RelationshipType = RelationshipTypeEnum.SubSequence Then
                    _IsOnFillCompleteRequired = False
                Else
                    _IsOnFillCompleteRequired = True
                    Dim parentOb As IBusinessObject = ParentObject
                    ' The walk goes up through parent containers. It stops at the first container
                    ' with no relationship, no parent, or whose parent has the same Guid, and
                    ' takes that container's read-only flag. A subsequence relationship anywhere
                    ' on the way turns the fill off.
                    While parentOb IsNot Nothing

                        ' An object with no container ends the walk and leaves the value True.
                        If parentOb.Container Is Nothing Then Exit While
                        If parentOb.Container.Relationship Is Nothing _
                        OrElse parentOb.Container.ParentObject Is Nothing _
                        OrElse parentOb.Guid = parentOb.Container.ParentObject.Guid Then
                            'CRUD operation doesn't want to fetch records because the parent object relationships
                            'don't want to cascade grab records.
                            _IsOnFillCompleteRequired = Not parentOb.Container.IsReadOnlyCollection
                            Exit While
                        ElseIf parentOb.Container.Relationship.RelationshipType = RelationshipTypeEnum.SubSequence Then
                            _IsOnFillCompleteRequired = False
                            Exit While
                        End If
                        parentOb = parentOb.Container.ParentObject
                    End While
                End If
            End If
            Return _IsOnFillCompleteRequired
        End Get
        Set(ByVal value As Boolean)
            _IsOnFillCompleteRequired = value
        End Set
    End Property

    Public ReadOnly Property IsReadOnlyCollection() As Boolean Implements IBusinessObjectCollection.IsReadOnlyCollection
        Get
            Return _IsReadOnlyCollection
        End Get
    End Property

    Public Property IsPrefetched() As Boolean Implements IBusinessObjectCollection.IsPrefetched
        Get
            Return _IsPrefetched
        End Get
        Set(ByVal Value As Boolean)
            _IsPrefetched = Value
        End Set
    End Property

    Public Sub SetCollectionReadOnly() Implements IBusinessObjectCollection.SetCollectionReadOnly
        ' No member shown here clears this flag again.
        _IsReadOnlyCollection = True
    End Sub

    Public Sub PrefetchData(ByVal oFilter As Filter) Implements IBusinessObjectCollection.PrefetchData
        PrefetchData(oFilter, Nothing)
    End Sub

    Public Sub PrefetchData(ByVal oFilter As Filter, ByVal oQueryRequestCollection As CALNENIX.SqlObjects.QueryRequestCollection) Implements IBusinessObjectCollection.PrefetchData
        ' Without a supplied request collection a new one is used, so the prefetch requests run as
        ' a batch of their own.
        If oQueryRequestCollection Is Nothing Then
            oQueryRequestCollection = New CALNENIX.SqlObjects.QueryRequestCollection()
        End If

        AppendPrefetchBatchRequests(oQueryRequestCollection, oFilter)

        ' Nothing is executed, and fill control is left as it is, when no prefetch requests were
        ' added.
        If oQueryRequestCollection.Count > 0 Then
            Dim oQueryResultCollection As CALNENIX.SqlObjects.QueryResultCollection = [Global].App.GetDataBatchExecution(oQueryRequestCollection)

            For Each oQueryResult As CALNENIX.SqlObjects.IQueryResult In oQueryResultCollection
                ' Missing or failed results are skipped without an error; only successful datasets
                ' reach the cache.
                If oQueryResult IsNot Nothing AndAlso oQueryResult.Success Then
                    CopyPrefetchedBatchDataToCache(oQueryResult.DataSet)
                End If
            Next

            ClearFillControl()
        End If

    End Sub

#End Region
End Class
End Namespace
