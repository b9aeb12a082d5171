' Holds a typed list of volunteer job-hours-worked records on top of the core business object
' collection, exposing every item through the item interface rather than the base object type.
' InitializeClass resolves the list and item interfaces to concrete types through App, and
' InitializeSchema then reads _ListInterface.FullName, so the class setup must run before the
' schema is built. InitializeSchema describes one table and each of its columns as property info
' objects and adds that single schema to the base Schemas. Fill(id) narrows the shared Filter to
' one key value and then loads through the base Fill, while PropertyDescriptors gives binding
' metadata for the item type without needing an instance.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core

Namespace CustomerInfo

''' <summary>
''' The Serializable attribute is paired with the SerializationInfo constructor below, and the
''' binding attributes let designers treat the whole list as a bindable data source.
''' </summary>
<Serializable()> _
<Bindable(True), ListBindable(True)> _
<Description("A collection of Customer Volunteer Job Hours Worked objects")> _
Public Class CustomerVolunteerJobHoursWorkedList
	Inherits API.Core.BusinessObjectCollection
	Implements API.CustomerInfo.ICustomerVolunteerJobHoursWorkedList
	
	''' <summary>
	''' The base parameterless constructor is called implicitly, so all setup for a list made this
	''' way comes from the base class.
	''' </summary>
	Public Sub New()
	End Sub
	
	''' <summary>
	''' Passes the organization and organization unit straight to the base, which keeps whatever
	''' scope they set; this class does no checks of its own on either value.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	
	''' <summary>
	''' Passes a name and an owning business object to the base; InitializeClass only replaces the
	''' name when it is empty, so a name given here is kept.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
		MyBase.new(Name, ParentObject)
	End Sub

	''' <summary>
	''' This constructor is used to deserialize the list object
	''' </summary>
	''' <param name="info">Provides a container for SerializationEntry objects.</param>
	''' <param name="context">Provides the context for the serialization.</param>
	''' <remarks></remarks>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' Restores the list from serialized data entirely through the base; no field of this class
		' is read from info here.
		MyBase.New(info, context)
	End Sub


	Protected Overrides Sub InitializeClass()
		' An empty name falls back to the class name, and an existing name is left alone; the
		' check reads Name.Length, so Name is expected to be non-null by now.
		If Me.Name.Length = 0 Then
			Me.Name = "CustomerVolunteerJobHoursWorkedList"
		End If
		' Marks which API namespace this list belongs to, set on the base before the types are
		' resolved.
		MyBase.CalnenixNamespace = Enumerations.NamespaceEnum.CustomerInfo
		_ListInterface = GetType(API.CustomerInfo.ICustomerVolunteerJobHoursWorkedList)
		' The concrete list and item types are looked up from their interfaces at run time through
		' App, not named here, so whichever types App maps to these interfaces are the ones used.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(API.CustomerInfo.ICustomerVolunteerJobHoursWorked)
		' The item type is set through MyBase, while the other three fields are referenced without
		' a qualifier; all four must be set before InitializeSchema uses _ListInterface.
		MyBase._ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

    Public ReadOnly Property Item(ByVal nIndex As Integer) As API.CustomerInfo.ICustomerVolunteerJobHoursWorked Implements API.CustomerInfo.ICustomerVolunteerJobHoursWorkedList.Item
        Get
            ' An index out of range gives Nothing instead of an exception: with three items,
            ' indexes 0 to 2 return items, while 3 or -1 return Nothing, so callers must test the
            ' result. The bound is checked against Items.Count even though the value comes from
            ' MyBase.Item.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), API.CustomerInfo.ICustomerVolunteerJobHoursWorked)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal VolCustomerJobHoursId As Long) Implements API.CustomerInfo.ICustomerVolunteerJobHoursWorkedList.Fill
        ' Reset runs before Add so that VolCustomerJobHoursId is the only criterion this overload
        ' sets. The filter name is the schema property Name, not the column name
        ' VOL_CUSTOMER_JOB_HOURS_ID.
        Filter.Reset()
        Filter.Add("VolCustomerJobHoursId", VolCustomerJobHoursId)
        ' The parameterless base Fill does the loading using the filter just built.
        Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As API.CustomerInfo.ICustomerVolunteerJobHoursWorked) As Integer Implements API.CustomerInfo.ICustomerVolunteerJobHoursWorkedList.Add
        MyBase.Add(Item)
        ' The returned index is Count - 1 after the base add, the last position: a list holding
        ' two items before the call returns 2.
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As API.CustomerInfo.ICustomerVolunteerJobHoursWorked Implements API.CustomerInfo.ICustomerVolunteerJobHoursWorkedList.AddNew
        ' The base creates the new item, and the cast to the item interface relies on _ItemType
        ' being set in InitializeClass.
        Return CType(MyBase.AddNew(), API.CustomerInfo.ICustomerVolunteerJobHoursWorked)
    End Function

    Public Overloads Function CreateNew() As API.CustomerInfo.ICustomerVolunteerJobHoursWorked Implements API.CustomerInfo.ICustomerVolunteerJobHoursWorkedList.CreateNew
        ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself, so
        ' the object is explicitly marked new before the caller gets it.
        Dim oItem As API.Core.IBusinessObject = MyBase.BaseCreateNew()
        oItem.IsNewObjectFlag = True
        Return CType(oItem, API.CustomerInfo.ICustomerVolunteerJobHoursWorked)
    End Function

    Public Overloads Sub Remove(ByVal Item As API.CustomerInfo.ICustomerVolunteerJobHoursWorked) Implements API.CustomerInfo.ICustomerVolunteerJobHoursWorkedList.Remove
        ' Removal is left fully to the base; this overload only narrows the parameter type to the
        ' item interface.
        MyBase.Remove(Item)
    End Sub

	Protected Overrides Sub InitializeSchema()
        Dim colSchema As API.Core.ISchema = New Schema()
        ' The schema is named after the list interface's full name, which is why _ListInterface
        ' must already be set.
        colSchema.Name = _ListInterface.FullName
        colSchema.ItemCaption = "Customer Volunteer Job Hours Worked"
        colSchema.TableName = "CUS_VOLUNTEER_JOB_HOURS_WORKED"
        ' The schema maps to the table CUS_VOLUNTEER_JOB_HOURS_WORKED as a plain table, and every
        ' column below is marked ReadOnly.
        colSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

        Dim oVolCustomerJobHoursId As New API.Core.LongValuePropertyInfo()
        With oVolCustomerJobHoursId
            .Name = "VolCustomerJobHoursId"
            .ColumnName = "VOL_CUSTOMER_JOB_HOURS_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Vol Customer Job Hours Id"
            .Description = "This value property displays the ID of the volunteer customer job hours worked."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 is set only on this property in the schema, so this one column is the
            ' record key, the same value Fill(id) filters on.
            .KeyPosition = 1
            ' The range is twelve nines either side of zero, and the same bounds are used for
            ' every Long id in this schema.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        colSchema.Add(oVolCustomerJobHoursId)

        Dim oVolCustomerJobAssignmentId As New API.Core.LongValuePropertyInfo()
        With oVolCustomerJobAssignmentId
            .Name = "VolCustomerJobAssignmentId"
            .ColumnName = "VOL_CUSTOMER_JOB_ASSIGNMENT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Vol Customer Job Assignment Id"
            .Description = "This value property displays the volunteer customer job assignment ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        colSchema.Add(oVolCustomerJobAssignmentId)

        Dim oOrganizationId As New API.Core.StringValuePropertyInfo()
        With oOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Organization ids are capped at 8 characters and uppercased, and the organization
            ' unit below follows the same rules.
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        colSchema.Add(oOrganizationId)

        Dim oOrganizationUnitId As New API.Core.StringValuePropertyInfo()
        With oOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the Organization Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        colSchema.Add(oOrganizationUnitId)

        Dim oVolEventId As New API.Core.LongValuePropertyInfo()
        With oVolEventId
            .Name = "VolEventId"
            .ColumnName = "VOL_EVENT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Vol Event Id"
            .Description = "This value property displays the volunteer event ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        colSchema.Add(oVolEventId)

        Dim oMasterCustomerId As New API.Core.StringValuePropertyInfo()
        With oMasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Master Customer Id"
            .Description = "This value property displays the master customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The length comes from the runtime parameter CustomerIDLength rather than a fixed
            ' number, and the value is uppercased and padded on the left with '0' and an empty
            ' prefix.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        colSchema.Add(oMasterCustomerId)

        Dim oSubCustomerId As New API.Core.IntegerValuePropertyInfo()
        With oSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the sub customer ID."
            .IsValueType = True
            .IsRequired = True
            ' SubCustomerId is a 32-bit integer limited to -999 through 999.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        colSchema.Add(oSubCustomerId)

        Dim oStartDate As New API.Core.DateValuePropertyInfo()
        With oStartDate
            .Name = "StartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Start Date"
            .Description = "This value property displays the date the volunteer job started."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        colSchema.Add(oStartDate)

        Dim oEndDate As New API.Core.DateValuePropertyInfo()
        With oEndDate
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "End Date"
            .Description = "This value property displays the final date of the volunteer job."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        colSchema.Add(oEndDate)

        ' TotalHours is the one value column here that is not marked required; it defaults to 0
        ' and is bounded to -999.99 through 999.99.
        Dim oTotalHours As New API.Core.DecimalValuePropertyInfo()
        With oTotalHours
            .Name = "TotalHours"
            .ColumnName = "TOTAL_HOURS"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Total Hours"
            .Description = "This value property displays the total hours worked."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = -999.99D
            .MaxValue = 999.99D
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        colSchema.Add(oTotalHours)

        Dim oAddedBy As New API.Core.StringValuePropertyInfo()
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        colSchema.Add(oAddedBy)

        Dim oAddedOn As New API.Core.DateValuePropertyInfo()
        With oAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            ' DateTime.Today.Date is read once, when this schema is built, and stored as a value,
            ' so the default is that day's date rather than the date of each later add.
            .DefaultValue = DateTime.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        colSchema.Add(oAddedOn)

        ' ChangedBy and ChangedOn are not required, unlike AddedBy and AddedOn, so records that
        ' were never modified can leave them empty.
        Dim oChangedBy As New API.Core.StringValuePropertyInfo()
        With oChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        colSchema.Add(oChangedBy)

        Dim oChangedOn As New API.Core.DateValuePropertyInfo()
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        colSchema.Add(oChangedOn)

        Dim oConcurrencyId As New API.Core.LongValuePropertyInfo()
        With oConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' The concurrency id defaults to 0 and is required, with the same twelve-nine range as
            ' the other ids.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        colSchema.Add(oConcurrencyId)

        Dim oEventCode As New API.Core.CodePropertyInfo()
        With oEventCode
            .Name = "EventCode"
            .ColumnName = "EVENT_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(API.Core.AppCode)
            .Caption = "Event Code"
            .Description = "This code property displays the Event code."
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            ' Each code property names its code set through a "Type" parameter; here it is EVENT.
            .Parameters.Add(New API.Core.CodeParameter("Type", "EVENT", False))
        End With
        colSchema.Add(oEventCode)

        ' The subcode uses the EVENT_SUBCODE set and, unlike EventCode and JobCode, is not
        ' required.
        Dim oEventSubcode As New API.Core.CodePropertyInfo()
        With oEventSubcode
            .Name = "EventSubcode"
            .ColumnName = "EVENT_SUBCODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(API.Core.AppCode)
            .Caption = "Event Subcode"
            .Description = "This code property displays the Event subcode."
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .Parameters.Add(New API.Core.CodeParameter("Type", "EVENT_SUBCODE", False))
        End With
        colSchema.Add(oEventSubcode)

        Dim oJobCode As New API.Core.CodePropertyInfo()
        With oJobCode
            .Name = "JobCode"
            .ColumnName = "JOB_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(API.Core.AppCode)
            .Caption = "Job Code"
            .Description = "This code property displays the Job code."
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .Parameters.Add(New API.Core.CodeParameter("Type", "JOB", False))
        End With
        colSchema.Add(oJobCode)

        ' The schema is added to the base only after every property is in place; this class adds
        ' exactly one schema.
        MyBase.Schemas.Add(colSchema)
    End Sub

    ''' <summary>
    ''' This is shared, so binding metadata can be got without an instance of the list. The item
    ''' type is resolved through App in the same way InitializeClass does it.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim ItemType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerVolunteerJobHoursWorked))
        ' The search takes public static methods, including inherited ones because of
        ' FlattenHierarchy. Because the lookup is by name only, it would throw if more than one
        ' such overload existed.
        Dim oMethod As MethodInfo = ItemType.GetMethod("PropertyDescriptors", (BindingFlags.Static Or BindingFlags.FlattenHierarchy Or BindingFlags.Public))
        If oMethod Is Nothing Then
            ' With no such method on the item type, the descriptors come from TypeDescriptor
            ' reflecting over the item type's properties.
            Return TypeDescriptor.GetProperties(ItemType)
        Else
            ' The method is invoked with no target and no arguments, so it must be static and
            ' parameterless, and its result must be a PropertyDescriptorCollection or the cast
            ' fails.
            Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class

End Namespace
