' Keeps a typed, bindable, serializable list of fund raising event invite list detail objects on
' top of BusinessObjectCollection, and describes how each item maps to the
' FND_EVENT_INVITE_LIST_DETAIL table. InitializeClass records the list and item interfaces and
' asks App for the concrete types behind them. InitializeSchema then builds one Schema from those
' interfaces: column-backed value properties, three association relationships and two properties
' with no column. The typed members (the indexer, Add, AddNew, CreateNew, Remove, and Fill by id)
' wrap the base collection and cast to the item interface, so callers never handle the concrete
' item type. PropertyDescriptors gives data binding the item's property descriptors without a live
' instance.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports CALNENIX.API.Core
Namespace FundRaisingInfo
    ''' -----------------------------------------------------------------------------
    ''' 
    ''' <summary>
    ''' A collection of Fund Raising Event Invite List Detail objects
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Serializable(), ListBindable(True), Bindable(True), Description("A collection of Fund Raising Event Invite List Detail objects")>
    Public Class FundRaisingEventInviteListDetails
        Inherits BusinessObjectCollection
        Implements API.FundRaisingInfo.IFundRaisingEventInviteListDetails

#Region "Class Overrides"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' The name and parent go to the base constructor. InitializeClass only fills in a default
        ''' name when Name is empty, so a name set here is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ' Deserialization constructor
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            ' Pairs with the Serializable attribute, letting the base rebuild the collection from
            ' a serialized stream.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' The order of these steps matters. Each concrete type is looked up from the interface
        ''' assigned on the line just before it, so a list or item type read before its interface is
        ''' set would resolve the wrong interface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A default name is set only when none has been given, so a name that is already set
            ' survives.
            If Me.Name.Length = 0 Then
                Me.Name = "FundRaisingEventInviteListDetails"
            End If
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(API.FundRaisingInfo.IFundRaisingEventInviteListDetails)
            ' App maps the interface to its concrete type, which lets this project code against
            ' interfaces while App decides which class is actually built.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.FundRaisingInfo.IFundRaisingEventInviteListDetail)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
        ''' 2 return a cast item, while -1 or 3 return Nothing, so callers must check for Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.FundRaisingInfo.IFundRaisingEventInviteListDetail
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), API.FundRaisingInfo.IFundRaisingEventInviteListDetail)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Filter.Reset clears any earlier criteria before the key is added, so the fill that
        ''' follows is narrowed by this id alone and not by leftovers from an earlier query. The id
        ''' is sent as text, so 42 becomes "42".
        ''' </summary>
        Public Overridable Overloads Sub Fill(FundRaisingEventInviteListDetailId As Long)
            Filter.Reset()
            Filter.Add("FundRaisingEventInviteListDetailId", CStr(FundRaisingEventInviteListDetailId))
            Fill()
        End Sub

        ''' <summary>
        ''' The returned index is Count - 1 taken after the base Add, which assumes the item was
        ''' appended at the end. Adding to an empty list returns 0, and adding to a list of five
        ''' returns 5.
        ''' </summary>
        Public Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingEventInviteListDetail) As Integer Implements API.FundRaisingInfo.IFundRaisingEventInviteListDetails.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' The base creates the new item and this method casts it to the item interface for typed
        ''' callers.
        ''' </summary>
        Public Function AddNew() As API.FundRaisingInfo.IFundRaisingEventInviteListDetail Implements API.FundRaisingInfo.IFundRaisingEventInviteListDetails.AddNew
            Return CType(MyBase.AddNew, API.FundRaisingInfo.IFundRaisingEventInviteListDetail)
        End Function

        ''' <summary>
        ''' The object comes from BaseCreateNew and is flagged as new before it is returned. No Add
        ''' call is made here, unlike AddNew.
        ''' </summary>
        Public Function CreateNew() As API.FundRaisingInfo.IFundRaisingEventInviteListDetail Implements API.FundRaisingInfo.IFundRaisingEventInviteListDetails.CreateNew
            Dim oNew As IBusinessObject = MyBase.BaseCreateNew
            oNew.IsNewObjectFlag = True
            Return CType(oNew, API.FundRaisingInfo.IFundRaisingEventInviteListDetail)
        End Function

        ''' <summary>
        ''' Takes the typed item so the interface's Remove is satisfied, and hands it to the base
        ''' collection.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As API.FundRaisingInfo.IFundRaisingEventInviteListDetail) Implements API.FundRaisingInfo.IFundRaisingEventInviteListDetails.Remove
            MyBase.Remove(Item)
        End Sub

        ''' * Schema can be used at runtime to access property definitions and relationships
        Protected Overrides Sub InitializeSchema()
            ' The schema is named after the list interface's full name, so it depends on
            ' InitializeClass having set _ListInterface first.
            Dim oSchema As ISchema = New Schema
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Fund Raising Event Invite List Detail"
            oSchema.TableName = "FND_EVENT_INVITE_LIST_DETAIL"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' The primary key sits at key position 1. It is auto-numbered with the number
            ' generated upfront, and it must lie between 0 and 999999999999 (twelve digits).
            Dim oFundRaisingEventInviteListDetailId As New LongValuePropertyInfo
            With oFundRaisingEventInviteListDetailId
                .Name = "FundRaisingEventInviteListDetailId"
                .ColumnName = "FND_EVENT_INVITE_LIST_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Invite List Detail Id"
                .Description = "Invite List Detail Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "BIGINT"
            End With
            ' Add to schema
            oSchema.Add(oFundRaisingEventInviteListDetailId)


            ' Required foreign value; the EventDetail relationship below matches on this property.
            Dim oFundRaisingEventDetailId As New LongValuePropertyInfo
            With oFundRaisingEventDetailId
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Fund Raising Event Detail Id"
                .Description = "Fund Raising Event Detail Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "BIGINT"
            End With
            ' Add to schema
            oSchema.Add(oFundRaisingEventDetailId)


            ' Required text, at most 50 characters.
            Dim oAttendanceListName As New StringValuePropertyInfo
            With oAttendanceListName
                .Name = "AttendanceListName"
                .ColumnName = "ATTENDANCE_LIST_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Attendance List Name"
                .Description = "Attendance List Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            ' Add to schema
            oSchema.Add(oAttendanceListName)


            ' Required customer id whose maximum length comes from the runtime parameter
            ' CustomerIDLength, not a fixed number. The schema marks it for uppercase and leading
            ' '0' padding with no prefix. With a length of 6, 123 would be described as 000123.
            Dim oMasterCustomerId As New StringValuePropertyInfo
            With oMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Leading
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "CUSTOMER_ID"
            End With
            ' Add to schema
            oSchema.Add(oMasterCustomerId)


            ' Ranges from 0 to 999. Together with MasterCustomerId it forms the two-part link used
            ' by the CustomerInfo relationship.
            Dim oSubCustomerId As New IntegerValuePropertyInfo
            With oSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "SUB_SEQUENCE"
            End With
            ' Add to schema
            oSchema.Add(oSubCustomerId)


            ' Audit field for the creating user, held in ADDOPER. It is required, uppercase and at
            ' most 20 characters.
            Dim oAddedBy As New StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "USER_ID"
            End With
            ' Add to schema
            oSchema.Add(oAddedBy)
            ' The default is computed as Date.Today when InitializeSchema runs, not when a record
            ' is created. A schema built on one day keeps that day's date as its default until the
            ' schema is built again.
            Dim oAddedOn As New DateValuePropertyInfo
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = Date.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "datetime"
            End With
            ' Add to schema
            oSchema.Add(oAddedOn)


            ' Audit field for the last modifier. Unlike AddedBy, no IsRequired is set on ChangedBy
            ' or ChangedOn.
            Dim oChangedBy As New StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "USER_ID"
            End With
            ' Add to schema
            oSchema.Add(oChangedBy)
            Dim oChangedOn As New DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "datetime"
            End With
            ' Add to schema
            oSchema.Add(oChangedOn)

            ' Required, defaults to 0, and uses the same 0 to 999999999999 range as the id fields.
            Dim oConcurrencyId As New LongValuePropertyInfo
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "CONCURRENCY_ID"
            End With
            ' Add to schema
            oSchema.Add(oConcurrencyId)
            ' Formatted like a customer id: uppercase with leading zeros, its length taken from
            ' CustomerIDLength and the CUSTOMER_ID type ref. Unlike MasterCustomerId it is not
            ' required, and the FundRaisingFunctionInfo relationship matches on it.
            Dim oFundRaisingEventMasterId As New StringValuePropertyInfo
            With oFundRaisingEventMasterId
                .Name = "FundRaisingEventMasterId"
                .ColumnName = "FND_EVENT_MASTER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "FundRaising Event Master"
                .Description = "FundRaising Event Master"
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Leading
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Open
                .TypeRef = "CUSTOMER_ID"
            End With
            ' Add to schema
            oSchema.Add(oFundRaisingEventMasterId)
            ' Relationship property with no column of its own. It links to at most one event
            ' detail (MinOccurs 0, MaxOccurs 1) as an association.
            Dim oEventDetail As New ListPropertyInfo
            With oEventDetail
                .Name = "EventDetail"
                .Type = GetType(API.FundRaisingInfo.IFundRaisingEventDetail)
                .PropertyType = Enumerations.PropertyTypeEnum.Relationship
                .Caption = "Event Detail"
                .Description = "Display the Event Details"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingEventDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' Both the local and target property names are FundRaisingEventDetailId, and
                ' values are flagged to propagate from parent to child.
                .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = Enumerations.AccessModifiers.Open
            End With
            ' Add to Schema
            oSchema.Add(oEventDetail)
            ' At most one customer, matched on both MasterCustomerId and SubCustomerId. Both pairs
            ' are needed because neither value alone is given as the link.
            Dim oCustomerInfo As New ListPropertyInfo
            With oCustomerInfo
                .Name = "CustomerInfo"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.Relationship
                .Caption = "Customer Details"
                .Description = "Display Customer Details"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = Enumerations.AccessModifiers.Open
            End With
            ' Add to Schema
            oSchema.Add(oCustomerInfo)

            ' Although it is named FundRaisingFunctionInfo, this relationship targets the event
            ' master collection and matches on FundRaisingEventMasterId, with at most one master.
            Dim oFundRaisingFunctionInfo As New ListPropertyInfo
            With oFundRaisingFunctionInfo
                .Name = "FundRaisingFunctionInfo"
                .Type = GetType(API.FundRaisingInfo.IFundRaisingEventMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.Relationship
                .Caption = "FundRaising Function Info"
                .Description = "FundRaising Function Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingEventMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = Enumerations.AccessModifiers.Open
            End With
            ' Add to Schema
            oSchema.Add(oFundRaisingFunctionInfo)

            ' No ColumnName is set on this property, unlike the table-backed ones above. It
            ' defaults to False and is captioned "Select".
            Dim oSelectForInvite As New BooleanValuePropertyInfo
            With oSelectForInvite
                .Name = "SelectForInvite"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Select"
                .Description = "Select"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Open
                .DefaultValue = False
            End With
            ' Add to schema
            oSchema.Add(oSelectForInvite)
            ' Like SelectForInvite, it has no ColumnName. It also has no MaxLength or IsRequired.
            Dim oInviteeName As New StringValuePropertyInfo
            With oInviteeName
                .Name = "InviteeName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Invitee Name"
                .Description = "Invitee Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Open
            End With
            ' Add to schema
            oSchema.Add(oInviteeName)
            ' Registered only after every property has been added, so the collection's Schemas
            ' receives a complete definition.
            Schemas.Add(oSchema)
        End Sub
#End Region

        ''' <summary>
        ''' Shared, so binding code can get the item's descriptors without creating a collection or
        ''' an item.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim oMethod As Reflection.MethodInfo
            Dim oType As Type = App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingEventInviteListDetail))
            ' FlattenHierarchy with Static lets the lookup find a public shared
            ' PropertyDescriptors declared on a base class of the concrete item type.
            oMethod = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, the fallback is the standard TypeDescriptor
            ' properties of the concrete type.
            If oMethod Is Nothing Then
                Return TypeDescriptor.GetProperties(oType)
            End If
            ' Invoke gets Nothing for the target because the method is shared, and Nothing for the
            ' arguments because it takes none. Its result is cast to the descriptor collection.
            Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class
End Namespace
