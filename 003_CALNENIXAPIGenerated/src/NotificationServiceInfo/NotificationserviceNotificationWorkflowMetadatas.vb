' A typed collection of workflow metadata items built on BusinessObjectCollection. InitializeClass
' binds the list and item interfaces and resolves their concrete API types through App. The typed
' members narrow the base results to the item interface. Fill by id, Add, AddNew, CreateNew and
' Remove wrap the base operations, and the table schema comes from the other part of this partial
' class.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces


Namespace NotificationServiceInfo
#Region "Object : Notificationservice Notification Workflow Metadatas : BusinessObjectCollection"
    ''' <summary>
    ''' A collection of Notificationservice Notification Workflow Metadata objects
    ''' </summary>
    <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of Notificationservice Notification Workflow Metadata objects"), System.ComponentModel.Bindable(True)> _
    Public Class NotificationserviceNotificationWorkflowMetadatas
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadatas

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' A name that is already set is kept; only an empty name is replaced by the class
            ' name.
            If Me.Name.Length = 0 Then Me.Name = "NotificationserviceNotificationWorkflowMetadatas"
            CALNENIXNamespace = Enumerations.NamespaceEnum.NotificationServiceInfo
            ' InitializeSchema names the schema from _ListInterface, so this assignment must
            ' happen before the schema is built. The concrete list and item types come from App's
            ' interface-to-type mapping.
            _ListInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadatas)
            _ListType = App.GetAPITypeForInterface(Me._ListInterface)
            _ItemInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata)
            _ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#Region "Business Methods"

        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata
            Get
                ' Out-of-range indexes, including negative ones, return Nothing instead of
                ' throwing. And does not short-circuit, so both comparisons always run.
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    Return DirectCast((MyBase.Item(nIndex)), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata)
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal WorkflowMetadataId As System.Int64)

            ' The filter is reset first so that criteria left from an earlier fill do not combine
            ' with the id. The id is added as a string, so 42 becomes "42".
            Me.Filter.Reset()
            Me.Filter.Add("WorkflowMetadataId", CStr(WorkflowMetadataId))
            Me.Fill()
        End Sub

        Public Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata) As Integer

            MyBase.Add(Item)
            ' Reports the last index, Count - 1, as the new item's position.
            Return Me.Count - 1

        End Function

        Public Overloads Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata

            Return DirectCast(MyBase.AddNew(), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata)

        End Function

        Public Overloads Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata

            Dim Item As IBusinessObject = MyBase.BaseCreateNew()
            ' Sets IsNewObjectFlag on the object returned by BaseCreateNew; AddNew in this class
            ' does not set that flag.
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata)

        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata)

            MyBase.Remove(Item)

        End Sub

#End Region

    End Class
#End Region

End Namespace
