' Defines a data-bound collection and item pair for rows of the
' NTS_NOTIFICATION_SENT_MESSAGE_DETAIL table, built on the framework's BusinessObjectCollection
' and BusinessObject. The collection's InitializeClass resolves the concrete list and item types
' through App.GetAPITypeForInterface, and InitializeSchema describes the table's columns, key
' order and value limits. Fill(MessageId, MasterCustomerId, SubCustomerId) loads rows by resetting
' the shared Filter, adding those three key values and then calling the base Fill. Items expose
' each column read-only through Getter, using the same property names the schema declares. The
' collection's PropertyDescriptors forwards to the item type's static PropertyDescriptors, which
' returns the bindable properties in schema order.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.NotificationServiceInfo
Imports CALNENIX.API.Interfaces
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace NotificationServiceInfo
    ''' <summary>
    ''' Typed collection of sent-message detail items; the Shadows and Overloads members below only
    ''' narrow the base collection's members to INotificationserviceNotificationSentMessageDetail.
    ''' </summary>
    <Serializable>
    <Bindable(True)>
    <ListBindable(True)>
    <Description("A collection of Notificationservice Notification Sent Message Detail objects")>
    Public Class NotificationserviceNotificationSentMessageDetails
        Inherits BusinessObjectCollection
        Implements INotificationserviceNotificationSentMessageDetails

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor with the signature .NET serialization uses to rebuild the collection from
        ''' SerializationInfo; all state handling is left to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' A name supplied through the Name/ParentObject constructor is kept; the default name
            ' is set only when Name is still empty.
            If Name.Length = 0 Then
                Name = "NotificationserviceNotificationSentMessageDetails"
            End If
            CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
            _ListInterface = GetType(INotificationserviceNotificationSentMessageDetails)
            ' The concrete types come from App's interface-to-type mapping rather than from this
            ' class, so the base collection works with whatever type App returns for each
            ' interface. Each interface field must be set before its lookup.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(INotificationserviceNotificationSentMessageDetail)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0 to 2
        ''' return items, while -1 and 3 both return Nothing.
        ''' </summary>
        Default Shadows Public ReadOnly Property Item(ByVal nIndex As Integer) As INotificationserviceNotificationSentMessageDetail
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), INotificationserviceNotificationSentMessageDetail)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Loads by the three columns the schema marks as key positions 1 to 3.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MessageId As Int64, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
            ' Reset clears criteria left by an earlier Fill, so the filters from successive calls
            ' do not accumulate.
            Filter.Reset()
            Filter.Add("MessageId", MessageId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            Filter.Add("SubCustomerId", SubCustomerId)
            ' Runs the base Fill only after all three criteria are in place.
            Fill()
        End Sub

        Public Shadows Function Add(ByVal Item As INotificationserviceNotificationSentMessageDetail) As Integer Implements INotificationserviceNotificationSentMessageDetails.Add
            MyBase.Add(Item)
            ' Reports the index as Count - 1, the last position after the base Add. For example,
            ' adding to a collection of 2 items returns 2.
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As INotificationserviceNotificationSentMessageDetail Implements INotificationserviceNotificationSentMessageDetails.AddNew
            Return DirectCast(MyBase.AddNew(), INotificationserviceNotificationSentMessageDetail)
        End Function

        Public Function CreateNew() As INotificationserviceNotificationSentMessageDetail Implements INotificationserviceNotificationSentMessageDetails.CreateNew
            ' BaseCreateNew builds the object. This method only sets IsNewObjectFlag on it and
            ' returns it cast to the item interface.
            Dim Item As IBusinessObject = BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, INotificationserviceNotificationSentMessageDetail)
        End Function

        Public Overloads Sub Remove(ByVal Item As INotificationserviceNotificationSentMessageDetail) Implements INotificationserviceNotificationSentMessageDetails.Remove
            MyBase.Remove(Item)
        End Sub
        ''' <summary>
        ''' Builds the single schema that maps property names to columns. These names are the same
        ''' strings used by Fill's filter and by the item getters.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Schema : With Schema
                .Name = _ListInterface.FullName
                .ItemCaption = "Notificationservice Notification Sent Message Detail"
                .TableName = "NTS_NOTIFICATION_SENT_MESSAGE_DETAIL"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table

                Dim MessageId As New LongValuePropertyInfo : With MessageId
                    .Name = "MessageId"
                    .ColumnName = "MESSAGE_ID"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.Data
                    .Caption = "Message Id"
                    .Description = "Message Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' Key positions 1 to 3 (MessageId, MasterCustomerId, SubCustomerId) give the
                    ' order of the composite key.
                    .KeyPosition = 1
                    ' Values are limited to 12 digits either side of zero, which is far narrower
                    ' than the Int64 range.
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(MessageId)

                Dim MasterCustomerId As New StringValuePropertyInfo : With MasterCustomerId
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Data
                    .Caption = "Customer ID"
                    .Description = "Master Customer Id"
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 2
                    ' The length comes from runtime parameters, so it reflects App's configuration
                    ' at the moment the schema is built.
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = StringPaddingDirectionEnum.None
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                .Add(MasterCustomerId)

                Dim SubCustomerId As New IntegerValuePropertyInfo : With SubCustomerId
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.Data
                    .Caption = "Sub ID"
                    .Description = "Sub Customer Id"
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 3
                    ' Limited to the range -999 to 999.
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(SubCustomerId)

                Dim AddedBy As New StringValuePropertyInfo : With AddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Data
                    .Caption = "Added By"
                    .Description = "Added By"
                    .IsValueType = True
                    ' AddedBy is required but has no default here, unlike AddedOn.
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(AddedBy)

                Dim AddedOn As New DateValuePropertyInfo : With AddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.Data
                    .Caption = "Added On"
                    .Description = "Added On"
                    .IsValueType = True
                    .IsRequired = True
                    ' Date.Today is read when InitializeSchema runs, not when a row is created.
                    ' Date.Today already has a midnight time, so calling .Date leaves it
                    ' unchanged.
                    .DefaultValue = Date.Today.Date
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(AddedOn)

                ' Unlike the Added pair, neither Changed column is marked required or given a
                ' default.
                Dim ChangedBy As New StringValuePropertyInfo : With ChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Data
                    .Caption = "Changed By"
                    .Description = "Changed By"
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(ChangedBy)

                Dim ChangedOn As New DateValuePropertyInfo : With ChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.Data
                    .Caption = "Changed On"
                    .Description = "Changed On"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(ChangedOn)

                Dim ConcurrencyId As New LongValuePropertyInfo : With ConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.Data
                    .Caption = "Concurrency Id"
                    .Description = "Concurrency Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' A new row starts with concurrency value 0. It has the same 12-digit limits
                    ' as MessageId.
                    .DefaultValue = 0
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(ConcurrencyId)

            End With
            ' The schema becomes available to the base collection only after it is added to
            ' Schemas.
            Schemas.Add(Schema)

        End Sub
        ''' <summary>
        ''' Resolves the item type through App and uses its public static PropertyDescriptors if it
        ''' has one. FlattenHierarchy lets an inherited static method qualify. If no such method
        ''' exists, it falls back to TypeDescriptor.GetProperties on that type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim T As Type = App.GetAPITypeForInterface(GetType(INotificationserviceNotificationSentMessageDetail))
            Dim mInfo As MethodInfo = T.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)
            If (mInfo Is Nothing) Then
                Return TypeDescriptor.GetProperties(T)
            Else
                ' Invoked with no instance and no arguments because the method looked up is static
                ' and takes no parameters.
                Return DirectCast(mInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

    End Class

    ''' <summary>
    ''' Single sent-message detail item. Every public property is read-only and is read through
    ''' Getter by its schema name.
    ''' </summary>
    <Serializable>
    <Description("Notificationservice Notification Sent Message Detail")>
    Public Class NotificationserviceNotificationSentMessageDetail
        Inherits BusinessObject
        Implements INotificationserviceNotificationSentMessageDetail

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Creates an item tied to a container but with no DataRow behind it.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Links the item back to its collection class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(NotificationserviceNotificationSentMessageDetails)
            End Get
        End Property

        Public Overridable ReadOnly Property MessageId() As Int64 Implements INotificationserviceNotificationSentMessageDetail.MessageId
            Get
                ' The string passed to Getter must match the schema's Name for that column. The
                ' same pattern holds for every property below.
                Return Getter("MessageId")
            End Get
        End Property

        Public Overridable ReadOnly Property MasterCustomerId() As String Implements INotificationserviceNotificationSentMessageDetail.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements INotificationserviceNotificationSentMessageDetail.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements INotificationserviceNotificationSentMessageDetail.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements INotificationserviceNotificationSentMessageDetail.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements INotificationserviceNotificationSentMessageDetail.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements INotificationserviceNotificationSentMessageDetail.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements INotificationserviceNotificationSentMessageDetail.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Names(7) declares 8 elements, indexes 0 to 7, one for each schema property.
            Dim Names(7) As String
            ' Only properties carrying BindableAttribute(True) pass the filter in
            ' TypeCache.GetProperties.
            Dim Attributes(0) As Attribute : Attributes(0) = New BindableAttribute(True)
            Dim d As PropertyDescriptorCollection : With [Global].App
                Names(0) = "MessageId"
                Names(1) = "MasterCustomerId"
                Names(2) = "SubCustomerId"
                Names(3) = "AddedBy"
                Names(4) = "AddedOn"
                Names(5) = "ChangedBy"
                Names(6) = "ChangedOn"
                Names(7) = "ConcurrencyId"


                ' Descriptors are read from the type App maps to the item interface, which may
                ' differ from this class.
                d = .TypeCache.GetProperties(.GetAPITypeForInterface(GetType(INotificationserviceNotificationSentMessageDetail)), Attributes)
            End With
            ' Sort(Names) puts the listed properties first, in schema order. Any other returned
            ' properties follow in alphabetical order.
            Return d.Sort(Names)
        End Function

    End Class


End Namespace
