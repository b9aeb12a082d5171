' Builds a typed collection of volunteer service history household member view rows on top of
' BusinessObjectCollection. InitializeClass records the list and item interfaces and asks App for
' the concrete types behind them. InitializeSchema then describes the eleven value columns and six
' code columns read from the CUS_VOLUNTEER_SERVICE_HISTORY_HH_MEMBER_VW view. Fill narrows the
' collection to one service history id through the shared Filter before handing off to the base
' Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast between the item interface
' and IBusinessObject, and PropertyDescriptors supplies the item type's descriptors for data
' binding.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CustomerInfo
    ''' <Generated>
    ''' A collection of Customer Volunteer Service History Household Member View objects
    ''' </Generated>
    <Serializable(),
     System.ComponentModel.Description("A collection of Customer Volunteer Service History Household Member View objects"),
     System.ComponentModel.Bindable(True),
     System.ComponentModel.ListBindable(True)>
    Public Class CustomerVolunteerServiceHistoryHouseholdMemberViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList

#Region "Constructors"
        ''' <summary>
        ''' Creates a new Customer Volunteer Service History Household Member View collection
        ''' </summary>
        Public Sub New()
            ' No state is set here. The class-specific setup lives in the InitializeClass and
            ' InitializeSchema overrides further down.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a new Customer Volunteer Service History Household Member View collection
        ''' </summary>
        ''' <param name="OrgId">Organization Id that this collection will be working with</param>
        ''' <param name="OrgUnitId">Organization Unit Id that this collection will be working with</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Forwards the organization and organization unit ids unchanged. This class adds no
            ' checks of its own, so empty or Nothing values reach the base exactly as given.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Create a new Customer Volunteer Service History Household Member View collection
        ''' </summary>
        ''' <param name="Name">Name of the collection</param>
        ''' <param name="ParentObject">ParentObject collection will be a child of the parent object</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Forwards the collection name and parent object. InitializeClass only substitutes its
            ' default name when Me.Name is empty, so a non-empty name kept by the base is left
            ' alone.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor used by de-serialization
        ''' </summary>
        ''' <param name="info">Serialization Info object used for de-serialization</param>
        ''' <param name="context">Serialization Context used for de-serialization</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor, used together with the Serializable attribute on the
            ' class. Restoring any state is left entirely to the base.
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Initialize the Business Object Collection class
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name applies only when the current name has zero length. A non-empty
            ' name, such as one kept from the named constructor, is preserved.
            If Me.Name.Length = 0 Then
                Me.Name = "CustomerVolunteerServiceHistoryHouseholdMemberViewList" ' Do not localize
            End If

            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo

            ' _ListInterface has to be assigned before InitializeSchema reads it, because the
            ' schema name is taken from its FullName. If it were still Nothing at that point, the
            ' FullName access would throw.
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList)

            ' The concrete list type is looked up from the interface rather than named directly.
            ' Whatever mapping App holds therefore decides which class backs the list.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            ' The same interface-then-concrete-type pair is recorded for the items. Item, AddNew,
            ' CreateNew and Remove all cast to this interface, so the type App returns next must
            ' implement it or those casts fail.
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView)

            _ItemType = App.GetAPITypeForInterface(_ItemInterface)


        End Sub


        ''' <Generated>
        ''' Retrieve a reference to a Customer Volunteer Service History Household Member View object from the collection based on the position
        ''' </Generated>
        ''' <param name="nIndex">Position number of the object to retrieve</param>
        ''' <value>Index number (position) of object to retrieve a reference to</value>
        ''' <returns>Customer Volunteer Service History Household Member View object indicated by nIndex or null</returns>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList.Item
            Get
                ' Try to return the requested Customer Volunteer Service History Household Member View object
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' Bounds are checked before the cast. With three items, indexes 0 to 2 return
                    ' the stored object, while 3 or -1 fall through to Nothing instead of raising
                    ' an exception. Both sides of And are evaluated, which is harmless here
                    ' because neither has side effects. DirectCast throws if a stored object does
                    ' not implement the item interface.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView)
                End If

                Return Nothing
            End Get
        End Property

        ''' <Generated>
        ''' Fill the Customer Volunteer Service History Household Member View collection based on parameters passed in. Corresponds to stored procedures
        ''' </Generated>
        Public Overridable Overloads Sub Fill(CustomerVolunteerServiceHistoryId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList.Fill
            ' The filter is reset before the id condition is added. This keeps conditions from an
            ' earlier Fill from being combined with this one.
            Filter.Reset()
            ' The key used is the property Name of the schema's only key column (KeyPosition 1),
            ' not its database ColumnName. The Long is passed as text, so an id of 12345 is added
            ' as "12345".
            Filter.Add("CustomerVolunteerServiceHistoryId", CStr(CustomerVolunteerServiceHistoryId))

            ' The actual loading is delegated to the parameterless Fill overload, with the filter
            ' just built already in place.
            Fill()
        End Sub

        ''' <Generated>
        ''' Add a Customer Volunteer Service History Household Member View object to the collection
        ''' </Generated>
        ''' <param name="Item">Customer Volunteer Service History Household Member View object to be added to the collection</param>
        ''' <returns>Numerical position of the Customer Volunteer Service History Household Member View object within the collection</returns>
        Public Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList.Add
            ' The DirectCast to IBusinessObject throws InvalidCastException if the passed object
            ' does not implement it. A Nothing item passes the cast unchanged and is handed to the
            ' base as is.
            MyBase.Add(DirectCast(Item, IBusinessObject))
            ' The position is computed after the add. If the collection held 2 items, Count
            ' becomes 3 and 2 is returned, which is the new item's index only when the base
            ' appends at the end.
            Return Count - 1
        End Function

        ''' <Generated>
        ''' Create a new Customer Volunteer Service History Household Member View object and add it to the collection
        ''' </Generated>
        ''' <returns>Newly created Customer Volunteer Service History Household Member View object that was added to the collection</returns>
        Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList.AddNew
            ' Shadows hides the base AddNew so that callers get the item interface back. CType
            ' throws if the base returns an object that does not implement that interface.
            Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView)
        End Function

        ''' <Generated>
        ''' Create a new Customer Volunteer Service History Household Member View object ready to be added to the collection
        ''' </Generated>
        ''' <returns>Newly created Customer Volunteer Service History Household Member View object</returns>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList.CreateNew
            ' Unlike AddNew, this only creates the object and does not add it. The caller decides
            ' whether to pass it to Add later.
            Dim o As IBusinessObject = BaseCreateNew()
            ' IsNewObjectFlag is set here on the freshly created object rather than being left to
            ' BaseCreateNew, so every object handed out by CreateNew carries it as True.
            o.IsNewObjectFlag = True
            Return CType(o, CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView)
        End Function

        ''' <Generated>
        ''' Remove a Customer Volunteer Service History Household Member View object from the collection
        ''' </Generated>
        ''' <param name="Item">Customer Volunteer Service History Household Member View object to be removed from the collection</param>
        Public Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView) Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList.Remove
            ' Removal goes through the base by IBusinessObject reference. The item is cast, not
            ' looked up by any key value.
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Initializes Schema of the CustomerVolunteerServiceHistoryHouseholdMemberView Collection
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' Create a new Schema to be added to the business object of type CustomerVolunteerServiceHistoryHouseholdMemberViewList
            Dim Schema As ISchema
            ' A fresh Schema is built on every call and appended to Schemas at the end, so each
            ' call adds one more entry.
            Schema = New Schema()
            ' If not overridden, Schema Name will default to the Class Name.
            Schema.Name = _ListInterface.FullName
            ' ItemCaption is the readable label for a single row. The schema name assigned just
            ' above comes from the interface's full name, which InitializeClass must already have
            ' set.
            Schema.ItemCaption = "Customer Volunteer Service History Household Member View"
            ' If not overridden, Table Name will default to the Class Name of the business object, but be CAPITALIZED with spaces in front of each uppercase letter.
            Schema.TableName = "CUS_VOLUNTEER_SERVICE_HISTORY_HH_MEMBER_VW" ' Do not localize
            ' CBool applied to the literal text "False" yields False, so the primary search group
            ' is turned off for this schema.
            Schema.UsePrimarySearchGroup = CBool("False")

            ' Marks the source as a database view, in line with the _VW table name set above.
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
            ' oValue is reused for every value column. Each column gets a new instance before its
            ' With block, so no two schema entries share an object.
            Dim oValue As ValuePropertyInfo
            ' oCodeInfo is reused in the same way for the code columns further down, again with a
            ' new instance per column.
            Dim oCodeInfo As CodePropertyInfo


            ' Eleven value columns follow, each mapping a property Name to a view ColumnName, a
            ' .NET Type and display texts. IsRequired is left unset only on LastFirstName,
            ' ServiceEndDate and Comments.
            oValue = New LongValuePropertyInfo()
            With oValue
                            .Name = "CustomerHouseholdMemberId"
                            .ColumnName = "CUS_HH_MEMBER_ID"
                            .Type = GetType(System.Int64)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Customer Household Member Id"
                            .Description = "Customer Household Member Id"
                            .IsValueType = True
                            .IsRequired = True
                            ' 999999999999 is twelve nines. That is above the Int32 range, so VB
                            ' types the literal as Long, and it fits comfortably in Int64.
                            CType(oValue, LongValuePropertyInfo).MaxValue = 999999999999
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(oValue)
            oValue = New StringValuePropertyInfo()
            With oValue
                            .Name = "CustomerHouseholdId"
                            .ColumnName = "CUS_HOUSEHOLD_ID"
                            .Type = GetType(System.String)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Customer Household Id"
                            .Description = "Customer Household Id"
                            .IsValueType = True
                            .IsRequired = True
                            ' MaxLength is read from App.ApplicationRuntimeParameters when the
                            ' schema is built, rather than being a fixed number like the other
                            ' string columns.
                            CType(oValue, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                            ' The column is configured for upper case and front padding with the
                            ' character 0, with an empty prefix. MasterCustomerId below uses
                            ' identical settings and the same CUSTOMER_ID TypeRef, so the two
                            ' should be changed together.
                            CType(oValue, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                            CType(oValue, StringValuePropertyInfo).PaddingDirection = Enumerations.StringPaddingDirectionEnum.FrontPadded
                            CType(oValue, StringValuePropertyInfo).PaddingCharacter = "0"c
                            CType(oValue, StringValuePropertyInfo).PaddingPrefix = ""
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(oValue)
            oValue = New StringValuePropertyInfo()
            With oValue
                            .Name = "LastFirstName"
                            .ColumnName = "LAST_FIRST_NAME"
                            .Type = GetType(System.String)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Member Name"
                            .Description = "Last First Name"
                            .IsValueType = True
                            ' The name is capped at 80 characters and is optional. Its caption
                            ' (Member Name) differs from its description.
                            CType(oValue, StringValuePropertyInfo).MaxLength = 80
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "FULL_NAME"
            End With
            Schema.Add(oValue)
            oValue = New LongValuePropertyInfo()
            With oValue
                            .Name = "CustomerVolunteerServiceHistoryId"
                            .ColumnName = "CUS_VOLUNTEER_SERVICE_HISTORY_ID"
                            .Type = GetType(System.Int64)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Customer Volunteer Service History Id"
                            .Description = "Customer Volunteer Service History Id"
                            .IsValueType = True
                            .IsRequired = True
                            ' KeyPosition 1 is given only to this column, which makes
                            ' CustomerVolunteerServiceHistoryId the sole key of the schema. It is
                            ' also the property that Fill(Long) filters on.
                            .KeyPosition = 1
                            ' This uses the same twelve-nine ceiling as CustomerHouseholdMemberId,
                            ' and both share the NUMERIC_ID TypeRef.
                            CType(oValue, LongValuePropertyInfo).MaxValue = 999999999999
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(oValue)
            oValue = New StringValuePropertyInfo()
            With oValue
                            .Name = "OrganizationId"
                            .ColumnName = "ORG_ID"
                            .Type = GetType(System.String)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Organization Id"
                            .Description = "Organization Id"
                            .IsValueType = True
                            .IsRequired = True
                            ' Organization ids are limited to 8 characters and upper-cased.
                            ' OrganizationUnitId below repeats the same length, capitalization and
                            ' ORG TypeRef.
                            CType(oValue, StringValuePropertyInfo).MaxLength = 8
                            CType(oValue, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "ORG"
            End With
            Schema.Add(oValue)
            oValue = New StringValuePropertyInfo()
            With oValue
                            .Name = "OrganizationUnitId"
                            .ColumnName = "ORG_UNIT_ID"
                            .Type = GetType(System.String)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Organization Unit Id"
                            .Description = "Organization Unit Id"
                            .IsValueType = True
                            .IsRequired = True
                            CType(oValue, StringValuePropertyInfo).MaxLength = 8
                            CType(oValue, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "ORG"
            End With
            Schema.Add(oValue)
            oValue = New StringValuePropertyInfo()
            With oValue
                            .Name = "MasterCustomerId"
                            .ColumnName = "MASTER_CUSTOMER_ID"
                            .Type = GetType(System.String)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Master Customer Id"
                            .Description = "Master Customer Id"
                            .IsValueType = True
                            .IsRequired = True
                            ' The length comes from the same runtime CustomerIDLength as
                            ' CustomerHouseholdId, so both id columns grow or shrink together.
                            CType(oValue, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                            CType(oValue, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                            CType(oValue, StringValuePropertyInfo).PaddingDirection = Enumerations.StringPaddingDirectionEnum.FrontPadded
                            CType(oValue, StringValuePropertyInfo).PaddingCharacter = "0"c
                            CType(oValue, StringValuePropertyInfo).PaddingPrefix = ""
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(oValue)
            ' SubCustomerId is the only Int32 column, and unlike the two Long ids it has no
            ' MaxValue set.
            oValue = New IntegerValuePropertyInfo()
            With oValue
                            .Name = "SubCustomerId"
                            .ColumnName = "SUB_CUSTOMER_ID"
                            .Type = GetType(System.Int32)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Sub Customer Id"
                            .Description = "Sub Customer Id"
                            .IsValueType = True
                            .IsRequired = True
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(oValue)
            oValue = New DateValuePropertyInfo()
            With oValue
                            .Name = "ServiceStartDate"
                            .ColumnName = "SERVICE_START_DATE"
                            .Type = GetType(System.DateTime)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Start Date"
                            .Description = "Service Start Date"
                            .IsValueType = True
                            ' ServiceStartDate is required while ServiceEndDate below is not, so a
                            ' row may carry a start date without an end date.
                            .IsRequired = True
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "datetime"
            End With
            Schema.Add(oValue)
            oValue = New DateValuePropertyInfo()
            With oValue
                            .Name = "ServiceEndDate"
                            .ColumnName = "SERVICE_END_DATE"
                            .Type = GetType(System.DateTime)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "End Date"
                            .Description = "Service End Date"
                            .IsValueType = True
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "datetime"
            End With
            Schema.Add(oValue)
            oValue = New StringValuePropertyInfo()
            With oValue
                            .Name = "Comments"
                            .ColumnName = "COMMENTS"
                            .Type = GetType(System.String)
                            .PropertyType = Enumerations.PropertyTypeEnum.Standard
                            .Caption = "Comments"
                            .Description = "Comments"
                            .IsValueType = True
                            ' Comments are capped at 255 characters and are optional.
                            CType(oValue, StringValuePropertyInfo).MaxLength = 255
                            .AccessModifier = Enumerations.AccessModifiers.Internal
                            .TypeRef = "COMMENTS_MEDIUM"
            End With
            Schema.Add(oValue)
            ' Six code columns follow, all typed as AppCode with PropertyType Code. Each carries a
            ' Type parameter naming its code list and a SUBSYSTEM parameter of VOL. Only
            ' VolunteerTypeCode and VolunteerServiceSourceCode are marked required.
            oCodeInfo = New CodePropertyInfo()
            With oCodeInfo
                            .Name = "VolunteerTypeCode"
                            .ColumnName = "VOLUNTEER_TYPE_CODE"
                            .IsValueType = True
                            .PropertyType = Enumerations.PropertyTypeEnum.Code
                            .Type = GetType(CALNENIX.API.Core.AppCode)
                            .Caption = "Volunteer Type Code"
                            .Description = "Volunteer Type"
                            .IsRequired = True
                            .AccessModifier = Enumerations.AccessModifiers.Internal

                            ' Each CodeParameter is a name and value pair. The third argument is
                            ' False for every parameter in this schema.
                            .Parameters.Add(New CodeParameter("Type", "VOLUNTEER_TYPE", False))
                            .Parameters.Add(New CodeParameter("SUBSYSTEM", "VOL", False))
            End With
            Schema.Add(oCodeInfo)
            oCodeInfo = New CodePropertyInfo()
            With oCodeInfo
                            .Name = "VolunteerClassCode"
                            .ColumnName = "VOLUNTEER_CLASS_CODE"
                            .IsValueType = True
                            .PropertyType = Enumerations.PropertyTypeEnum.Code
                            .Type = GetType(CALNENIX.API.Core.AppCode)
                            .Caption = "Volunteer Class Code"
                            .Description = "Volunteer Class"
                            .AccessModifier = Enumerations.AccessModifiers.Internal

                            ' VolunteerClassCode has no IsRequired setting, unlike
                            ' VolunteerTypeCode above. Otherwise it follows the same pattern with
                            ' the VOLUNTEER_CLASS list.
                            .Parameters.Add(New CodeParameter("Type", "VOLUNTEER_CLASS", False))
                            .Parameters.Add(New CodeParameter("SUBSYSTEM", "VOL", False))
            End With
            Schema.Add(oCodeInfo)
            oCodeInfo = New CodePropertyInfo()
            With oCodeInfo
                            .Name = "SecurityLevelCode"
                            .ColumnName = "SECURITY_LEVEL_CODE"
                            .IsValueType = True
                            .PropertyType = Enumerations.PropertyTypeEnum.Code
                            .Type = GetType(CALNENIX.API.Core.AppCode)
                            .Caption = "Security Level Code"
                            .Description = "Security Level"
                            .AccessModifier = Enumerations.AccessModifiers.Internal

                            .Parameters.Add(New CodeParameter("Type", "SECURITY_LEVEL", False))
                            .Parameters.Add(New CodeParameter("SUBSYSTEM", "VOL", False))
            End With
            Schema.Add(oCodeInfo)
            oCodeInfo = New CodePropertyInfo()
            With oCodeInfo
                            .Name = "VolunteerLevelCode"
                            .ColumnName = "VOLUNTEER_LEVEL_CODE"
                            .IsValueType = True
                            .PropertyType = Enumerations.PropertyTypeEnum.Code
                            .Type = GetType(CALNENIX.API.Core.AppCode)
                            .Caption = "Volunteer Level"
                            .Description = "Volunteer Level"
                            .AccessModifier = Enumerations.AccessModifiers.Internal

                            .Parameters.Add(New CodeParameter("Type", "VOLUNTEER_LEVEL", False))
                            .Parameters.Add(New CodeParameter("SUBSYSTEM", "VOL", False))
            End With
            Schema.Add(oCodeInfo)
            oCodeInfo = New CodePropertyInfo()
            With oCodeInfo
                            .Name = "TerminationReasonCode"
                            .ColumnName = "TERMINATION_REASON_CODE"
                            .IsValueType = True
                            .PropertyType = Enumerations.PropertyTypeEnum.Code
                            .Type = GetType(CALNENIX.API.Core.AppCode)
                            .Caption = "Termination Reason"
                            .Description = "Termination Reason"
                            .AccessModifier = Enumerations.AccessModifiers.Internal

                            ' The termination reason is optional, so a row may have no code here.
                            .Parameters.Add(New CodeParameter("Type", "TERMINATION_REASON", False))
                            .Parameters.Add(New CodeParameter("SUBSYSTEM", "VOL", False))
            End With
            Schema.Add(oCodeInfo)
            oCodeInfo = New CodePropertyInfo()
            With oCodeInfo
                            .Name = "VolunteerServiceSourceCode"
                            .ColumnName = "VOLUNTEER_SERVICE_SOURCE_CODE"
                            .IsValueType = True
                            .PropertyType = Enumerations.PropertyTypeEnum.Code
                            .Type = GetType(CALNENIX.API.Core.AppCode)
                            .Caption = "Volunteer Service Source"
                            .Description = "Volunteer Service Source"
                            .IsRequired = True
                            .AccessModifier = Enumerations.AccessModifiers.Internal

                            ' The Type parameter is SERVICE_SOURCE rather than
                            ' VOLUNTEER_SERVICE_SOURCE, so the code list name does not follow the
                            ' property name.
                            .Parameters.Add(New CodeParameter("Type", "SERVICE_SOURCE", False))
                            .Parameters.Add(New CodeParameter("SUBSYSTEM", "VOL", False))
            End With
            ' This is the last column. After it, the finished schema is appended to the
            ' collection's Schemas.
            Schema.Add(oCodeInfo)


            ' Add the schema to the collection (you can add additional schemas to this collection)
            Me.Schemas.Add(Schema)

        End Sub

        ''' <summary>
        ''' Shared, so binding code can get item property descriptors without creating a collection
        ''' instance.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Any custom code here is not guaranteed to be maintained. However if modified it must be manually carried forward.
            Dim oType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberView))
            ' The search covers public static methods, including ones the item type inherits,
            ' through FlattenHierarchy. Static and Public must both be present, or GetMethod
            ' returns Nothing.
            Dim oInfo As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, its descriptors come from
            ' TypeDescriptor.GetProperties for that type instead.
            If oInfo Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            ' The method is static, so it is invoked with no target and no arguments. Its result
            ' must be a PropertyDescriptorCollection, or DirectCast throws.
            Return DirectCast(oInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function


    End Class

End Namespace
