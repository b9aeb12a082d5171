Namespace SalesForceAutomationInfo
<Serializable(), _
   System.ComponentModel.Bindable(True), _
   System.ComponentModel.Description("A collection of Sales Force Automation Sales Rep objects"), _
   System.ComponentModel.ListBindable(True)> _
Public Class SalesForceAutomationSalesReps
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesReps

	Public Sub New()
		MyBase.New()
   End Sub

   Public Sub New(OrgId as String, OrgUnitId as String)
         MyBase.New(OrgId, OrgUnitId)
   End Sub

   Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
   End Sub

   Public Sub New (ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New (info, context)
   End Sub

	Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 then Me.Name = "SalesForceAutomationSalesReps"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.SalesForceAutomationInfo
      Me._ListInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesReps)
      Me._ListType = APP.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
      Me._ItemType = APP.GetAPITypeForInterface(Me._ItemInterface)
   End Sub

   Default Public Overloads ReadOnly Property _ 
      Item(ByVal nIndex As Integer) _
      As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep
      Get
         If nIndex >= 0 And nIndex < Me.Items.Count Then
            Return CType(MyBase.Item(nIndex), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
         Else
            Return Nothing
         End If
      End Get
   End Property

   Public Overridable Overloads Sub Fill( SalesForceAutomationSalesRepId As Long)
      Me.Filter.Reset()
      Me.Filter.Add("SalesForceAutomationSalesRepId", SalesForceAutomationSalesRepId)
      Me.Fill()
   End Sub

Public Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep) as Integer
	MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
	Return (Me.Count - 1)   'Return the index of the newly added item
End Function

Public Shadows Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep
	Return CType(MyBase.AddNew(), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
End Function

Public Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep
   Dim NewItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
   NewItem.IsNewObjectFlag = True
   Return CType(NewItem, CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
End Function

	Public Sub Remove(Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
		MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
	End Sub

   Protected Overrides Sub InitializeSchema()
      Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Sales Force Automation Sales Rep"
      Schema.TableName = "SFA_SALES_REP"
      Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      ' next lines were copied from <<BusinessObjectDefinition.Properties>> as of 2010-04-30 15:24
      ' DO NOT EDIT THEM BELOW, EDIT BUSINESS OBJECT DEFINITION IN MANAGER
      '  <Map Property="SalesForceAutomationSalesRepId" Column="SFA_SALES_REP_ID" Type="numeric_id" MinValue="0" MaxValue="999999999999" required="True" AutoNumbered="True" KeyPosition="1"  />
		Dim pSalesForceAutomationSalesRepId As New CALNENIX.API.Core.LongValuePropertyInfo
		 With pSalesForceAutomationSalesRepId
				.Name = "SalesForceAutomationSalesRepId"
				.ColumnName = "SFA_SALES_REP_ID"
				.Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Sales Force Automation Sales Rep Id"
				.Description = "Sales Force Automation Sales Rep Id"
				.IsValueType = True
				.IsAutoNumbered = True
            .IsRequired  = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "NUMERIC_ID"
      End With
		Schema.Add(pSalesForceAutomationSalesRepId)
'  <Map Property="OrganizationId" Column="ORG_ID" Type="string" MaxLength="8" required="True" />
Dim pOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
		 With pOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
            .IsRequired  = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "ORG"
      End With
		Schema.Add(pOrganizationId)
'  <Map Property="OrganizationUnitId" Column="ORG_UNIT_ID" Type="string" MaxLength="8" required="True" />
		Dim pOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
		 With pOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
            .IsRequired  = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "ORG"
      End With
		Schema.Add(pOrganizationUnitId)
'  <Map Property="MasterCustomerId" Column="MASTER_CUSTOMER_ID" Type="string" MaxLength="CustomerIDLength" Capitalization="AllUpper" PaddingDirection="left" PaddingCharacter="0" required="True" AvailableForSearch="True" />
Dim pMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
		 With pMasterCustomerId
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
            .IsRequired  = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = APP.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True
      End With
		Schema.Add(pMasterCustomerId)
'  <Map Property="SubCustomerId" Column="SUB_CUSTOMER_ID" Type="integer" MinValue="0" MaxValue="999" IsSignificantDigits="False" required="True" />
		Dim pSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
		 With pSubCustomerId
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
            .IsRequired  = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "SUB_SEQUENCE"
      End With
		Schema.Add(pSubCustomerId)
'  <Map Property="SalesRepStatusDate" Column="SALES_REP_STATUS_DATE" Type="date" Default="ServerDateTime.Date" required="True" />
Dim pSalesRepStatusDate As New CALNENIX.API.Core.DateValuePropertyInfo
		 With pSalesRepStatusDate
				.Name = "SalesRepStatusDate"
				.ColumnName = "SALES_REP_STATUS_DATE"
				.Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Status Date"
				.Description = "Sales Rep Status Date"
				.IsValueType = True
            .IsRequired  = True
            .DefaultValue = Global.APP.ServerDateTime.Date
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "datetime"
      End With
		Schema.Add(pSalesRepStatusDate)
'  <Map Property="UserId" Column="USER_ID" Type="string" MaxLength="20" />
		Dim pUserId As New CALNENIX.API.Core.StringValuePropertyInfo
		 With pUserId
				.Name = "UserId"
				.ColumnName = "USER_ID"
				.Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "User Id"
				.Description = "User Id"
				.IsValueType = True
				.MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "USER_ID"
      End With
		Schema.Add(pUserId)
'  <Map Property="AddedBy" Column="ADDOPER" Type="string" MaxLength="20" required="True" />
		Dim pAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
		 With pAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
            .IsRequired  = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "USER_ID"
      End With
		Schema.Add(pAddedBy)
'  <Map Property="AddedOn" Column="ADDDATE" Type="datetime" required="True" />
		Dim pAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
		 With pAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
            .IsRequired  = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "datetime"
      End With
		Schema.Add(pAddedOn)
'  <Map Property="ChangedBy" Column="MODOPER" Type="string" MaxLength="20" />
		Dim pChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
		 With pChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "USER_ID"
      End With
		Schema.Add(pChangedBy)
'  <Map Property="ChangedOn" Column="MODDATE" Type="datetime" />
		Dim pChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
		 With pChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "datetime"
      End With
		Schema.Add(pChangedOn)
'  <Map Property="ConcurrencyId" Column="CONCURRENCY_ID" Type="long" MinValue="-999999999999" MaxValue="999999999999" required="True" />
		Dim pConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
		 With pConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Lookup
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
            .IsRequired  = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "CONCURRENCY_ID"
      End With
		Schema.Add(pConcurrencyId)
'  <Map Property="SalesRepClassCode" Column="SALES_REP_CLASS_CODE"><Validation><ValidCode type="SALES_REP_CLASS" subsystem="SFA" /></Validation></Map>
Dim pSalesRepClassCode As New CALNENIX.API.Core.CodePropertyInfo
		With pSalesRepClassCode
			.Name = "SalesRepClassCode"
			.ColumnName = "SALES_REP_CLASS_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.Api.Core.AppCode)
			.Caption = "Class"
			.Description = "Sales Rep Class Code"
         .AccessModifier = Enumerations.AccessModifiers.Internal
         .Parameters.add(new CALNENIX.API.Core.CodeParameter("Type","SALES_REP_CLASS", False))
         .Parameters.add(new CALNENIX.API.Core.CodeParameter("Subsystem","SFA", False))
      End With
         Schema.add(pSalesRepClassCode)
'  <Map Property="SalesRepRoleCode" Column="SALES_REP_ROLE_CODE"><Validation><ValidCode type="SALES_REP_ROLE" subsystem="SFA" /></Validation></Map>
Dim pSalesRepRoleCode As New CALNENIX.API.Core.CodePropertyInfo
		With pSalesRepRoleCode
			.Name = "SalesRepRoleCode"
			.ColumnName = "SALES_REP_ROLE_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.Api.Core.AppCode)
			.Caption = "Role"
			.Description = "Sales Rep Role Code"
         .AccessModifier = Enumerations.AccessModifiers.Internal
         .Parameters.add(new CALNENIX.API.Core.CodeParameter("Type","SALES_REP_ROLE", False))
         .Parameters.add(new CALNENIX.API.Core.CodeParameter("Subsystem","SFA", False))
      End With
         Schema.add(pSalesRepRoleCode)
'  <Map Property="SalesRepStatusCode" Column="SALES_REP_STATUS_CODE"><Validation><ValidCode type="SALES_REP_STATUS" subsystem="SFA" /></Validation></Map>
Dim pSalesRepStatusCode As New CALNENIX.API.Core.CodePropertyInfo
		With pSalesRepStatusCode
			.Name = "SalesRepStatusCode"
			.ColumnName = "SALES_REP_STATUS_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CALNENIX.Api.Core.AppCode)
			.Caption = "Status"
			.Description = "Sales Rep Status Code"
         .IsRequired  = True
         .AccessModifier = Enumerations.AccessModifiers.Internal
         .Parameters.add(new CALNENIX.API.Core.CodeParameter("Type","SALES_REP_STATUS", False))
         .Parameters.add(new CALNENIX.API.Core.CodeParameter("Subsystem","SFA", False))
      End With
         Schema.add(pSalesRepStatusCode)
'  <Map Property="SalesRepSubsystems" Type="CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystems" Caption="Subsystems" Description="List of Subsystems which this Sales Rep belongs to">
		'	<Relationship MinOccurs="0" MaxOccurs="0" TargetCollectionInterface="CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystems">
		'		<RelationshipPair ParentProperty="SalesForceAutomationSalesRepId" ChildProperty="SalesForceAutomationSalesRepId" PrimaryKey="TRUE" ValuePropagationFlags="All" />
		'	</Relationship>
		'</Map>
		Dim pSalesRepSubsystems As New CALNENIX.API.Core.ListPropertyInfo
		 With pSalesRepSubsystems
				.Name = "SalesRepSubsystems"
				.Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystems)
            .PropertyType = Enumerations.PropertyTypeEnum.List
				.Caption = "Subsystems"
				.Description = "List of Subsystems which this Sales Rep belongs to"
				.IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystems)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesForceAutomationSalesRepId", "SalesForceAutomationSalesRepId", True, Enumerations.ValuePropogationFlags.AllEvents))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
            .AccessModifier =   Enumerations.AccessModifiers.Internal
      End With
		Schema.Add(pSalesRepSubsystems)
'  <Map Property="SalesRepGoals" Type="CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoals">
		'	<Relationship MinOccurs="0" MaxOccurs="0" TargetCollectionInterface="CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoals">
		'		<RelationshipPair ParentProperty="SalesForceAutomationSalesRepId" ChildProperty="SalesForceAutomationSalesRepId" PrimaryKey="TRUE" ValuePropagationFlags="All" />
		'	</Relationship>
		'</Map>
		Dim pSalesRepGoals As New CALNENIX.API.Core.ListPropertyInfo
		 With pSalesRepGoals
				.Name = "SalesRepGoals"
				.Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoals)
            .PropertyType = Enumerations.PropertyTypeEnum.List
				.Caption = "Sales Rep Goals"
				.Description = ""
				.IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoals)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesForceAutomationSalesRepId", "SalesForceAutomationSalesRepId", True, Enumerations.ValuePropogationFlags.AllEvents))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
            .AccessModifier =   Enumerations.AccessModifiers.Internal
      End With
		Schema.Add(pSalesRepGoals)
'  <Map Property="CustomerInfo" Type="CALNENIX.API.CustomerInfo.ICustomer" Caption="Customer Info" Description="Customer Information of the Sales Rep">
		'	<Relationship MinOccurs="0" MaxOccurs="1" TargetCollectionInterface="CALNENIX.API.CustomerInfo.ICustomers">
		'		<RelationshipPair ParentProperty="MasterCustomerId" ChildProperty="MasterCustomerId" PrimaryKey="TRUE" ValuePropagationFlags="All" />
		'		<RelationshipPair ParentProperty="SubCustomerId" ChildProperty="SubCustomerId" PrimaryKey="TRUE" ValuePropagationFlags="All" />
		'	</Relationship>
		'</Map>
		Dim pCustomerInfo As New CALNENIX.API.Core.ListPropertyInfo
		 With pCustomerInfo
				.Name = "CustomerInfo"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Enumerations.PropertyTypeEnum.List
				.Caption = "Customer Info"
				.Description = "Customer Information of the Sales Rep"
				.IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.AllEvents))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.AllEvents))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
            .AccessModifier =   Enumerations.AccessModifiers.Internal
      End With
		Schema.Add(pCustomerInfo)
'  <Map Property="SalesTerritories" Type="CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps" Caption="Sales Territories" Description="Sales Territories">
		'	<Relationship MinOccurs="0" MaxOccurs="0" TargetCollectionInterface="CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps">
		'		<RelationshipPair ParentProperty="SalesForceAutomationSalesRepId" ChildProperty="SalesRepId" PrimaryKey="TRUE" ValuePropagationFlags="All" />
		'		<RelationshipPair ParentProperty="OrganizationId" ChildProperty="OrganizationId" PrimaryKey="TRUE" ValuePropagationFlags="All" />
		'		<RelationshipPair ParentProperty="OrganizationUnitId" ChildProperty="OrganizationUnitId" PrimaryKey="TRUE" ValuePropagationFlags="All" />
		'	</Relationship>
		'</Map>
		Dim pSalesTerritories As New CALNENIX.API.Core.ListPropertyInfo
		 With pSalesTerritories
				.Name = "SalesTerritories"
				.Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps)
            .PropertyType = Enumerations.PropertyTypeEnum.List
				.Caption = "Sales Territories"
				.Description = "Sales Territories"
				.IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesForceAutomationSalesRepId", "SalesRepId", True, Enumerations.ValuePropogationFlags.AllEvents))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.AllEvents))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.AllEvents))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
            .AccessModifier =   Enumerations.AccessModifiers.Internal
      End With
		Schema.Add(pSalesTerritories)
      ' next lines were copied from <<BusinessObjectDefinition.Properties>>
      ' DO NOT EDIT THEM ABOVE, EDIT BUSINESS OBJECT DEFINITION IN MANAGER

      Me.Schemas.Add(Schema)

   End Sub

   Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim t As Type = APP.GetAPITypeForInterface(GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep))
      Dim oMethod As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If oMethod Is Nothing Then
         Return ComponentModel.TypeDescriptor.GetProperties(t)
      Else
         Return CType(oMethod.Invoke(nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
   End Function

End Class
End Namespace
