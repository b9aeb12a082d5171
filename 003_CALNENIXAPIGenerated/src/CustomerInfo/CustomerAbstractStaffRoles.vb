' Describes one database table of staff role records and gives typed access to a list of its rows
' on top of the shared business object collection. InitializeClass sets the collection's name,
' namespace and list and item types, and InitializeSchema then maps each property to a column of
' CUS_ABS_STAFF_ROLE and links each row to at most one customer. The typed Add, Item, AddNew,
' CreateNew and Remove members wrap base calls and cast results to the item interface. Fill(id)
' replaces any existing filter with a single role id criterion before loading. The shared
' PropertyDescriptors function reports the bindable properties of the item class, not of this
' collection.
Namespace CustomerInfo
  ''' <summary>
  ''' The Serializable and ListBindable attributes go with the deserialization constructor below,
  ''' and each constructor only forwards its arguments to the matching base constructor, so all
  ''' type-specific setup is in the two Initialize overrides.
  ''' </summary>
  <System.Serializable()> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.Description("A collection of Customer Abstract Staff Role objects")> _
  Public Class CustomerAbstractStaffRoles
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles

#Region " Constructors "
    Public Sub New()
      MyBase.new()
    End Sub
    ''' <summary>
    ''' OrgId and OrgUnitId are passed to the base unchanged, and nothing in this class reads them;
    ''' the matching schema columns ORG_ID and ORG_UNIT_ID each hold at most 8 uppercase characters.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.new(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor that passes info and context straight to the base, so any state
    ''' restored comes only from base code.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Sets the metadata that the rest of the class reads; InitializeSchema builds the schema name
    ''' from _ListInterface.FullName, so it depends on this method having set _ListInterface first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' The default name is assigned only when Name is empty, so a name already given through the
      ' Name and ParentObject constructor is kept.
      If Me.Name.Length = 0 Then Me.Name = "CustomerAbstractStaffRoles"

      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
      Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles)
      ' The concrete list and item classes are looked up from their interfaces through
      ' App.GetAPITypeForInterface rather than named here, so whatever class that lookup returns
      ' is the one this collection uses.
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole)
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region


#Region " Interface-Only Methods "

#Region "  Method Add "
    ''' <summary>
    ''' This method Adds the passed ICustomerAbstractStaffRole object to the underlying collection
    ''' </summary>
    ''' <paramref name="Item">An ICustomerAbstractStaffRole object to add</paramref>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles.Add
      ' The returned index is Count minus one after the base add, which is the position of the
      ' last item: with 3 items before the call, Count becomes 4 and 3 is returned.
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' An index outside 0 to Count minus one returns Nothing instead of throwing: with 2 items,
    ''' indexes -1 and 2 both return Nothing, so callers must test the result.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles.Item
      Get
        If (nIndex >= 0 And nIndex < Me.Items.Count) Then
          Return CType(Me.Items(nIndex), CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole)
        else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region " Method AddNew "
    ''' <summary>
    ''' This method creates a new ICustomerAbstractStaffRole item, adds it to the collection and returns a reference to the new item
    ''' </summary>
    ''' <returns>Returns a ICustomerAbstractStaffRole object</returns>
    Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles.AddNew
      ' The base result is converted to ICustomerAbstractStaffRole on return, so an object that
      ' does not implement that interface would raise an InvalidCastException here.
      Return MyBase.AddNew()
    End Function

#End Region

#Region " Method CreateNew "
    ''' <summary>
    ''' This method creates a new ICustomerAbstractStaffRole item and returns a reference to the new item
    ''' </summary>
    ''' <returns>Returns a ICustomerAbstractStaffRole object</returns>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles.CreateNew
      Dim nobj As CALNENIX.API.Core.IBusinessObject
      ' Unlike AddNew, the object is only created and is not put into the collection.
      nobj = MyBase.BaseCreateNew
      ' Marks the object as new before it is returned; AddNew does not set this flag in this
      ' class.
      nobj.IsNewObjectFlag = True
      Return nobj
    End Function
#End Region

#Region " Method Remove "

    ''' <summary>
    ''' This method removes the specified ICustomerAbstractStaffRole object from the underlying collection
    ''' </summary>
    ''' <paramref name="Item">An ICustomerAbstractStaffRole object to remove</paramref>
    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole) Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles.Remove
      MyBase.Remove(Item)
    End Sub
#End Region

#Region " Method Fill "
    ''' <summary>
    ''' Reset clears earlier criteria, so repeated calls do not add up: Fill(42) followed by Fill(7)
    ''' loads only rows whose CustomerAbstractRoleId is 7. The filter key is the schema property
    ''' Name, not the column name CUS_ABS_ROLE_ID.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CustomerAbstractRoleId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles.Fill
      Me.Filter.Reset
      Me.Filter.Add("CustomerAbstractRoleId", CustomerAbstractRoleId)
      ' Calls the inherited parameterless Fill, which loads rows using the filter just built.
      Me.Fill
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Builds a single schema whose property Names are the ones used in code and filters, while
    ''' each ColumnName gives the table column; the schema is registered in Schemas only at the end,
    ''' after all properties have been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oPI As CALNENIX.API.Core.PropertyInfo
      Dim schema As CALNENIX.API.Core.ISchema
      schema = New CALNENIX.API.Core.Schema
      schema.Name = Me._ListInterface.FullName
      schema.ItemCaption = "Customer Abstract Staff Role"
      schema.TableName = "CUS_ABS_STAFF_ROLE"
      schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      'CUSTOMER ABSTRACT ROLE ID
      oPI = New CALNENIX.API.Core.LongValuePropertyInfo
      ' The role id is the first key column. It is auto-numbered with the number generated
      ' upfront, it is read-only on update, and it must lie between 0 and 999999999999.
      With CType(oPI, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "CustomerAbstractRoleId"
        .ColumnName = "CUS_ABS_ROLE_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Customer Abstract Role Id"
        .Description = "This value property displays the customer's Abstract Role Id. "
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(oPI)

      'ORGANIZATION ID
      oPI = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Organization id and organization unit id share one set of rules: required, read-only on
      ' update, at most 8 characters, capitalized to uppercase.
      With CType(oPI, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Organization Id"
        .Description = "This value property displays the Organization ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ucase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "ORG"
      End With
      schema.Add(oPI)

      'ORGANIZATION UNIT ID
      oPI = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Organization Unit ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ucase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "ORG"
      End With
      schema.Add(oPI)

      'MASTER CUSTOMER ID
      oPI = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Master Customer Id"
        .Description = "This value property displays the customer's Master Customer ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        ' The maximum length comes from a runtime application parameter, not a constant, and the
        ' value is set to be left-padded with the character zero. For a configured length of 8, an
        ' id entered as 123 would be padded on the left with zeros to 8 characters.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ucase
        .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.padLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "CUSTOMER_ID"
      End With
      schema.Add(oPI)

      'SUB CUSTOMER ID
      oPI = New CALNENIX.API.Core.IntegerValuePropertyInfo
      ' Defaults to 0 and is limited to 0 through 999; together with MasterCustomerId it forms the
      ' pair that the CustomerInfo relationship matches on.
      With CType(oPI, CALNENIX.API.Core.IntegerValuePropertyInfo)
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the customer's Sub Customer ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "SUB_SEQUENCE"
      End With
      schema.Add(oPI)

      'ADMINISTRATOR FLAG
      oPI = New CALNENIX.API.Core.BooleanValuePropertyInfo
      ' Not required and defaults to True, so a new row counts as having administrator privileges
      ' unless it is set otherwise.
      With CType(oPI, CALNENIX.API.Core.BooleanValuePropertyInfo)
        .Name = "AdministratorFlag"
        .ColumnName = "ADMINISTRATOR_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Administrator Privileges"
        .Description = "This value property allows you to designate a customer record as being an Administrator."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "YES_NO"
      End With
      schema.Add(oPI)

      'BEGIN DATE
      oPI = New CALNENIX.API.Core.DateValuePropertyInfo
      ' BeginDate is required, while the EndDate below is not, so a role can stay without an end
      ' date.
      With CType(oPI, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "BeginDate"
        .ColumnName = "BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Begin Date"
        .Description = "This value property displays the date the customer began as an Abstracts staff member."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "datetime"
      End With
      schema.Add(oPI)

      'END DATE
      oPI = New CALNENIX.API.Core.DateValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "EndDate"
        .ColumnName = "END_DATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "End Date"
        .Description = "This value property displays the date the customer was no longer a memeber of a particular Abstract Staff Role. "
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "datetime"
      End With
      schema.Add(oPI)

      'ACTIVE FLAG
      oPI = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.BooleanValuePropertyInfo)
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Active"
        .Description = "This value property displays whether the customer is active. "
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "YES_NO"
      End With
      schema.Add(oPI)

      'ADD DATE
      oPI = New CALNENIX.API.Core.DateValuePropertyInfo
      ' AddedOn and AddedBy are both required, while ChangedOn and ChangedBy below are optional,
      ' since an unmodified row has no change data.
      With CType(oPI, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "datetime"
      End With
      schema.Add(oPI)

      'ADD OPER
      oPI = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Added By"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ucase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "USER_ID"
      End With
      schema.Add(oPI)

      'CHANGE DATE
      oPI = New CALNENIX.API.Core.DateValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "datetime"
      End With
      schema.Add(oPI)

      'CHANGE OPER
      oPI = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Changed By"
        .Description = "This value property displays the User ID of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ucase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "USER_ID"
      End With
      schema.Add(oPI)

      'CONCURRENCY ID
      oPI = New CALNENIX.API.Core.LongValuePropertyInfo
      ' Required, defaults to 0, and may range from -999999999999 to 999999999999, so negative
      ' values pass validation as well.
      With CType(oPI, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(oPI)

      'DEFAULT ABSTRACT CALL CODE
      oPI = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "DefaultCallCode"
        .ColumnName = "DEFAULT_ABS_CALL_CODE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Default Call Code"
        .Description = ""
        .IsValueType = True
        ' Only this property and DefaultSubmissionTypeCode set DatabaseFillPriority, both to 6;
        ' every other property keeps the PropertyInfo default.
        .DatabaseFillPriority = 6
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "varchar"
      End With
      schema.Add(oPI)

      'DEFAULT ABSTRACT SUBMISSON TYPE CODE
      oPI = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(oPI, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "DefaultAbstractSubmissionTypeCode"
        .ColumnName = "DEFAULT_ABS_SUBMISSION_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
        .Caption = "Default Abstract Submission Type Code"
        .Description = ""
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "PRODUCT_CODE"
      End With
      schema.Add(oPI)

      'STAFF ROLE CODE
      oPI = New CALNENIX.API.Core.CodePropertyInfo
      ' Code properties are typed as AppCode rather than String. The Type and Subsystem parameters
      ' choose which code list applies: here Type STAFF_ROLE within Subsystem ABS.
      With CType(oPI, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "StaffRoleCode"
        .ColumnName = "STAFF_ROLE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Staff Role Code"
        .Description = "This code property displays the different Staff Role codes. "
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "STAFF_ROLE"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ABS"))
      End With
      schema.Add(oPI)
      
      'DEFAULT SUBMISSION TYPE CODE
      oPI = New CALNENIX.API.Core.CodePropertyInfo
      ' Uses the same ABS subsystem as StaffRoleCode but the SUBMISSION_TYPE code type, and unlike
      ' StaffRoleCode it is not required.
      With CType(oPI, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "DefaultSubmissionTypeCode"
        .ColumnName = "DEFAULT_SUBMISSION_TYPE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Default Submission Type Code"
        .Description = ""
        .DatabaseFillPriority = 6
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ABS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SUBMISSION_TYPE"))
      End With
      schema.Add(oPI)

      'CUSTOMER INFO
      oPI = New CALNENIX.API.Core.ListPropertyInfo
      ' CustomerInfo has no ColumnName and is not a value type. It is resolved through a foreign
      ' key relationship that matches this row's MasterCustomerId and SubCustomerId against the
      ' same names in ICustomers. MinOccurs 0 and MaxOccurs 1 allow no customer or exactly one.
      With CType(oPI, CALNENIX.API.Core.ListPropertyInfo)
        .Name = "CustomerInfo"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListValue
        .Caption = ""
        .Description = "This list property displays the selected customer's information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ForeignKey
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
      End With
      schema.Add(oPI)

      Me.Schemas.Add(schema)

    End Sub

    ''' <summary>
    ''' Resolves the concrete item class and looks for a public shared PropertyDescriptors method on
    ''' it, including inherited shared methods because of FlattenHierarchy. If none is found, it
    ''' falls back to TypeDescriptor.GetProperties on that class.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim itemType As System.Type
      Dim mi As System.Reflection.MethodInfo
      itemType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole))
      mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
      else
        ' The method is shared and takes no arguments, so it is invoked with no target and no
        ' parameters, and its result is converted to PropertyDescriptorCollection on return.
        Return mi.Invoke(Nothing, Nothing)
      End If
    End Function

  End Class

End Namespace
