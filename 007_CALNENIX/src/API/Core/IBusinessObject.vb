Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared
Imports System.Reflection
Imports System.Data
Imports System
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.SqlObjects
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload

Namespace API.Core
    ''' <summary>
    ''' IEditableObject and INotifyPropertyChanged give binding its BeginEdit, EndEdit, CancelEdit
    ''' and PropertyChanged hooks.
    ''' </summary>
    <ListBindable(True), Bindable(True)> Public Interface IBusinessObject
        Inherits IDisposable, IEditableObject, INotifyPropertyChanged

#Region " Properties "

        ''' <summary>
        ''' Container that houses the business object
        ''' </summary>
        ''' <value></value>
        ''' <returns>IBusinessObjectCollection</returns>
        ''' <remarks></remarks>
        Property Container() As IBusinessObjectCollection

        ''' <summary>
        '''  Gets or sets the type of the container.  Must be declared the get can then create the type in the define and call back functions get will be used.
        ''' </summary>
        ReadOnly Property ContainerType As Type

        ''' <summary>
        ''' Schema live that defines the life cycle of a business object
        ''' </summary>
        ''' <value></value>
        ''' <returns>ISchema</returns>
        ''' <remarks></remarks>
        Property Schema() As ISchema

        ''' <summary>
        ''' The DataRow this object reads from and writes to. Being read/write, it can be swapped
        ''' for another row.
        ''' </summary>
        Property SourceRow As DataRow

        ''' <summary>
        ''' Collection of child items
        ''' </summary>
        ''' <value></value>
        ''' <returns>ChildItems</returns>
        ''' <remarks></remarks>
        ReadOnly Property Children As ChildItems(Of ChildItem)

        ReadOnly Property ValidationIssues As IIssuesCollection

        ''' <summary>
        ''' Check for duplicate calnenix object by comparing against unique key. Default is True
        ''' </summary>
        ''' <remarks></remarks>
        Property DuplicateObjectCheckEnabled As Boolean

        ''' <summary>
        ''' Get String that combines the property values defined by the unique properties
        ''' </summary>
        ''' <value></value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        ReadOnly Property UniqueKey() As String

        ''' <summary>
        ''' Get String that combines the property values defined by the Sort properties
        ''' </summary>
        ''' <value></value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        ReadOnly Property GetSortKey() As String

        ''' <summary>
        ''' Returns True if this business object is using a unique key with a temporary key
        ''' </summary>
        ''' <value></value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        ReadOnly Property HasTemporaryKey() As Boolean

        ''' <summary>
        ''' Parent object to current business object instance
        ''' </summary>
        ''' <value></value>
        ''' <returns>HasTemporarykey</returns>
        ''' <remarks></remarks>
        ReadOnly Property ParentObject() As IBusinessObject


        ''' <summary>
        ''' Tree structure for business objects.  This defines each object's relationship with another based on changes to specific columns.
        ''' </summary>
        ReadOnly Property ObjectState() As BusinessObjectState

        ''' <summary>
        ''' External systems will set this value to specify that they are done creating an object to call the Validate method of the buisiness
        ''' object.  When ever this value is set to true save and query will call the Validate method for each object and set it back to false.
        ''' </summary>
        ReadOnly Property IsDirty() As Boolean

        Sub CallBuildRow()

        ''' <summary>
        ''' An Integer id, the same type IBusinessObjectCollection.IndexOfUniqueId searches by.
        ''' </summary>
        ReadOnly Property ObjectUniqueId() As Integer

        ''' <summary>
        ''' Indexed by property name and settable, so whether a property is required can change per
        ''' instance at run time.
        ''' </summary>
        Property Required(ByVal PropertyName As String) As Boolean

        ReadOnly Property RootObject() As IBusinessObject

        Property Guid() As String

        Property IsNewObjectFlag() As Boolean

        ''' <summary>
        ''' ObjectState is read-only, so state changes go only through this method.
        ''' </summary>
        Sub SetObjectState(ByVal state As BusinessObjectState)

        ''' <summary>
        ''' A property here, while the collection exposes DisableNotifyPropertyChange as a method.
        ''' </summary>
        Property DisableNotifyPropertyChange() As Boolean

        ReadOnly Property PropertiesToDefault() As List(Of String)

        ReadOnly Property ValidationIssuesForMe() As IIssuesCollection

        Property ClonedObjectHashCode() As Integer

        ReadOnly Property AddModOperatorAlias() As String

#End Region

#Region " Methods "

        ''' <summary>
        ''' Makes a permanent key unless Temporary is passed as True. HasTemporaryKey reports which
        ''' kind the object holds.
        ''' </summary>
        Sub NewKey(Optional ByVal Temporary As Boolean = False)

        ''' <summary>
        ''' Validate is a Sub that returns nothing. IsValid below is the call that returns a result.
        ''' </summary>
        Sub Validate()

        Sub SetDefaults()

        Function IsValid() As Boolean

        Overloads Function GetCommands() As IRequestSet

        ''' <summary>
        ''' Looks up by name and returns Object, so a misspelled name compiles and callers must
        ''' cast.
        ''' </summary>
        Function GetPropertyValue(ByVal PropertyName As String) As Object

        Function GetPropertyPath(ByVal PropertyName As String) As String


        ''' <summary>
        ''' Sets the value of the given property in the APIPropertyInfo to the passed in object.
        ''' </summary>
        ''' <param name="APIPropertyInfo">APIPropertyInfo</param>
        ''' <param name="Value">Object for the update.</param>
        ''' <param name="CopyRule">Default value is CopyAlways, which always writes the value.</param>
        ''' <remarks></remarks>
        Sub SetPropertyValue(ByVal APIPropertyInfo As PropertyInfo, ByVal Value As Object, _
         Optional ByVal CopyRule As ValuePropogationFlags = ValuePropogationFlags.CopyAlways)

        Sub TriggerAfterSaveEvent(ByVal [Saved] As Boolean)

        ''' <summary>
        ''' Saved is ByVal here, unlike the ByRef parameter on the collection's
        ''' TriggerBeforeSaveEvent, so no handler change reaches the caller.
        ''' </summary>
        Sub TriggerBeforeSaveEvent(ByVal [Saved] As Boolean)

        ReadOnly Property IsPropertyValueChanged(ByVal PropertyName As String) As Boolean

        ''' <summary>
        ''' Both this and IsPropertyValueChanged take the property name as a string, so a wrong name
        ''' is not caught at compile time.
        ''' </summary>
        ReadOnly Property GetOriginalPropertyValue(ByVal PropertyName As String) As Object


        Sub RestoreDeletes()

#End Region

#Region " Events "


#Region "RemoveAll"

        Sub RemoveAll()

        ''' <summary>
        ''' Validates state of data to determine if this object could be deleted.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Boolean</returns>
        ''' <remarks>An object can be deleted only if it has no external objects that are marked
        ''' as pending initial setup lines.  </remarks>
        ReadOnly Property CanDelete() As Boolean

#End Region

#Region "Clone, DeepClone, ShallowClone"

        ''' <summary>
        ''' Collection of Code Requests that will be sent to server to prefetch code data
        ''' </summary>
        ReadOnly Property ApplicationCodeRequests() As QueryRequestCollection
        ''' <summary>
        ''' The hash keys given to AddCodeRequest, in the order of their requests.
        ''' </summary>
        ReadOnly Property HashKeyList() As ArrayList

#End Region

#Region "AddCodeRequests and GetCodeInfo"

        ''' <summary>
        ''' Adds Code request to the collection
        ''' </summary>
        ''' <param name="HashKey">Key used to retrieve the code for a given property</param>
        ''' <param name="CodeRequest">Code request to the server</param>
        Sub AddCodeRequest(ByVal HashKey As String, CodeRequest As QueryRequest)

        ''' <summary>
        ''' Returns the {ICode} information corresponding to the {ICodePropertyInfo}
        ''' </summary>
        ''' <param name="oProperty"></param>
        ''' <returns>ICode</returns>
        ''' <remarks></remarks>
        Function GetCodeInfo(oProperty As ICodePropertyInfo) As ICode


        ''' <summary>
        ''' Set this property to True when codes are precached and set to False after they are fetched
        ''' else  returns false
        ''' </summary>
        Property IsCodesPrefetched() As Boolean

#End Region

#Region "SetNull"

        ''' <summary>
        ''' Clears a property by name. The Boolean result must be checked.
        ''' </summary>
        Function SetNull(ByVal PropertyName As String) As Boolean

#End Region

#Region "BusinessContext"

        Function GetCollection(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection

        Function GetCollection(ByVal oType As Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection

        ''' <summary>
        ''' Mirrors the collection's GetCollectionReadOnly, so code holding only an object can fetch
        ''' read-only collections too.
        ''' </summary>
        Function GetCollectionReadOnly(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection

        ReadOnly Property BusinessContext() As BusinessContext

#End Region

        Sub AddAppServerResourceToBeDeleted(ByVal ResourceType As UploadResourceType, ByVal Subfolder As String, ByVal FileName As String)

        ''' <summary>
        ''' Takes a property name as a string, like the other name-keyed members.
        ''' </summary>
        Sub ListPrefetched(ByVal PropertyName As String)

#End Region

        Property [ReadOnly](ByVal PropertyName As String) As Boolean
    End Interface
End Namespace
