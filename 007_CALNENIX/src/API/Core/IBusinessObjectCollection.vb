Imports System.Collections
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.BusinessObjects
Imports System
Imports CALNENIX.Interfaces
Imports CALNENIX.Shared
Imports System.Data

Namespace API.Core
    ' ''' <summary>
    ' ''' Collection of business objects
    ' ''' </summary>
    <ListBindable(True), Bindable(True)> Partial Public Interface IBusinessObjectCollection
        Inherits IBindingList, IDisposable


#Region " Properties "

        ''' <summary>
        ''' Write-only, so nothing can read back the element name through this interface.
        ''' </summary>
        WriteOnly Property PrefetchRequestsElementName() As String

        ReadOnly Property Dataset() As DataSet

        ReadOnly Property Filter() As IFilter

        ''' <summary>
        ''' The filtered view of this collection when one with a filter exists, else the collection.
        ''' </summary>
        ReadOnly Property FilteredCollection() As IBusinessObjectCollection

        ReadOnly Property SortProperties() As ISortPropertyInfoCollection

        ReadOnly Property ParentObject() As IBusinessObject

        ReadOnly Property Relationship() As IRelationship

        ReadOnly Property Schema() As ISchema

        ReadOnly Property Schemas() As ISchemaCollection

        ''' <summary>
        ''' Table and Dataset expose the underlying data directly. Changes made there bypass the
        ''' business object property setters.
        ''' </summary>
        ReadOnly Property Table() As DataTable


        ReadOnly Property ValidationIssues As Validation.IIssuesCollection

        ReadOnly Property SearchObject() As ISearchObject

        Function Save() As Boolean

        ''' <summary>
        ''' Is current collection expecting changes
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ReadOnly Property IsDirty() As Boolean

        ''' <summary>
        ''' Where clause applied to retrieve initial set of data for a collection
        ''' </summary>
        ''' <value></value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        ReadOnly Property DatabaseWhereClause As String

        ''' <summary>
        ''' Here this is a method taking a Boolean, while on IBusinessObject
        ''' DisableNotifyPropertyChange is a read/write property.
        ''' </summary>
        Overloads Sub DisableNotifyPropertyChange(ByVal value As Boolean)


        ''' <summary>
        ''' returns the last added or constructed item index from the collection
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        ReadOnly Property GetMostRecentItemIndex As Integer

        Property FillMode() As CollectionFillModeEnum

#Region "Enhancement for not filtering data until contexts set"
        ''' <summary>
        ''' Indicattes if the collection has fill called  
        ''' </summary>
        ''' <remarks> 
        ''' This is set to false before fill is called, when fill is called SUCCESSFULLY this is set to true
        ''' </remarks>
        Property IsFilled() As Boolean
        Property IsClearing() As Boolean

        ''' <summary>
        ''' Returns or set to if the current collection to enable incremental load for the collection
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Property EnableIncrementalDataLoad() As Boolean

        ''' <summary>
        ''' Indicates if {EnableIncrementalDataLoad} is set to True and entire collection has to be 
        ''' filled, irrespective of the number of 
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks>
        ''' This property is set to Trues by the {StorageService} if {BusinessObjectHydrationFlags.LoadEntireCollectionWhenIncremental} bit is set in the hydration flag property of the business object
        ''' </remarks>
        Property IncrementalLoadEntireCollection() As Boolean

        ''' <summary>
        ''' This collection consists of objects that controls the existance of the current in parent collections.
        ''' </summary>
        ''' <value>FillControlCollection</value>
        ''' <returns>FillControlCollection</returns>
        ''' <remarks>
        ''' </remarks>
        ReadOnly Property FillControl() As IFillControlCollection
#End Region

        ''' <summary>
        ''' Returns or set the display name for the current instance 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Property Name As String

        ''' <summary>
        ''' Shadows adds a second Count beside ICollection.Count from IBindingList. Implementers
        ''' must keep the two in agreement, because callers holding the base interface read the
        ''' other one.
        ''' </summary>
        Shadows ReadOnly Property Count() As Integer

        ReadOnly Property ItemType() As Type

        ''' <summary>
        ''' The typed indexer shadows IList.Item, which still returns Object to callers using the
        ''' base interface.
        ''' </summary>
        Default Shadows ReadOnly Property Item(ByVal index As Integer) As IBusinessObject

        ''' <summary>
        ''' Responses are keyed by String and hold Validation.IssueResponse values.
        ''' </summary>
        ReadOnly Property ValidationIssueResponses() As IDictionary(Of String, Validation.IssueResponse)

        ''' <summary>
        ''' The misspelling "Syncronized" is part of the contract name.
        ''' </summary>
        Property SchemaSyncronizedWithDatabase() As Boolean

        ReadOnly Property BusinessContext() As BusinessContext

        Function GetCollection(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection

        ''' <summary>
        ''' This overload sets the parent explicitly. The other overload takes only a namespace and
        ''' type name.
        ''' </summary>
        Function GetCollection(ByVal oType As Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection

        ''' <summary>
        ''' Per IsReadOnlyCollection below, collections fetched this way have their read-only flag
        ''' set.
        ''' </summary>
        Function GetCollectionReadOnly(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection

        Sub AddPrefetchProperties(ByVal PropertyNames() As String)

        ReadOnly Property ObjectChildrenRelationships() As List(Of String)

        ReadOnly Property ObjectChildrenUniqueIDs() As List(Of String)

        ReadOnly Property Serializing() As Boolean

        ''' <summary>
        ''' Read/write here, but read-only on IBusinessObject.
        ''' </summary>
        Property AddModOperatorAlias() As String

        Property IsOnFillCompleteRequired() As Boolean

        Property RowsPerPage() As Integer

        Property PageNumber() As Integer

        ''' <summary>
        ''' Read-only. Callers set RowsPerPage and PageNumber, and UsePagination only reports.
        ''' </summary>
        ReadOnly Property UsePagination() As Boolean

        Property IsPrefetched() As Boolean

        Property MaximumRows() As Integer

#End Region

#Region " Methods "

        ''' <summary>
        ''' Returns a Boolean rather than throwing, so callers must check the result to know whether
        ''' the key was added.
        ''' </summary>
        Function Append(ByVal ItemKey As ObjectKey) As Boolean


        ''' <summary>
        ''' Finds a matching business object in a collection 
        ''' </summary>
        ''' <param name="PropertyName">Property you want to use to find the item</param>
        ''' <param name="Value">Value of the property returning item</param>
        ''' <returns>Matching item</returns>
        ''' <remarks>Will find the first item only</remarks>
        Overloads Function FindObject(ByVal PropertyName As String, ByVal Value As Object) As IBusinessObject

        ''' <summary>
        ''' Finds a matching business object in a collection 
        ''' </summary>
        ''' <param name="Predicates">List of properties(names and values) to find INCLUDES VALUES
        ''' </param>
        ''' <returns>Matching item</returns>
        ''' <remarks>Will find the first item only</remarks>
        Overloads Function FindObject(ByVal Predicates As ListDictionary) As IBusinessObject


        ''' <summary>
        ''' Finds all matching business objects in a collection 
        ''' </summary>
        ''' <param name="PropertyName">Property you want to use to find the item</param>
        ''' <param name="Value">Value of the property returning item</param>
        ''' <returns>Array of matching IBusinesObjects</returns>
        ''' <remarks></remarks>
        Overloads Function FindAll(ByVal PropertyName As String, ByVal Value As Object) As IBusinessObject()

        ''' <summary>
        ''' Finds all matching business objects in a collection 
        ''' </summary>
        ''' <param name="Predicates">List of properties(names and values) to find INCLUDES VALUES
        ''' </param>
        ''' <returns>Array of matching IBusinesObjects</returns>
        ''' <remarks></remarks>
        Overloads Function FindAll(ByVal Predicates As ListDictionary) As IBusinessObject()

        ''' <summary>
        ''' Overloads IList.IndexOf(Object). This version matches on a property value, not on the
        ''' item itself.
        ''' </summary>
        Overloads Function IndexOf(ByVal oProperty As ComponentModel.PropertyDescriptor, ByVal Value As Object) As Integer

        ''' <summary>
        ''' Returns the index of the item with a matching property value.
        ''' </summary>
        ''' <param name="PropertyName">Property to be used for the location of the item.</param>
        ''' <param name="Value">Value of the property being searched for.</param>
        ''' <remarks></remarks>
        Overloads Function IndexOf(ByVal PropertyName As String, ByVal Value As Object) As Integer


        ''' <summary>
        ''' Returns the index of the item with the matching unique key
        ''' </summary>
        ''' <param name="UniqueKey">UniqueKey to be used for the location of the item.</param>
        ''' <remarks></remarks>
        Function IndexOfKey(ByVal UniqueKey As String) As Integer

        ''' <summary>
        ''' Returns the index of the item with the matching unique id
        ''' </summary>
        ''' <param name="Id">An integer representing the UniqueId to be used for the location of the item.</param>
        ''' <remarks></remarks>
        Function IndexOfUniqueId(ByVal Id As Integer) As Integer

        ''' <summary>
        ''' IsValid and Validate below both return Boolean. Both are kept in the contract.
        ''' </summary>
        Function IsValid() As Boolean


        Function GetCommands() As IRequestSet

        Overloads Sub Fill()

        Overloads Sub Fill(ByVal IgnoreContext As Boolean)

        Overloads Sub Fill(ByVal IgnoreContext As Boolean, ByVal Filter As IFilterItem, ByVal IgnoreParentContext As Boolean)

        Overloads Sub Fill(ByVal IgnoreContext As Boolean, ByVal Filter As IFilterItem, ByVal IgnoreParentContext As Boolean, ByVal Append As Boolean)

        ''' <summary>
        ''' With two Boolean arguments, this overload is chosen and the second argument is
        ''' ForceFromDatabase. Append defaults to False when omitted.
        ''' </summary>
        Overloads Sub Fill(ByVal IgnoreContext As Boolean, ByVal ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)

        ''' <summary>
        ''' Causes a fill  operation that will only load those instances that match the passed key
        ''' </summary>
        ''' <param name="UniqueKey">unique key to pass to fill command to load object</param>
        ''' <remarks>The fill operation will clean out any old data.</remarks>
        Overloads Sub Fill(ByVal UniqueKey As IObjectKey)

        ''' <summary>
        ''' Causes a fill  operation that will only load those instances that match the passed key
        ''' </summary>
        ''' <param name="KeyList">List of unique keys to pass to fill command to load object</param>
        ''' <remarks>The fill operation will clean out any old data.</remarks>
        Overloads Sub Fill(ByVal KeyList() As IObjectKey)

        Overloads Sub Fill(ByVal SearchObject As SearchObject)

        Overloads Sub Fill(ByVal BusObjCollection As IBusinessObjectCollection)

        ''' <summary>
        ''' The row array is ByRef, so the callee may replace the array the caller holds.
        ''' </summary>
        Sub FillList(ByRef oRows() As DataRow, Optional ByVal Append As Boolean = False)


        ''' <summary>
        ''' Refills data in collection.  This will not change your filters when call.
        ''' </summary>
        ''' <remarks>
        ''' You will Load all matching objects.  Depending on the contexts that have changed this could remove
        ''' data from the collection.
        ''' </remarks>
        Sub Refresh(ByVal IgnoreContext As Boolean)

        ''' <summary>
        ''' Synchronizes the changes that have occurred since the last time sychronize was called or from filling
        ''' the data.  Create a command string which will properly add data to an existing collection without removing
        ''' any other objects.  
        ''' </summary>
        ''' <remarks>
        ''' This is basically refresh but it only loads new data.  No data will be removed from the collection
        ''' </remarks>
        Sub Synchronize(ByVal IgnoreContext As Boolean)


        ''' <summary>
        ''' Resets the collection by deleting the history for the key passed
        ''' and forcing load from database.
        ''' </summary>
        ''' <param name="KeyToReset">Key of the object that needs to be refreshed from the database</param>
        ''' <remarks>If KeyToReset is null or Nothing then whole collection is refreshed from database. </remarks>
        Sub ResetCollection(Optional ByVal KeyToReset As ObjectKey = Nothing)

        ''' <summary>
        ''' Sorts collection
        ''' </summary>
        ''' <param name="PropertyName">Property on which to sort</param>
        ''' <param name="SortDirection">Sort direction</param>
        ''' <remarks></remarks>

        Sub Sort(ByVal PropertyName As String, ByVal SortDirection As ListSortDirection)

        ''' <summary>
        ''' Sorts collection
        ''' </summary>
        ''' <param name="SortPropertyInfo">Array of sort property</param>
        ''' <remarks></remarks>
        '''
        Sub Sort(ByVal ParamArray SortPropertyInfo() As ISortPropertyInfo)
        ''' <summary>
        ''' Takes names only, with no direction. A call with one name and a ListSortDirection goes
        ''' to the two-argument overload instead.
        ''' </summary>
        Sub Sort(ByVal ParamArray PropertyNameList() As String)


        ''' <summary>
        ''' Get list of this collection sorted by
        ''' </summary>
        ''' <param name="PropertyName">Property name on which to sort</param>
        ''' <param name="SortDirection">Sort direction</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetSortedList(ByVal PropertyName As String, ByVal SortDirection As ListSortDirection) As List(Of IBusinessObject)


        ''' <summary>
        ''' Get list of this collection sorted by SortPropertyInfo
        ''' </summary>
        ''' <param name="SortPropertyInfo">Array of Sort property info</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetSortedList(ByVal SortPropertyInfo() As ISortPropertyInfo) As List(Of IBusinessObject)

        Function Validate() As Boolean

        ''' <summary>
        ''' Saved is ByVal here, so handlers only observe the outcome.
        ''' </summary>
        Sub TriggerAfterSaveEvent(ByVal Saved As Boolean)
        ''' <summary>
        ''' Saved is ByRef, matching BeforeSave(ByRef Cancel), so a handler's change reaches the
        ''' caller. On IBusinessObject this parameter is ByVal.
        ''' </summary>
        Sub TriggerBeforeSaveEvent(ByRef Saved As Boolean)

        ''' <summary>
        ''' Removes all data from collection for all BUSINESS objects
        ''' </summary>
        ''' <remarks></remarks>
        Sub ClearAll()

        ''' <summary>
        ''' Removes all data from collection for all BUSINESS objects
        ''' </summary>
        ''' <remarks></remarks>
        Sub RemoveAll()

        ''' <summary>
        ''' Remove pending commands for each of the objects in a collection
        ''' </summary>
        ''' <remarks></remarks>
        Sub RemovePendingCommands()

        ''' <summary>
        ''' Removes a business object from collection.
        ''' </summary>
        ''' <param name="Index">Index of item to remove</param>
        ''' <remarks></remarks>
        Sub RemoveAt(ByVal Index As Int32)
        Sub Remove(ByVal Item As IBusinessObject)
        ''' <summary>
        ''' Tells bound controls that one item changed, or without an index that the whole list did.
        ''' </summary>
        Sub RaiseListChanged(ByVal index As Integer)
        Sub RaiseListChanged()

        ''' <summary>
        ''' Restore system deletes back to undeleted
        ''' </summary>
        Sub RestoreDeletes()

        ''' <summary>
        ''' The Trigger methods let outside code raise the matching events declared below.
        ''' </summary>
        Sub TriggerChildCollectionChangedEvent()
        ''' <summary>
        ''' Issue is ByRef, so a handler may replace the issue the caller's variable refers to.
        ''' </summary>
        Sub TriggerValidationIssueAddedEvent(ByRef Issue As Validation.IIssue)

        ' added for the task 21854
        Sub TriggerAddressValidationIssueAddedEvent(ByRef Issue As Validation.IIssue)

        ''' <summary>
        ''' Trigger DuplicateCustomerExistsValidationIssueAddedEvent for this collection
        ''' </summary>
        ''' <remarks></remarks>
        Sub TriggerDuplicateCustomerExistsValidationIssueAddedEvent(ByRef Issue As Validation.IIssue)

        ''' <summary>
        ''' Trigger MultipleSolicitorExistsValidationIssueAddedEvent for this collection
        ''' </summary>
        ''' <remarks></remarks>
        Sub TriggerMultipleSolicitorExistsValidationIssueAddedEvent(ByRef Issue As Validation.IIssue)

        Sub TriggerCertificationExpirationIssueAddedEvent(ByRef Issue As Validation.IIssue)

        Sub TriggerDuplicateCustomerToProspectExistsValidationIssueAddedEvent(ByRef Issue As Validation.IIssue)


        ''' <summary>
        ''' Temporarily disables change events for the collection
        ''' </summary>
        ''' <remarks></remarks>
        Sub BeginUpdate()

        ''' <summary>
        ''' Reenables property change events for collection.
        ''' </summary>
        ''' <remarks></remarks>
        Sub EndUpdate()


        ''' <summary>
        ''' Imports all business objects with a server temporary key.
        ''' </summary>
        ''' <param name="originalBusinessObjectCollection"></param>
        ''' <remarks>Use this method when object is newly created from some other layer of the business framework or on the client to import
        ''' just the new objects.  This is primary used in the storageservice to first create a clone from the global collection, set actions and then 
        ''' update the item in the global collection with the same changes made on the clone.</remarks>
        '''
        Sub ImportItemsForAdding(ByVal originalBusinessObjectCollection As IBusinessObjectCollection)

        ''' <summary>
        ''' Imports all business objects that have changed and are not temporary keys
        ''' </summary>
        ''' <param name="originalBusinessObjectCollection"></param>
        ''' <remarks>Use this method when object is edited in some other layer of the business framework or on the client.  This 
        ''' is primary used in the storageservice to first create a clone from the global collection, set actions and then 
        ''' update the item in the global collection with the same changes made on the duplicator.</remarks>
        Sub ImportItemsForUpdating(ByVal originalBusinessObjectCollection As IBusinessObjectCollection)


        ''' <summary>
        ''' Marks for delete all business objects that are marked as delete from the arguement is business object's operation type is Update or undelete
        ''' </summary>
        ''' <param name="originalBusinessObjectCollection"></param>
        ''' <remarks>Use this method when object is edited in some other layer of the business framework or on the client.  This 
        ''' is primary used in the storageservice to first create a clone in the global collection, set actions and then 
        ''' update the item in the global collection with the same changes made on the duplicator.</remarks>
        Sub ImportItemsForDeletion(ByVal originalBusinessObjectCollection As IBusinessObjectCollection)

        ''' <summary>
        ''' Given the original collection this method will rehydrate changes into the original collection
        ''' </summary>
        ''' <param name="originalBusinessObjectCollection"></param>
        ''' <remarks>Use this method when object is edited in some other layer of the business framework or on the client.  This 
        ''' is primary used in the storageservice to first create a clone from the global collection, set actions and then 
        ''' rehyrdate the changes from the clone to the global collection.</remarks>
        '''
        Function Commit(ByVal originalBusinessObjectCollection As IBusinessObjectCollection, ByVal operationType As RehydrationOperationType) As Boolean

        ''' <summary>
        ''' Copies validation issues from the given collection into this one, next to Commit and the
        ''' Import methods.
        ''' </summary>
        Sub RehydrateValidationIssues(ByVal originalBusinessObjectCollection As IBusinessObjectCollection)

        ''' <summary>
        ''' Get duplicate object.
        ''' </summary>
        ''' <returns>If a duplicate exists then the item in the collection is returned otherwise nothing.</returns>
        ''' <remarks>This is used primarly to disallow duplicate objects in a collection.</remarks>
        Function GetDuplicateObject() As IBusinessObject

        Function DeepCopy() As IBusinessObjectCollection

        Function DeepCopy(ByVal CloneParentObject As IBusinessObject) As IBusinessObjectCollection

        ''' <summary>
        ''' TopLevelObjectHashCode is a plain Integer and is not checked by this contract.
        ''' </summary>
        Function DeepCopy(ByVal CloneParentObject As IBusinessObject, ByVal TopLevelObjectHashCode As Integer) As IBusinessObjectCollection

        Sub SetCollectionReadOnly()

        ''' <summary>
        ''' Queues a server-side file by type, subfolder and name.
        ''' ClearSystemResourceToBeDeletedOnSave empties that queue.
        ''' </summary>
        Sub AddAppServerResourceToBeDeleted(ByVal ResourceType As CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType, ByVal Subfolder As String, ByVal FileName As String)

        Sub ClearSystemResourceToBeDeletedOnSave()

        ''' <summary>
        ''' Delete commands come from here, separate from GetCommands.
        ''' </summary>
        Function GetDeleteCommands() As IRequestSet

        ''' <summary>
        ''' Takes the concrete Filter class, not the IFilter returned by the Filter property.
        ''' </summary>
        Sub PrefetchData(ByVal oFilter As Filter)

        Sub PrefetchData(ByVal oFilter As Filter, ByVal oQueryRequestCollection As CALNENIX.SqlObjects.QueryRequestCollection)

#End Region

#Region " Events "
        ''' <summary>
        ''' Cancel is ByRef, and with several handlers each sees the value left by the one before.
        ''' The last handler to set it decides.
        ''' </summary>
        Event BeforeSave(ByRef Cancel As Boolean)
        Event AfterSave(ByVal SaveSuccessful As Boolean)
        ''' <summary>
        ''' The sender is ByRef, so a handler can replace the caller's reference.
        ''' </summary>
        Event ChildCollectionChangedEvent(ByRef sender As Object)
        Event ValidationIssueAdded(ByRef Issue As Validation.IIssue)
        ' added for task 21854
        Event AddressValidationIssueAdded(ByRef Issue As Validation.IIssue)

        ''' <summary>
        ''' Raised when a duplicate customer relationship is added to the collection via the object indexer.  
        ''' </summary>
        ''' <param name="Issue">Issue object added to the collection.</param>
        ''' <remarks>This should only be used with the customer relationship collection.</remarks>
        Event DuplicateCustomerExistsValidationIssueAdded(ByRef Issue As Validation.IIssue)

        ''' <summary>
        ''' Raised when a second solicitor issue is added to the collection via the object indexer.  
        ''' </summary>
        ''' <param name="Issue">Issue object added to the collection.</param>
        ''' <remarks>This should only be used with the customer contact collection.</remarks>
        Event MultipleSolicitorExistsValidationIssueAdded(ByRef Issue As Validation.IIssue)

        ''' <summary>
        ''' Raised when a Certification Expiration issue is added to the collection via the object indexer.  
        ''' </summary>
        ''' <param name="Issue">Issue object added to the collection.</param>
        ''' <remarks>This should only be used with the customer contact collection.</remarks>
        Event CertificationExpirationIssueAdded(ByRef Issue As Validation.IIssue)

        ''' <summary>
        ''' Raised when a duplicate customer to prospect is added to the collection via the object indexer.  
        ''' </summary>
        ''' <param name="Issue">Issue object added to the collection.</param>
        ''' <remarks>This should only be used with the customer relationship to prospect relationship collection.</remarks>
        Event DuplicateCustomerToProspectExistsValidationIssueAdded(ByRef Issue As Validation.IIssue)

        ''' <summary>
        ''' Raised when a collection removes all items, resets the delete list, and resets the child list to remove all saved position items.
        ''' </summary>
        ''' <remarks></remarks>
        Event AfterCollectionReset()

#End Region


#Region "Properties"

        ''' <summary>
        ''' If CollectionReadOnlyFlag is set to True then this will return true otherwise it will return false.</summary>
        ''' <remarks>Use this property to check if for collection read only.  The CollectionReadOnlyFlag is set to True when GetCollectionReadOnly extension method is used to fetch the collection.</remarks>
        ReadOnly Property IsReadOnlyCollection() As Boolean

#End Region

    End Interface
End Namespace
