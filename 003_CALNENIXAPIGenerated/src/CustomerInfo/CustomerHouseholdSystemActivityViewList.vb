' Maintains a bindable, serializable list of customer household system activity view records
' mapped to the CUS_HH_SYSTEM_ACTIVITY_VW table. InitializeClass names the list and resolves the
' concrete list and item types from their interfaces through Global.App. InitializeSchema then
' describes every column, code lookup and related notification message, and it reads the
' _ListInterface that InitializeClass sets. The Fill overload turns a household id and an activity
' id into filter criteria before delegating the load to the base Fill. The typed Item, Add,
' AddNew, CreateNew and Remove members wrap base members with casts, and the shared
' PropertyDescriptors reaches the item type's descriptors through reflection.
#Region " Imports "

#End Region

Namespace CustomerInfo
#Region " CustomerHouseholdSystemActivityViewList "

    ''' <summary>
    ''' The attributes mark the list as serializable and as a bindable list source for data-binding
    ''' designers; the serialization constructor below pairs with Serializable.
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.Bindable(True), _
     System.ComponentModel.Description("A collection of Customer Household System Activity View objects"), _
     System.ComponentModel.ListBindable(True)> _
    Public Class CustomerHouseholdSystemActivityViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection

        Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityViewList


#Region " Constructor "

        ''' <summary>
        ''' The parameterless constructor adds no setup of its own and relies on the base default
        ''' constructor, which runs implicitly.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Hands the organization id and organization unit id to the base collection unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Hands a name and an owning business object to the base; a name supplied here is kept by
        ''' InitializeClass instead of the default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Uses the standard ISerializable deserialization signature and passes the stored state to
        ''' the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region


#Region " InitializeClass "

        ''' <summary>
        ''' Sets the metadata that the other members read: the schema name comes from
        ''' _ListInterface, and the item type is what new objects are created as.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced with the class name, so a name given through the
            ' (Name, ParentObject) constructor survives.
            If Me.Name.Length = 0 Then Name = "CustomerHouseholdSystemActivityViewList"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityViewList)
            ' The concrete list and item types are looked up from the interfaces through
            ' Global.App rather than fixed here, so this class names only interfaces.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region


#Region " Collection "

        ''' <summary>
        ''' Returns Nothing for an index out of range instead of throwing; with three items, indexes
        ''' 0 to 2 return items while 3 or -1 return Nothing.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' CType throws InvalidCastException if the stored object does not implement
                    ' the item interface.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView)
                End If
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' The two criteria use the schema property names CustomerHouseholdId and
        ''' CustomerActivityId, which are the two key columns, and the filter is reset first so each
        ''' call starts from just these two values.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerHouseholdId As String, ByVal CustomerActivityId As String)
            MyBase.Filter.Reset()
            MyBase.Filter.Add("CustomerHouseholdId", CustomerHouseholdId)
            MyBase.Filter.Add("CustomerActivityId", CustomerActivityId)
            ' Loading itself is delegated to the parameterless base Fill once the filter is
            ' prepared.
            Me.Fill()
        End Sub


        ''' <summary>
        ''' The returned index is computed as Count - 1 after the base Add, the last position; with
        ''' two items already present it returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView) As Integer
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            Return MyBase.Count - 1
        End Function

        ''' <summary>
        ''' Casting to BindingList(Of IBusinessObject) calls the BindingList AddNew, which adds the
        ''' new item to the list, instead of recursing into this same-named overload; the cast
        ''' requires the base collection to derive from that BindingList type.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView
            Return CType(CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView)
        End Function

        ''' <summary>
        ''' Creates an object through the base factory and flags it as new; nothing here adds it to
        ''' the list, unlike AddNew.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView
            Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView)
        End Function


        ''' <summary>
        ''' Typed counterpart of the base Remove; the item is cast to IBusinessObject so the base
        ''' overload is chosen.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView)
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

#End Region


#Region " InitializeSchema "

        ''' <summary>
        ''' Builds one schema, adds a property description for each column, code lookup and
        ''' relationship in order, and registers it with the list at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' Reads _ListInterface, so InitializeClass must already have set it, or FullName would
            ' be read from Nothing and throw.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "Customer Household System Activity View"
            schema.TableName = "CUS_HH_SYSTEM_ACTIVITY_VW"
            ' Visual Basic converts the string "False" to the Boolean False, so the primary search
            ' group is switched off.
            schema.UsePrimarySearchGroup = CType("False", Boolean)
            schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


            ' ORG_ID 
            Dim organizationId_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Organization id: required, at most 8 characters, stored in all caps, with type
            ' reference ORG.
            With organizationId_PropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True

                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.Add(organizationId_PropertyInfo)

            ' ORG_UNIT_ID 
            Dim organizationUnitId_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Organization unit id uses the same rules as the organization id and also has type
            ' reference ORG.
            With organizationUnitId_PropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True

                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.Add(organizationUnitId_PropertyInfo)

            ' MASTER_CUSTOMER_ID 
            Dim masterCustomerId_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Master customer id length is not fixed here but is read from the runtime parameter
            ' CustomerIDLength, so it follows the application's configured customer id width.
            With masterCustomerId_PropertyInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True

                .IsRequired = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
                ' Configured for left padding with the character 0 and an empty prefix, the same
                ' settings the household id uses below.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(masterCustomerId_PropertyInfo)

            ' SUB_CUSTOMER_ID 
            Dim subCustomerId_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Sub customer id is required and limited to 5 characters, with no capitalization or
            ' padding rule.
            With subCustomerId_PropertyInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True

                .IsRequired = True
                .MaxLength = 5
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(subCustomerId_PropertyInfo)

            ' CUS_HOUSEHOLD_ID 
            Dim customerHouseholdId_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Household id shares the customer id width, caps and zero-padding settings but,
            ' unlike the master customer id, is not marked required.
            With customerHouseholdId_PropertyInfo
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True

                ' Both this column and CustomerActivityId carry KeyPosition 1; they are the only
                ' properties here with a key position.
                .KeyPosition = 1
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(customerHouseholdId_PropertyInfo)

            ' CUS_ACTIVITY_ID 
            Dim customerActivityId_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Activity id is limited to 9 characters with type reference NUMERIC_ID, and has no
            ' capitalization or padding settings.
            With customerActivityId_PropertyInfo
                .Name = "CustomerActivityId"
                .ColumnName = "CUS_ACTIVITY_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Customer Activity Id"
                .Description = "Customer Activity Id"
                .IsValueType = True

                .KeyPosition = 1
                .MaxLength = 9
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(customerActivityId_PropertyInfo)

            ' LAST_FIRST_NAME 
            Dim lastFirstName_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' The caption "Household Member" is the label shown to users, while the description
            ' keeps the column meaning.
            With lastFirstName_PropertyInfo
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Household Member"
                .Description = "Last First Name"
                .IsValueType = True

                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            schema.Add(lastFirstName_PropertyInfo)

            ' ACTIVITY_DATE 
            Dim activityDate_PropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            ' Date column described with a DateValuePropertyInfo; unlike the string columns, it
            ' sets no length limit.
            With activityDate_PropertyInfo
                .Name = "ActivityDate"
                .ColumnName = "ACTIVITY_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Date"
                .Description = "Activity Date"
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(activityDate_PropertyInfo)

            ' ACTIVITY_TEXT 
            Dim activityText_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Activity text sets no MaxLength, unlike the other string columns above it.
            With activityText_PropertyInfo
                .Name = "ActivityText"
                .ColumnName = "ACTIVITY_TEXT"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Activity Text"
                .Description = "Activity Text"
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(activityText_PropertyInfo)

            ' SHIP_TO_FLAG 
            Dim shipToFlag_PropertyInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Ship-to and bill-to flags are Boolean properties sharing the YES_NO type reference.
            With shipToFlag_PropertyInfo
                .Name = "ShipToFlag"
                .ColumnName = "SHIP_TO_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Ship To"
                .Description = "Ship To"
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(shipToFlag_PropertyInfo)

            ' BILL_TO_FLAG 
            Dim billToFlag_PropertyInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With billToFlag_PropertyInfo
                .Name = "BillToFlag"
                .ColumnName = "BILL_TO_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Bill To"
                .Description = "Bill To"
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(billToFlag_PropertyInfo)

            ' CUS_ACTIVITY_MSG_ID 
            Dim activityMessageId_PropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
            ' The activity message id is an Int32 value with the NUMERIC_ID type reference and an
            ' empty description.
            With activityMessageId_PropertyInfo
                .Name = "ActivityMessageId"
                .ColumnName = "CUS_ACTIVITY_MSG_ID"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Activity Message Id"
                .Description = ""
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(activityMessageId_PropertyInfo)

            ' NTS_SENT_MESSAGE_UNIQUE_ID 
            Dim nTSSentMessageUniqueID_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' This value is the parent side of the NotificationSentMessage relationship pair
            ' defined at the end of the schema.
            With nTSSentMessageUniqueID_PropertyInfo
                .Name = "NTSSentMessageUniqueID"
                .ColumnName = "NTS_SENT_MESSAGE_UNIQUE_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Notification Sent Message Unique ID"
                .Description = ""
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(nTSSentMessageUniqueID_PropertyInfo)

            ' MKT800_EMAIL_MESSAGE_CODE 
            Dim mKT800EmailMessageCode_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' The caption repeats the property name; values are limited to 24 characters and
            ' stored in all caps.
            With mKT800EmailMessageCode_PropertyInfo
                .Name = "MKT800EmailMessageCode"
                .ColumnName = "MKT800_EMAIL_MESSAGE_CODE"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "MKT800EmailMessageCode"
                .Description = ""
                .IsValueType = True

                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            schema.Add(mKT800EmailMessageCode_PropertyInfo)

            ' KEY_CODE 
            Dim keyCode_PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Key code has no length or capitalization rule, only the varchar type reference.
            With keyCode_PropertyInfo
                .Name = "KeyCode"
                .ColumnName = "KEY_CODE"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Key Code"
                .Description = "This property gives the Key Code Value"
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.Add(keyCode_PropertyInfo)

            ' ACTIVITY_CODE CodeProperty
            Dim activityCode_PropertyInfo As New CALNENIX.API.Core.CodePropertyInfo
            ' Code property whose values are AppCode objects, looked up with the parameters Type
            ' ACTIVITY and Subsystem CUS; it is the only code property marked required.
            With activityCode_PropertyInfo
                .Name = "ActivityCode"
                .ColumnName = "ACTIVITY_CODE"

                ' Data Settings
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)

                ' UI Settings
                .Caption = "Activity"
                .Description = "Activity"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New Core.CodeParameter("Type", "ACTIVITY", False))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
            End With
            schema.Add(activityCode_PropertyInfo)

            ' ACTIVITY_SUBCODE CodeProperty
            Dim activitySubcode_PropertyInfo As New CALNENIX.API.Core.CodePropertyInfo
            ' Sub-activity lookups add a Code parameter whose value matches the ColumnName of
            ' ActivityCode, tying the subcode list to that column, alongside the same Type and
            ' Subsystem values.
            With activitySubcode_PropertyInfo
                .Name = "ActivitySubcode"
                .ColumnName = "ACTIVITY_SUBCODE"

                ' Data Settings
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)

                ' UI Settings
                .Caption = "Sub-Activity"
                .Description = "Activity Subcode"
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New Core.CodeParameter("Type", "ACTIVITY", False))
                .Parameters.Add(New Core.CodeParameter("Code", "ACTIVITY_CODE", False))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
            End With
            schema.Add(activitySubcode_PropertyInfo)

            ' SUBSYSTEM CodeProperty
            Dim subsystem_PropertyInfo As New CALNENIX.API.Core.CodePropertyInfo
            ' Subsystem is typed as AppSubsystem rather than AppCode and passes no lookup
            ' parameters.
            With subsystem_PropertyInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"

                ' Data Settings
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppSubsystem)

                ' UI Settings
                .Caption = "Subsystem"
                .Description = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            schema.Add(subsystem_PropertyInfo)

            ' NotificationSentMessage ListProperty
            Dim notificationSentMessage_PropertyInfo As New CALNENIX.API.Core.ListPropertyInfo
            ' Describes a relationship rather than a column, so it has no ColumnName and
            ' IsValueType is False.
            With notificationSentMessage_PropertyInfo
                .Name = "NotificationSentMessage"
                .Type = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)

                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Relationship

                ' UI Settings
                .Caption = "Notification Sent Message"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages)
                ' MinOccurs 0 and MaxOccurs 1 allow no related message or exactly one per activity
                ' row.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Pairs this object's NTSSentMessageUniqueID with the child's Uniqueid, with the
                ' propagation flag set to PropagateToChild.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("NTSSentMessageUniqueID", "Uniqueid", True, CALNENIX.Enumerations.ValuePropogationFlags.PropagateToChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation

                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            schema.Add(notificationSentMessage_PropertyInfo)

            ' The schema is added to Schemas only after every property description is in place.
            Me.Schemas.Add(schema)

        End Sub

#End Region


#Region " Property Descriptors "

        ''' <summary>
        ''' Shared, so callers can get the item columns without an instance; it resolves the
        ''' concrete item type the same way InitializeClass does.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView))
            ' FlattenHierarchy lets a public shared PropertyDescriptors method declared on a base
            ' class of the item type be found too.
            Dim mInf As System.Reflection.MethodInfo = objType.GetMethod( _
                "PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
                System.Reflection.BindingFlags.Public Or _
                System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type offers no such method, the descriptors come from the standard
            ' TypeDescriptor lookup on that type.
            If mInf Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' The method is shared, so it is invoked with a Nothing target and no arguments,
                ' and its result is cast to a PropertyDescriptorCollection.
                Return CType(mInf.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

#End Region
End Namespace
