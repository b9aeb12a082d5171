Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.IO

Namespace API.Core

    ''' <summary>
    ''' BusinessObjectCollection serves as the base class for all the CALNENIX collections.
    ''' </summary>
    Partial Public MustInherit Class BusinessObjectCollection
        Inherits BindingList(Of IBusinessObject)
        Implements IBusinessObjectCollection, ITypedList, IXmlSerializable, ISerializable

#Region " Interface Members "

        ''' <summary>
        ''' Validate each item in the collection
        ''' </summary>
        ''' <returns>A boolean value indicating whether the collection is valid</returns>
        Protected Overridable Function Validate() As Boolean
            ' The snapshot keeps enumeration valid if an item's Validate adds or removes items
            ' from this collection.
            Dim iDirtyObjects As New System.Collections.Generic.List(Of IBusinessObject)(Items)
            For Each oObject As IBusinessObject In iDirtyObjects
                ' Only dirty items are revalidated. Clean items keep the issues they already have.
                If oObject.IsDirty Then
                    oObject.Validate()
                End If
            Next
            ' Any exception from IsValid counts as invalid rather than propagating.
            Try
                Return Me.IsValid
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Function IBusinessObjectCollection_Validate() As Boolean Implements IBusinessObjectCollection.Validate
            Return Validate()
        End Function

        ''' <summary>
        ''' Resets the collection, or a single item identified by its key
        ''' </summary>
        Public Sub ResetCollection(Optional ByVal KeyToReset As ObjectKey = Nothing) Implements IBusinessObjectCollection.ResetCollection

            ' Deletes cached before the reset are discarded, so a later Save does not send them.
            If Me._DeletedObjectTable IsNot Nothing Then
                Me._DeletedObjectTable.Clear()
            End If
            
            If Me._PendingCommands IsNot Nothing Then
                Me._PendingCommands.Clear()
            End If

            Dim iKeyProperties As IPropertyInfoList
            Dim oObject As BusinessObject
            Dim bResetFilter As Boolean

            If KeyToReset IsNot Nothing Then
                'Save off the selected object's key and call filter
                iKeyProperties = Me.Schema.PrimaryKey

                Me.Filter.Reset()

                'Reset the filter from the primary key values
                For i As Integer = 0 To iKeyProperties.Count - 1
                    ' Only as many filter entries are added as the key has parts. Primary key
                    ' columns beyond that are left unfiltered.
                    If i < KeyToReset.KeyParts.Length Then
                        Me.Filter.Add(iKeyProperties(i).Name, KeyToReset.KeyParts(i))
                    End If
                Next

                bResetFilter = True
                ' IndexOfKey compares the UniqueKey property against KeyToReset.ToString() without
                ' regard to case. A key that matches no item gives index -1, and the item reset
                ' is skipped.
                Dim iIndex As Integer = IndexOfKey(KeyToReset.ToString())
                If iIndex >= 0 Then
                    oObject = Me(iIndex)
                End If

                'Reset the selected object
                If oObject IsNot Nothing Then
                    oObject.CancelEdit()
                    oObject.ResetItem()
                End If

            Else

                'Reset all the items of this collection
                For Each oObject In Items
                    If oObject.SourceRow.RowState <> DataRowState.Deleted Then
                        oObject.ResetItem()
                    End If
                Next
                Me.ValidationIssueResponses.Clear()
                'Clear all issues for the collection. We do not invalidate the parent here
                Me.ValidationIssues.RemoveAll()

            End If

            'Refresh the databinding
            Me.RaiseListChangedEvents = False

            Me.Refresh(_IgnoreContext)

            Me.RaiseListChangedEvents = True

            RaiseEvent AfterCollectionReset()

            ' A full reset of a child collection has already cleared its issues above. This branch
            ' covers keyed resets and collections without a parent.
            If bResetFilter OrElse Me.ParentObject Is Nothing Then
                'Trigger the listchanged event for the entity
                Me.ValidationIssueResponses.Clear()
                Me.ValidationIssues.RemoveAll()
                RaiseListChanged()
            End If
        End Sub

        ''' <summary>
        ''' Triggers the AfterSaveEvent
        ''' </summary>
        ''' <param name="Saved">Boolean value indicating the success or failure of a save</param>
        ''' <remarks>
        ''' If the deleted object table has been populated, clear it. Synchronize the collection
        ''' if RequiresFillAfterSave is set to True
        ''' </remarks>
        Protected Friend Sub TriggerAfterSaveEvent(ByVal Saved As Boolean) Implements IBusinessObjectCollection.TriggerAfterSaveEvent
            ' Cleared before Synchronize so the refill is not followed by stale deletes.
            If Me._DeletedObjectTable IsNot Nothing Then
                Me._DeletedObjectTable.Clear()
            End If

            If Me._PendingCommands IsNot Nothing Then
                Me._PendingCommands.Clear()
            End If

            'If the object requires a fill after save
            If Me.RequiresFillAfterSave Then
                Me.Synchronize(_IgnoreContext)
            End If

            'Raise the collection's AfterSave event once if any item is still attached and not deleted
            For Each oCollection As IBusinessObject In Items
                ' Raised at most once. An empty collection, or one whose rows are all detached or
                ' deleted, raises no collection-level AfterSave.
                If oCollection.SourceRow.RowState <> DataRowState.Detached AndAlso oCollection.SourceRow.RowState <> DataRowState.Deleted Then
                    RaiseEvent AfterSave(Saved)
                    Exit For
                End If
            Next

            'Trigger BusinessObject's aftersave event
            For Each oObject As IBusinessObject In Items
                If oObject.SourceRow.RowState <> DataRowState.Deleted Then
                    oObject.TriggerAfterSaveEvent(Saved)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Triggers the BeforeSaveEvent
        ''' </summary>
        ''' <param name="Cancel">Boolean value indicating whether a save should be aborted</param>
        Protected Friend Sub TriggerBeforeSaveEvent(ByRef Cancel As Boolean) Implements IBusinessObjectCollection.TriggerBeforeSaveEvent
            'Raise BeforeSave for each changed item and trigger each item's own BeforeSave
            For Each oItem As IBusinessObject In Items
                ' BeforeSave is raised once for each Added or Modified item, while AfterSave is
                ' raised at most once per collection. Cancel is ByRef and never reset, so once any
                ' handler sets it, every later item still runs but sees True.
                If oItem.SourceRow.RowState <> DataRowState.Unchanged AndAlso _
                   oItem.SourceRow.RowState <> DataRowState.Detached AndAlso _
                   oItem.SourceRow.RowState <> DataRowState.Deleted Then
                    RaiseEvent BeforeSave(Cancel)
                End If
                If oItem.SourceRow.RowState <> DataRowState.Deleted Then
                    oItem.TriggerBeforeSaveEvent(Cancel)
                End If
            Next

            If Cancel Then
                Exit Sub
            End If
        End Sub

        Public Overridable Function IsValid() As Boolean Implements IBusinessObjectCollection.IsValid
            ' Only errors make the collection invalid. Issues that are not errors are ignored
            ' here.
            If Me.ValidationIssues.ErrorCount = 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Check if the collection has any deleted entries
        ''' </summary>
        ''' <returns>True if a row is marked for deletion; otherwise false</returns>
        ''' <remarks>
        ''' This method is required for saving comments that populate the collection
        ''' but jumps the isdirty flag when deleted. So the row never gets deleted from
        ''' the server.
        ''' </remarks>
        Private Function HasDeleted() As Boolean
            ' Every table in the dataset is scanned, so a deleted row in any table counts, not
            ' only rows of this collection.
            For Each oTable As System.Data.DataTable In Me.Dataset.Tables
                For Each oRow As System.Data.DataRow In oTable.Rows
                    If oRow.RowState = DataRowState.Deleted Then
                        Return True
                    End If
                Next
            Next

            Return False
        End Function

        ''' <summary>
        ''' Removes all the commands built for the collection
        ''' </summary>
        Public Sub RemovePendingCommands() Implements IBusinessObjectCollection.RemovePendingCommands
            ' Recurses through every item's child collections, so the whole tree below loses its
            ' pending commands.
            If Me._PendingCommands IsNot Nothing Then
                Me._PendingCommands.Clear()
            End If

            For Each oObject As IBusinessObject In Me
                For Each oCollection As IBusinessObjectCollection In oObject.Children.Values
                    oCollection.RemovePendingCommands()
                Next
            Next
        End Sub

        ''' <summary>
        ''' Save the entity associated with this collection
        ''' </summary>
        ''' <returns>Boolean value indicating the status of the save</returns>
        Public Overridable Function Save() As Boolean Implements IBusinessObjectCollection.Save
            Dim oResultSet As Interfaces.IResultSet = Nothing
            Dim bCancel As Boolean = False
            Dim bValidate As Boolean = False
            Dim bSaveSucceeded As Boolean = False

            'Clear out any duplicate issues:
            If Me._ValidationIssues IsNot Nothing Then
                ' Duplicate and database-error issues come from the previous server response, and
                ' the results below add them again. They are gathered first and removed afterwards
                ' so the issues collection is not changed while it is enumerated.
                Dim oDuplicateIssues As New CALNENIX.API.Core.Validation.IssuesCollection

                For Each oDuplicateIssue As CALNENIX.API.Core.Validation.IssueBase In Me._ValidationIssues
                    If TypeOf oDuplicateIssue Is DuplicateObjectIssue OrElse TypeOf oDuplicateIssue Is DatabaseErrorIssue Then
                        oDuplicateIssues.Add(oDuplicateIssue)
                    End If
                Next

                For Each oIssues As CALNENIX.API.Core.Validation.IssueBase In oDuplicateIssues
                    Me._ValidationIssues.Remove(oIssues)
                Next
            End If

            'Keep only the delete requests built for a parent-child delete
            If Me._PendingCommands IsNot Nothing Then
                ' oDeleteRequest collects the requests to drop, which are the ones that are not
                ' DeleteRequest. After this loop only DeleteRequest entries remain. Inserts and
                ' updates are rebuilt from the items by GetCommands, so keeping the old ones would
                ' send them twice.
                Dim oDeleteRequest As DataAccess.RequestSet = New DataAccess.RequestSet

                For Each oRequest As CALNENIX.DataAccess.BaseRequest In Me._PendingCommands
                    'Add all the requests that are not delete requests
                    If Not TypeOf oRequest Is CALNENIX.DataAccess.DeleteRequest Then
                        oDeleteRequest.Add(oRequest)
                    End If
                Next

                'Remove all the requests that are not delete requests
                For Each oRequest As CALNENIX.DataAccess.BaseRequest In oDeleteRequest
                    Me._PendingCommands.Remove(oRequest)
                Next

            End If

            ' Validation runs only when something changed or any row in the dataset is deleted.
            ' Otherwise IsValid judges the issues already present.
            If (Me.IsDirty OrElse HasDeleted()) Then
                Me.Validate()
                bValidate = True
            End If

            If Me.IsValid Then
                'invoke BeforeSave for each object in collection. Calling notification after commands are built
                'or we will always call reset on the parent object due to the command not returning anything
                If bValidate Then
                    TriggerBeforeSaveEvent(bCancel)
                End If

                If bCancel Then
                    Return False
                End If

                ' GetCommands, added next, starts with GetDeleteCommands, which returns this same
                ' set when it is not empty. Requests whose SQL repeats are collapsed by
                ' RemoveDuplicateRequests before sending.
                If Me._PendingCommands Is Nothing Then
                    Me._PendingCommands = New DataAccess.RequestSet
                End If

                'Add to the deleted commands built for a parent-child relationship
                Me._PendingCommands.Add(GetCommands)

                'Save object
                If Me._PendingCommands.Count > 0 Then

                    'Build up requestset for all the deleted children for a parent-child relationship. GetCommands doesn't remove
                    'all the delete commands built for IOS-ADM03-M01020
                    Me._PendingCommands = RemoveDuplicateRequests(Me._PendingCommands)

                    ' The flag is set once the commands are sent. Any failed result row below
                    ' turns it back to False.
                    oResultSet = [Global].SaveData(Me._PendingCommands)
                    bSaveSucceeded = True

                    ' A Nothing result returns False without adding issues, and the pending
                    ' commands stay in place.
                    If oResultSet Is Nothing Then
                        Return False
                    End If

                    'Validate to see if there are any database exceptions like data being duplicated
                    Dim sMessage As String
                    ' Table 0 of the result holds one row per request with Success and Message
                    ' columns. A row with Success False and an empty Message is not treated as a
                    ' failure.
                    For Each oRow As Data.DataRow In oResultSet.Unpack().Tables(0).Rows
                        sMessage = oRow.Item("Message")
                        If oRow.Item("Success") = False AndAlso sMessage.Length > 0 Then
                            ' Duplicates are recognised only by this message text. Any other
                            ' wording becomes a DatabaseErrorIssue carrying the raw message.
                            If sMessage.Contains("Cannot insert duplicate key in object") Then
                                If GetDuplicateObject() IsNot Nothing Then
                                    _ValidationIssues.Add(New CALNENIX.API.Core.Validation.DuplicateObjectIssue(GetDuplicateObject))
                                Else
                                    ' With no duplicate object identified, a single-item
                                    ' collection blames its only item. Otherwise the issue is
                                    ' raised without an object.
                                    If Me.Count = 1 Then
                                        _ValidationIssues.Add(New CALNENIX.API.Core.Validation.DuplicateObjectIssue(Me(0)))
                                    Else
                                        _ValidationIssues.Add(New CALNENIX.API.Core.Validation.DuplicateObjectIssue)
                                    End If
                                End If
                            Else
                                _ValidationIssues.Add(New CALNENIX.API.Core.Validation.DatabaseErrorIssue(sMessage))
                            End If
                            bSaveSucceeded = False
                        End If
                    Next

                    If bSaveSucceeded Then
                        ' Order matters from here on. After-save events run before AcceptChanges,
                        ' so handlers still see Added and Modified row states. AcceptChanges then
                        ' drops deleted rows and marks the rest Unchanged. Every issue is cleared
                        ' on success, including warnings left by Validate.
                        _ValidationIssues.RemoveAll()

                        ' Remove files from the file server
                        If Me._ResourcesToBeDeleted IsNot Nothing Then
                            ' Server files are removed only after every result row reported
                            ' success, so a failed save leaves them queued for the next attempt.
                            ThirdPartyInterfaces.FileOperation.DeleteServerResources(Me._ResourcesToBeDeleted)
                            ClearSystemResourceToBeDeletedOnSave()
                        End If

                        'We're back in sync with the server so update the field info and
                        'remove invoke Aftersave at the entity level
                        TriggerAfterSaveEvent(bSaveSucceeded)

                        'Accept the changes in the Dataset
                        Me._Dataset.AcceptChanges()

                        'Remove the delete commands
                        _PendingCommands.Clear()

                        'Remove the objects marked for deletion
                        _DeletedObjectTable.Clear()

                        'Rebuid the collection with the newly saved values
                        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, 0))
                    End If

                    Return bSaveSucceeded
                End If
            Else
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Restore the delete rows
        ''' </summary>
        ''' <remarks>
        ''' Restore the row cached in the deleted object's table back into the current dataset
        ''' </remarks>
        Private Overloads Sub RestoreDeletes() Implements IBusinessObjectCollection.RestoreDeletes

            ' List-changed events are off while items are re-added. EndUpdate raises no reset of
            ' its own.
            Me.BeginUpdate()

            For Each oObject As IBusinessObject In Me._DeletedObjectTable.Values
                ' RejectChanges returns a deleted row to Unchanged with its original values, so it
                ' can be re-added as a live item.
                oObject.SourceRow.RejectChanges()

                'Re-add the deleted collection for all the associated children. This object is the container 
                'and would not have been cleared when the parent is disposed
                Add(oObject)
            Next

            Me.EndUpdate()

            'Restore the deletes for each object in the collection
            For Each oItem As IBusinessObject In Me.Items
                ' Children are restored only after their parents are back in the list.
                oItem.RestoreDeletes()
            Next

            'Removed the pending delete commands for all the objects in the collection
            If Me._PendingCommands IsNot Nothing Then
                ' This is the opposite of the filter in Save. Only DeleteRequest entries are
                ' dropped here and all other pending requests stay.
                Dim oDeleteRequest As DataAccess.RequestSet = New DataAccess.RequestSet

                'Add all the deleterequest
                For Each oRequest As DataAccess.BaseRequest In Me._PendingCommands
                    If TypeOf oRequest Is DataAccess.DeleteRequest Then
                        oDeleteRequest.Add(oRequest)
                    End If
                Next

                'Remove all the deleterequests
                For Each oRequest As DataAccess.BaseRequest In oDeleteRequest
                    Me._PendingCommands.Remove(oRequest)
                Next
            End If

            ' Cleared so a second call does not re-add the same objects.
            Me._DeletedObjectTable.Clear()
        End Sub

        ''' <summary>
        ''' Parent-Child logic for removing duplicate BO requests. Done to deal with the
        ''' promotion issue time
        ''' </summary>
        ''' <param name="PendingCommands">CALNENIX requestset</param>
        ''' <returns>CALNENIX requestset with the duplciate requests removed.</returns>
        ''' <remarks>
        ''' IOS-ADM03-M01020
        ''' </remarks>
        Private Function RemoveDuplicateRequests(ByVal PendingCommands As Interfaces.IRequestSet) As Interfaces.IRequestSet
            ' The first request with a given SQL is kept and later repeats are dropped, in their
            ' original order. For SQL A, B, A the result is A, B. The result is Nothing when
            ' PendingCommands is empty, which is why Save calls this only when Count > 0.
            Dim iRequestSet As Interfaces.IRequestSet = Nothing
            Dim bPresent As Boolean

            For i As Integer = 0 To PendingCommands.Count - 1
                If iRequestSet IsNot Nothing Then
                    bPresent = False
                    For j As Integer = 0 To iRequestSet.Count - 1
                        If Common.Utilities.StringsEqual(iRequestSet(j).SQL, PendingCommands(i).SQL) Then
                            bPresent = True
                        End If
                    Next
                    If Not bPresent Then
                        iRequestSet.Add(PendingCommands(i))
                    End If
                Else
                    iRequestSet = New DataAccess.RequestSet()
                    iRequestSet.Add(PendingCommands(i))
                End If
            Next

            Return iRequestSet
        End Function

        ''' <summary>
        ''' Get the commands built for the object
        ''' </summary>
        ''' <returns>RequestSet</returns>
        Public Function GetCommands() As Interfaces.IRequestSet Implements IBusinessObjectCollection.GetCommands
            Dim oRequestSet As New DataAccess.RequestSet

            'Get the delete commands
            If Me._PendingCommands IsNot Nothing AndAlso Me._PendingCommands.Count > 0 Then
                oRequestSet.Add(GetDeleteCommands)
            End If

            For Each oObject As IBusinessObject In Me.Items
                oRequestSet.Add(oObject.GetCommands)
            Next

            Return oRequestSet
        End Function

        ''' <summary>
        ''' Get the delete commands associated with this collection.
        ''' </summary>
        ''' <returns>Pending delete commands</returns>
        Public Overridable Function GetDeleteCommands() As Interfaces.IRequestSet Implements IBusinessObjectCollection.GetDeleteCommands
            Return Me._PendingCommands
        End Function

        Protected Function FindObject(ByVal Predicates As Collections.Specialized.ListDictionary) As IBusinessObject
            ' Returns the first match in list order, or Nothing when none match.
            Dim oItems() As CALNENIX.API.Core.IBusinessObject = Me.FindAll(Predicates)

            If oItems.Length > 0 Then
                Return oItems(0)
            End If

            Return Nothing
        End Function

        Private Function IBusinessObjectCollection_FindObject(ByVal Predicates As Collections.Specialized.ListDictionary) As API.Core.IBusinessObject Implements API.Core.IBusinessObjectCollection.FindObject
            Return FindObject(Predicates)
        End Function

        Protected Function FindObject(ByVal PropertyName As String, ByVal Value As Object) As IBusinessObject
            Try
                Dim iIndex As Integer = Me.IndexOf(PropertyName, Value)

                If iIndex >= 0 Then
                    Return Me.Item(iIndex)
                End If

                Return Nothing
            Catch ex As Exception
                ' Any failure during lookup, including from a property getter, is rethrown wrapped
                ' with this method's name.
                Throw New Exceptions.CalnenixException("BusinessObjectCollection.FindObject: ", ex)
            End Try
        End Function

        Private Function IBusinessObjectCollection_FindObject(ByVal PropertyName As String, ByVal Value As Object) As IBusinessObject Implements IBusinessObjectCollection.FindObject
            Return FindObject(PropertyName, Value)
        End Function

        Private Function ToArray() As IBusinessObject()
            ' For an empty collection the upper bound is -1, which gives an empty array.
            Dim iItems(Me.Count - 1) As IBusinessObject

            For i As Integer = 0 To Me.Count - 1
                iItems(i) = Me.Item(i)
            Next

            Return iItems
        End Function

        Public Function FindAll(ByVal Predicates As Collections.Specialized.ListDictionary) As IBusinessObject() Implements IBusinessObjectCollection.FindAll
            Dim bFound As Boolean
            Dim oComparer As New System.Collections.CaseInsensitiveComparer
            Dim oDic As Generic.Dictionary(Of String, System.ComponentModel.PropertyDescriptor)
            Dim oPropertyDesciptor As System.ComponentModel.PropertyDescriptor
            Dim iItems() As IBusinessObject = Me.ToArray
            Dim oFoundArray As New System.Collections.ArrayList
            Dim oItem As IBusinessObject

            ' get all the property descriptors related to the predicates in the collection. If any one predicate is invalid, return an emtpy array
            oDic = New Generic.Dictionary(Of String, System.ComponentModel.PropertyDescriptor)
            ' Property names are looked up without regard to case. An unknown name stores Nothing,
            ' which makes every item fail that predicate and gives an empty result.
            For Each oPredicate As DictionaryEntry In Predicates
                If Not oDic.ContainsKey(oPredicate.Key) Then
                    oPropertyDesciptor = ComponentModel.TypeDescriptor.GetProperties(Me._ItemType).Find(oPredicate.Key, True)
                    oDic.Add(oPredicate.Key, oPropertyDesciptor)
                End If
            Next
            ' An empty Predicates dictionary returns an empty array, not every item.
            If oDic.Count = 0 Then Return oFoundArray.ToArray(GetType(IBusinessObject))

            For Each oItem In iItems
                For Each oPredicate As DictionaryEntry In Predicates
                    oPropertyDesciptor = oDic(oPredicate.Key)

                    ' CaseInsensitiveComparer ignores case only for strings. For example, "smith"
                    ' matches "Smith". Other values are compared through IComparable, and Nothing
                    ' equals only Nothing.
                    If oPropertyDesciptor IsNot Nothing AndAlso oComparer.Compare(oPropertyDesciptor.GetValue(oItem), oPredicate.Value) = 0 Then
                        bFound = True
                    Else
                        bFound = False
                        Exit For    ' go to the next item
                    End If
                Next

                If bFound Then
                    oFoundArray.Add(oItem)
                    ' Reset only for clarity, since a non-empty predicate loop always assigns
                    ' bFound before it is read.
                    bFound = False
                End If
            Next

            Return oFoundArray.ToArray(GetType(IBusinessObject))
        End Function

        Protected Function FindAll(ByVal Source As System.Collections.IList, ByVal PropertyName As String, ByVal Value As Object) As IBusinessObject()
            Dim oArrayList As New System.Collections.ArrayList
            Dim iComparer As System.Collections.CaseInsensitiveComparer
            ' Properties come from the item type of this collection whatever Source holds. An
            ' unknown name returns an empty array.
            Dim oProperty As System.ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(Me._ItemType).Find(PropertyName, True)

            If oProperty IsNot Nothing Then
                iComparer = New System.Collections.CaseInsensitiveComparer

                For iCount As Integer = 0 To Source.Count - 1
                    ' Get the property value
                    If iComparer.Compare(oProperty.GetValue(Source(iCount)), Value) = 0 Then
                        oArrayList.Add(Source(iCount))
                    End If
                Next
            End If

            Return oArrayList.ToArray(GetType(IBusinessObject))
        End Function

        Protected Function FindAll(ByVal PropertyName As String, ByVal Value As Object) As IBusinessObject()
            Return FindAll(Me.Items, PropertyName, Value)
        End Function

        Private Function IBusinessObjectCollection_FindAll(ByVal PropertyName As String, ByVal Value As Object) As IBusinessObject() Implements IBusinessObjectCollection.FindAll
            Return FindAll(PropertyName, Value)
        End Function

        Protected Overloads Function IndexOf(ByVal oProperty As System.ComponentModel.PropertyDescriptor, ByVal Value As Object) As Integer
            Return IndexOf(Me.Items, oProperty, Value)
        End Function

        Private Function IBusinessObjectCollection_IndexOf(ByVal oProperty As System.ComponentModel.PropertyDescriptor, ByVal Value As Object) As Integer Implements IBusinessObjectCollection.IndexOf
            Return IndexOf(oProperty, Value)
        End Function

        Protected Overloads Function IndexOf(ByVal PropertyName As String, ByVal Value As Object) As Integer
            Return IndexOf(ComponentModel.TypeDescriptor.GetProperties(Me._ItemType).Find(PropertyName, True), Value)
        End Function

        Private Function IBusinessObjectCollection_IndexOfP(ByVal PropertyName As String, ByVal Value As Object) As Integer Implements IBusinessObjectCollection.IndexOf
            Return IndexOf(PropertyName, Value)
        End Function

        Protected Function IndexOfKey(ByVal UniqueKey As String) As Integer
            ' Matches the UniqueKey property without regard to case. Returns -1 when no item has
            ' that key.
            Return Me.IndexOf([Global].App.TypeCache.GetProperties(Me._ItemType).Find("UniqueKey", True), UniqueKey)
        End Function

        Private Function IBusinessObjectCollection_IndexOfKey(ByVal UniqueKey As String) As Integer Implements IBusinessObjectCollection.IndexOfKey
            Return Me.IndexOfKey(UniqueKey)
        End Function

        ''' <summary>
        ''' Finds where the item is in the collection if it's there at all. Easier to work with a BO's ID than a PK
        ''' </summary>
        ''' <param name="Id">BO's unique ID number to find.</param>
        ''' <returns>BO's index if the BO was found, else -1.</returns>
        Public Function IndexOfUniqueId(ByVal Id As Integer) As Integer Implements IBusinessObjectCollection.IndexOfUniqueId
            ' Linear search that returns the first item with this id.
            For iIdx As Integer = 0 To Me.Items.Count - 1
                If Me.Items(iIdx).ObjectUniqueId = Id Then
                    ' Found it, return the index.
                    Return iIdx
                End If
            Next
            Return -1
        End Function

        Protected Overloads Function IndexOf(ByVal Source As System.Collections.IList, ByVal oProperty As System.ComponentModel.PropertyDescriptor, ByVal Value As Object) As Integer
            Dim iComparer As System.Collections.CaseInsensitiveComparer

            ' An unknown property gives -1, the same as no match.
            If oProperty Is Nothing Then
                Return -1
            End If

            iComparer = New System.Collections.CaseInsensitiveComparer

            ' Returns the first match only. Comparison ignores case for strings.
            For iCount As Integer = 0 To Source.Count - 1
                ' Get the property value
                If iComparer.Compare(oProperty.GetValue(Source(iCount)), Value) = 0 Then
                    ' Found it
                    Return iCount
                End If
            Next

            Return -1
        End Function

        Public Sub TriggerChildCollectionChangedEvent() Implements IBusinessObjectCollection.TriggerChildCollectionChangedEvent
            RaiseEvent ChildCollectionChangedEvent(Me)
        End Sub

        Public Sub TriggerValidationIssueAddedEvent(ByRef Issue As CALNENIX.API.Core.Validation.IIssue) Implements IBusinessObjectCollection.TriggerValidationIssueAddedEvent
            ' A collection under a parent whose root has a container forwards the issue there and
            ' does not raise its own event. Only collections without such a root raise locally.
            ' The other Trigger methods below follow the same rule.
            If (Me.ParentObject Is Nothing) OrElse (Me.ParentObject.RootObject.Container Is Nothing) Then
                RaiseEvent ValidationIssueAdded(Issue)
            Else
                Me.ParentObject.RootObject.Container.TriggerValidationIssueAddedEvent(Issue)
            End If
        End Sub

        Public Sub TriggerAddressValidationIssueAddedEvent(ByRef Issue As CALNENIX.API.Core.Validation.IIssue) Implements IBusinessObjectCollection.TriggerAddressValidationIssueAddedEvent
            If (Me.ParentObject Is Nothing) OrElse (Me.ParentObject.RootObject.Container Is Nothing) Then
                RaiseEvent AddressValidationIssueAdded(Issue)
            Else
                Me.ParentObject.RootObject.Container.TriggerAddressValidationIssueAddedEvent(Issue)
            End If
        End Sub

        Public Sub TriggerDuplicateCustomerExistsValidationIssueAddedEvent(ByRef Issue As CALNENIX.API.Core.Validation.IIssue) Implements IBusinessObjectCollection.TriggerDuplicateCustomerExistsValidationIssueAddedEvent
            If (Me.ParentObject Is Nothing) OrElse (Me.ParentObject.RootObject.Container Is Nothing) Then
                RaiseEvent DuplicateCustomerExistsValidationIssueAdded(Issue)
            Else
                Me.ParentObject.RootObject.Container.TriggerDuplicateCustomerExistsValidationIssueAddedEvent(Issue)
            End If
        End Sub

        Public Sub TriggerCertificationExpirationIssueAddedEvent(ByRef Issue As API.Core.Validation.IIssue) Implements API.Core.IBusinessObjectCollection.TriggerCertificationExpirationIssueAddedEvent
            If (Me.ParentObject Is Nothing) OrElse (Me.ParentObject.RootObject.Container Is Nothing) Then
                RaiseEvent CertificationExpirationIssueAdded(Issue)
            Else
                Me.ParentObject.RootObject.Container.TriggerCertificationExpirationIssueAddedEvent(Issue)
            End If
        End Sub

        ''' <summary>
        ''' Trigger the event for activity collection logic
        ''' </summary>
        ''' <param name="Issue"></param>
        Public Sub TriggerMultipleSolicitorExistsValidationIssueAddedEvent(ByRef Issue As CALNENIX.API.Core.Validation.IIssue) Implements IBusinessObjectCollection.TriggerMultipleSolicitorExistsValidationIssueAddedEvent
            If (Me.ParentObject Is Nothing) OrElse (Me.ParentObject.RootObject.Container Is Nothing) Then
                RaiseEvent MultipleSolicitorExistsValidationIssueAdded(Issue)
            Else
                Me.ParentObject.RootObject.Container.TriggerMultipleSolicitorExistsValidationIssueAddedEvent(Issue)
            End If
        End Sub

        ''' <summary>
        ''' Trigger the event for activity collection logic
        ''' </summary>
        ''' <param name="Issue"></param>
        Public Sub TriggerDuplicateCustomerToProspectExistsValidationIssueAddedEvent(ByRef Issue As CALNENIX.API.Core.Validation.IIssue) Implements IBusinessObjectCollection.TriggerDuplicateCustomerToProspectExistsValidationIssueAddedEvent
            If (Me.ParentObject Is Nothing) OrElse (Me.ParentObject.RootObject.Container Is Nothing) Then
                RaiseEvent DuplicateCustomerToProspectExistsValidationIssueAdded(Issue)
            Else
                Me.ParentObject.RootObject.Container.TriggerDuplicateCustomerToProspectExistsValidationIssueAddedEvent(Issue)
            End If
        End Sub

        Public Sub BeginUpdate() Implements IBusinessObjectCollection.BeginUpdate
            'We could actually just set the RaiseListChangedEvents property False from user code to 
            'enter a BeginUpdate() code session, but then we wouldn't be in any way compatible with BindingSource.
            'BindingSource does not have a property RaiseListChangedEvents, hence, to be able to participate in a tiered
            'solution, an entity must provide BeginUpdate/EndUpdate methods and never allow direct access to the
            'RaiseListChangedEvents property from user code.
            RaiseListChangedEvents = False
        End Sub

        ''' <summary>
        ''' Only turns notifications back on. Callers that changed items in between must raise a
        ''' reset themselves.
        ''' </summary>
        Public Sub EndUpdate() Implements IBusinessObjectCollection.EndUpdate
            RaiseListChangedEvents = True
        End Sub

        Public Sub AddAppServerResourceToBeDeleted(ByVal ResourceType As UploadResourceType, ByVal Subfolder As String, ByVal FileName As String) Implements IBusinessObjectCollection.AddAppServerResourceToBeDeleted
            ' Created on first use. Save deletes these files only after a successful save.
            If Me._ResourcesToBeDeleted Is Nothing Then
                Me._ResourcesToBeDeleted = New System.Collections.Generic.List(Of ThirdPartyInterfaces.ServerResource)
            End If

            Me._ResourcesToBeDeleted.Add(New ThirdPartyInterfaces.ServerResource(ResourceType, Subfolder, FileName))
        End Sub

        Public Sub ClearSystemResourceToBeDeletedOnSave() Implements IBusinessObjectCollection.ClearSystemResourceToBeDeletedOnSave
            Me._ResourcesToBeDeleted.Clear()
            ' Set back to Nothing so Save skips deletion until another resource is queued.
            Me._ResourcesToBeDeleted = Nothing
        End Sub

#Region " Shade Shmear Separate "
        Public Overloads Sub Add(ByVal Item As IBusinessObject) Implements IBusinessObjectCollection.Add
            MyBase.Add(Item)
        End Sub
#End Region

#End Region


        ''' <summary>
        ''' Base method for properties to invoke and CreateNew when instance requires Import
        ''' </summary>
        ''' <returns>An instance of the item type with its container set to this collection</returns>
        Protected Friend Function BaseCreateNew() As IBusinessObject
            Dim oArgs(0) As Object

            Try
                If Me._ItemType IsNot Nothing Then
                    With Me._ItemType

                        oArgs(0) = Me
                        ' The item type must have a constructor taking this collection as its
                        ' single argument. The type name is resolved without regard to case.
                        ' Returns Nothing when no item type is set.
                        Return CType(.Assembly.CreateInstance(.FullName, True, BindingFlags.CreateInstance, Nothing, oArgs, Nothing, Nothing), IBusinessObject)
                    End With
                End If
            Catch ex As Exception
                Throw
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Base method for properties to invoke and CreateNew when instance requires Import
        ''' </summary>
        ''' <returns>An instance of the item type with the given container and row</returns>
        Protected Friend Function BaseCreateNew(ByVal Container As IBusinessObjectCollection, _
                                                ByVal Row As DataRow) As IBusinessObject
            Dim oArgs(1) As Object

            Try
                If Me._ItemType IsNot Nothing Then
                    With Me._ItemType

                        oArgs(0) = Container
                        oArgs(1) = Row
                        ' The item type must have a constructor taking a container and a DataRow.
                        Return CType(.Assembly.CreateInstance(.FullName, True, BindingFlags.CreateInstance, Nothing, oArgs, Nothing, Nothing), IBusinessObject)
                    End With
                End If
            Catch ex As Exception
                Throw
            End Try

            Return Nothing
        End Function
        ''' <summary>
        ''' Remove a specific object from the collection even though we didn't add through this collection
        ''' </summary>
        ''' <param name="index">Location of the item in the collection</param>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Try
                Dim oObject As IBusinessObject = Me(index) ' Get out the item to be deleted.
                ' Items whose CanDelete is False stay in the list with no exception or
                ' notification.
                If oObject.CanDelete Then
                    MyBase.RemoveItem(index)    ' Now remove the oObject from the list.
                    ' Runs after the base removal, so handlers see the list without the item.
                    OnRemove(oObject)   ' Raises the ListChanged event when a filtered list is operated on.
                End If
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Merge the schema of a table into another table
        ''' </summary>
        ''' <param name="newTable">A datatable</param>
        ''' <param name="originalTable">The table whose schema is merged</param>
        Private Sub MergeDataTableSchema(ByRef newTable As DataTable, ByRef originalTable As DataTable)
            ' Clone copies only the schema, with no rows. Merging it adds any missing columns to
            ' newTable and leaves its existing rows and changes untouched.
            Dim oNewTable As DataTable = originalTable.Clone()
            newTable.Merge(oNewTable, True, MissingSchemaAction.Add)
        End Sub

    End Class

End Namespace
