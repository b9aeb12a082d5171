' Holds a typed collection of notification business objects on top of BusinessObjectCollection.
' InitializeClass records the list and item interfaces and resolves their concrete types at run
' time through [Global].App.GetAPITypeForInterface. The three-argument Fill clears the shared
' Filter, adds three criteria and then hands over to the parameterless Fill. The Item, Add,
' AddNew, CreateNew and Remove members cast between INotificationserviceNotification and
' IBusinessObject around the matching base members.
Imports CALNENIX.API.Core
Imports CALNENIX.API.NotificationServiceInfo

Namespace NotificationServiceInfo
    <Serializable(), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Notificationservice Notification objects"), ComponentModel.ListBindable(True)>
    Partial Public Class NotificationserviceNotifications
        Inherits BusinessObjectCollection
        Implements INotificationserviceNotifications

#Region " Constructors "
        Public Sub New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Serialization constructor; the stored data is passed straight to the base class, which
        ''' rebuilds the collection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Initialization "
        Protected Overrides Sub InitializeClass()
            ' An existing name is kept, and only an empty name gets the default.
            If Me.Name.Length = 0 Then Me.Name = "NotificationserviceNotifications"
            CALNENIXNamespace = Enumerations.NamespaceEnum.NotificationServiceInfo
            _ListInterface = GetType(INotificationserviceNotifications)
            ' The concrete list and item types depend on how the application maps each interface,
            ' so the same code can yield different classes.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(INotificationserviceNotification)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region

#Region " ItemProperty for collection "
        ' Hides the ItemProperty inherited from BindingList
        ' Returns an item passed index param for the collection
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As INotificationserviceNotification
            Get
                ' Check index boundry conditions
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' Only indexes inside the list reach this cast. With 3 items, 0 to 2 return an
                    ' item, while -1 or 3 return Nothing instead of throwing.
                    Return DirectCast(MyBase.Item(nIndex), INotificationserviceNotification)
                End If

                Return Nothing
            End Get
        End Property
#End Region

#Region " Collection Procedures "
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Fills the Collection based on arguments
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Overridable Overloads Sub Fill(ByVal NotificationId As Int64, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
            ' Clearing first stops criteria from an earlier fill from mixing with the new ones.
            Filter.Reset()

            ' Filter values are strings, so the id is converted first; for example, 42 becomes
            ' "42".
            Filter.Add("NotificationId", CStr(NotificationId))
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' Fill by Filter
            Fill()
        End Sub

#End Region

#Region " Collection Maintenance "
        Public Function Add(ByVal Item As INotificationserviceNotification) As Integer
            MyBase.Add(CType(Item, IBusinessObject))
            ' Returns the last index, so adding to a collection of two items returns 2.
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As INotificationserviceNotification
            Return DirectCast(MyBase.AddNew(), INotificationserviceNotification)
        End Function

        Public Function CreateNew() As INotificationserviceNotification Implements INotificationserviceNotifications.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' Unlike AddNew, this path marks the created object as new before returning it.
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, INotificationserviceNotification)
        End Function

        Public Sub Remove(ByVal Item As INotificationserviceNotification)
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#Region "PropertyDescriptors"
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim _APIType As Type = [Global].App.GetAPITypeForInterface(GetType(INotificationserviceNotification))
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
            ' of the item type be found as well.
            Dim _NewMethod As System.Reflection.MethodInfo = _APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            ' Without such a method, the descriptors come from standard TypeDescriptor reflection
            ' over the item type.
            If _NewMethod Is Nothing Then
                ' No "new" shared function found so just invoke the shared function from the interface based client class
                Return System.ComponentModel.TypeDescriptor.GetProperties(_APIType)
            Else
                ' Found a hider shared function so use it instead
                Return DirectCast(_NewMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region

#End Region

    End Class

End Namespace
