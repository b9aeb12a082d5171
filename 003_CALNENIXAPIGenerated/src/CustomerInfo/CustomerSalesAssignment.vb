Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    ''' <summary>
    ''' Customer Sales Assignment
    ''' </summary>
	<Serializable()> _
    <System.ComponentModel.Description("Customer Sales Assignment")> _
	Public Class CustomerSalesAssignment
	    Inherits CALNENIX.API.Core.BusinessObject
	    Implements ICustomerSalesAssignment

        ''' <summary>
        ''' Constructor
        ''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
		Public Sub New(ByVal Schema As Core.ISchema)
			MyBase.New(Schema)
		End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Deserialization constructor. When the base implements ISerializable, the formatter
			' finds this constructor by its exact signature, so removing it or changing the
			' signature breaks deserialization.
			MyBase.New(info, context)

		End Sub

        ''' <summary>
        ''' Container type
        ''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Names the collection type paired with this item type.
				Return GetType(CustomerSalesAssignments)
			End Get
		End Property

        ''' <summary>
        ''' The unique ID for this customer sales assignment.
        ''' </summary>
        ''' <value>A value of type Long.</value>
		Public Overridable Property [CustomerSalesAssignmentId] As Long Implements ICustomerSalesAssignment.CustomerSalesAssignmentId
			Get
				' The key string is the name the value is stored under, and PropertyDescriptors
				' sorts by the same names, so renaming a property means renaming its key and its
				' entry there too.
				Return Getter("CustomerSalesAssignmentId")
			End Get
			Set(ByVal Value As Long)
				Setter("CustomerSalesAssignmentId", Value)
			End Set
		End Property

        ''' <summary>
        ''' The organization ID of the sales assignment.
        ''' </summary>
        ''' <value>A value of type String.</value>
		Public Overridable Property [OrganizationId] As String Implements ICustomerSalesAssignment.OrganizationId
			Get
				Return Getter("OrganizationId")
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

        ''' <summary>
        ''' The organization unit ID of the sales assignment.
        ''' </summary>
        ''' <value>A value of type String.</value>
		Public Overridable Property [OrganizationUnitId] As String Implements ICustomerSalesAssignment.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

        ''' <summary>
        ''' The master customer ID.
        ''' </summary>
        ''' <value>A value of type String.</value>
		Public Overridable Property [MasterCustomerId] As String Implements ICustomerSalesAssignment.MasterCustomerId
			Get
				Return Getter("MasterCustomerId")
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

        ''' <summary>
        ''' The sub customer ID.
        ''' </summary>
        ''' <value>A value of type Integer.</value>
		Public Overridable Property [SubCustomerId] As Integer Implements ICustomerSalesAssignment.SubCustomerId
			Get
				Return Getter("SubCustomerId")
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

        ''' <summary>
        ''' The type of sales assignment code that this item represents.
        ''' </summary>
        ''' <value>A value of type CALNENIX.API.Core.ICode.</value>
		Public Overridable Property [SalesAssignmentTypeCode] As Core.ICode Implements ICustomerSalesAssignment.SalesAssignmentTypeCode
			Get
				Return Getter("SalesAssignmentTypeCode")
			End Get
			Set(ByVal Value As Core.ICode)
				Setter("SalesAssignmentTypeCode", Value)
			End Set
		End Property

        ''' <summary>
        ''' The string value of the type of sales assignment code that this item represents.
        ''' </summary>
        ''' <value>A value of type String.</value>
        <System.ComponentModel.Bindable(True)> _
		Public Property [SalesAssignmentTypeCodeString] As String
			Get
				' Reads the same key as SalesAssignmentTypeCode, with an extra True argument, so
				' this is a second view of one stored code rather than a separate field. Setting
				' either property changes what both return.
				Return Getter("SalesAssignmentTypeCode", True)
			End Get
			Set(ByVal Value As String)
				' Resolves the string against the code list of the current SalesAssignmentTypeCode
				' and assigns the result through that property, so its Setter and any override
				' run. SalesAssignmentTypeCode must not be Nothing here, or the List call throws
				' NullReferenceException.
				SalesAssignmentTypeCode = SalesAssignmentTypeCode.List(Value).ToCodeObject
			End Set
		End Property

        ''' <summary>
        ''' The subsystem for code lookups.
        ''' </summary>
        ''' <value>A value of type String.</value>
		Public Overridable Property [Subsystem] As String Implements ICustomerSalesAssignment.Subsystem
			Get
				Return Getter("Subsystem")
			End Get
			Set(ByVal Value As String)
				Setter("Subsystem", Value)
			End Set
		End Property

        ''' <summary>
        ''' The ID of the sales rep assignment.
        ''' </summary>
        ''' <value>A value of type Long.</value>
		Public Overridable Property [SalesForceAutomationSalesRepSubsystemID] As Long Implements ICustomerSalesAssignment.SalesForceAutomationSalesRepSubsystemID
			Get
				Return Getter("SalesForceAutomationSalesRepSubsystemID")
			End Get
			Set(ByVal Value As Long)
				Setter("SalesForceAutomationSalesRepSubsystemID", Value)
			End Set
		End Property

        ''' <summary>
        ''' Indicates whether or not this is an active customer sales assignment.
        ''' </summary>
        ''' <value>A value of type Boolean.</value>
		Public Overridable Property [ActiveFlag] As Boolean Implements ICustomerSalesAssignment.ActiveFlag
			Get
				Return Getter("ActiveFlag")
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property

        ''' <summary>
        ''' The begin date of the customer sales assignment.
        ''' </summary>
        ''' <value>A value of type Date.</value>
		Public Overridable Property [BeginDate] As Date Implements ICustomerSalesAssignment.BeginDate
			Get
				Return Getter("BeginDate")
			End Get
			Set(ByVal Value As Date)
				Setter("BeginDate", Value)
			End Set
		End Property

        ''' <summary>
        ''' The end date of the customer sales assignment.
        ''' </summary>
        ''' <value>A value of type Date.</value>
		Public Overridable Property [EndDate] As Date Implements ICustomerSalesAssignment.EndDate
			Get
				Return Getter("EndDate")
			End Get
			Set(ByVal Value As Date)
				Setter("EndDate", Value)
			End Set
		End Property

        ''' <summary>
        ''' Comments about the customer sales assignment.
        ''' </summary>
        ''' <value>A value of type String.</value>
		Public Overridable Property [Comments] As String Implements ICustomerSalesAssignment.Comments
			Get
				Return Getter("Comments")
			End Get
			Set(ByVal Value As String)
				Setter("Comments", Value)
			End Set
		End Property

        ''' <summary>
        ''' The unique ID of the sales territory mapping.
        ''' </summary>
        ''' <value>A value of type Long.</value>
		Public Overridable Property [SalesForceAutomationSalesTerritoryMappingId] As Long Implements ICustomerSalesAssignment.SalesForceAutomationSalesTerritoryMappingId
			Get
				Return Getter("SalesForceAutomationSalesTerritoryMappingId")
			End Get
			Set(ByVal Value As Long)
				Setter("SalesForceAutomationSalesTerritoryMappingId", Value)
			End Set
		End Property

        ''' <summary>
        ''' The user who initially added this customer sales assignment.
        ''' </summary>
        ''' <value>A value of type String.</value>
		Public Overridable ReadOnly Property [AddedBy] As String Implements ICustomerSalesAssignment.AddedBy
			Get
				Return Getter("AddedBy")
			End Get
		End Property

        ''' <summary>
        ''' The date the customer sales assignment was initially added.
        ''' </summary>
        ''' <value>A value of type Date.</value>
		Public Overridable ReadOnly Property [AddedOn] As Date Implements ICustomerSalesAssignment.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

        ''' <summary>
        ''' The user who last changed the customer sales assignment.
        ''' </summary>
        ''' <value>A value of type String.</value>
		Public Overridable ReadOnly Property [ChangedBy] As String Implements ICustomerSalesAssignment.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

        ''' <summary>
        ''' The date the customer sales assignment was last changed.
        ''' </summary>
        ''' <value>A value of type Date.</value>
		Public Overridable ReadOnly Property [ChangedOn] As Date Implements ICustomerSalesAssignment.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

        ''' <summary>
        ''' The concurrency ID of the customer sales assignment.
        ''' </summary>
        ''' <value>A value of type Long.</value>
		Public Overridable ReadOnly Property [ConcurrencyId] As Long Implements ICustomerSalesAssignment.ConcurrencyId
			Get
				' A Visual Basic ReadOnly property can only implement a ReadOnly interface member,
				' so ICustomerSalesAssignment offers no setter for this either. The same holds for
				' AddedBy, AddedOn, ChangedBy, ChangedOn and SalesTerritoryMappingInfo.
				Return Getter("ConcurrencyId")
			End Get
		End Property

        ''' <summary>
        ''' The sales territory.
        ''' </summary>
        ''' <value>A value of type String.</value>
		Public Overridable Property [SalesTerritory] As String Implements ICustomerSalesAssignment.SalesTerritory
			Get
				Return Getter("SalesTerritory")
			End Get
			Set(ByVal Value As String)
				Setter("SalesTerritory", Value)
			End Set
		End Property

        ''' <summary>
        ''' The unique sales rep ID for the mapping of sales rep to sales territory.
        ''' </summary>
        ''' <value>A value of type Long.</value>
		Public Overridable Property [SalesForceAutomationSalesTerritorySalesRepID] As Long Implements ICustomerSalesAssignment.SalesForceAutomationSalesTerritorySalesRepID
			Get
				Return Getter("SalesForceAutomationSalesTerritorySalesRepID")
			End Get
			Set(ByVal Value As Long)
				Setter("SalesForceAutomationSalesTerritorySalesRepID", Value)
			End Set
		End Property

        ''' <summary>
        ''' Indicates whether or not this customer sales assignment maps to the address of an item.
        ''' </summary>
        ''' <value>A value of type Boolean.</value>
		Public Overridable Property [MapToAddressFlag] As Boolean Implements ICustomerSalesAssignment.MapToAddressFlag
			Get
				Return Getter("MapToAddressFlag")
			End Get
			Set(ByVal Value As Boolean)
				Setter("MapToAddressFlag", Value)
			End Set
		End Property

        ''' <summary>
        ''' Indicates whether or not this customer sales assignment maps to customer class.
        ''' </summary>
        ''' <value>A value of type Boolean.</value>
		Public Overridable Property [MapToCustomerClassFlag] As Boolean Implements ICustomerSalesAssignment.MapToCustomerClassFlag
			Get
				Return Getter("MapToCustomerClassFlag")
			End Get
			Set(ByVal Value As Boolean)
				Setter("MapToCustomerClassFlag", Value)
			End Set
		End Property

        ''' <summary>
        ''' Indicates whether or not this customer sales assignment maps to customer demographic properties.
        ''' </summary>
        ''' <value>A value of type Boolean.</value>
		Public Overridable Property [MapToCustomerDemographicFlag] As Boolean Implements ICustomerSalesAssignment.MapToCustomerDemographicFlag
			Get
				Return Getter("MapToCustomerDemographicFlag")
			End Get
			Set(ByVal Value As Boolean)
				Setter("MapToCustomerDemographicFlag", Value)
			End Set
		End Property

        ''' <summary>
        ''' The sales territory mapping info object.
        ''' </summary>
        ''' <value>A value of type CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.</value>
		Public Overridable ReadOnly Property [SalesTerritoryMappingInfo] As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping Implements ICustomerSalesAssignment.SalesTerritoryMappingInfo
			Get
				' Returns the mapping object itself; the numeric ID is in
				' SalesForceAutomationSalesTerritoryMappingId. Like the other ReadOnly properties,
				' it has no Setter call.
				Return Getter("SalesTerritoryMappingInfo")
			End Get
		End Property

		''' <summary>
		''' Plain field, never read or written through Getter and Setter, so it holds no row value
		''' and starts False on every new instance. Friend lets code in this assembly set it without
		''' going through the Overridable property.
		''' </summary>
		Friend _IsAddedFromValidationIssue As Boolean
        ''' <summary>
        ''' Indicates whether or not the customer sales rep was created from a validation issue.
        ''' </summary>
        ''' <value>A value of type Boolean.</value>
		Public Overridable Property [IsAddedFromValidationIssue] As Boolean Implements ICustomerSalesAssignment.IsAddedFromValidationIssue
			Get
				Return _IsAddedFromValidationIssue
			End Get
			Set(ByVal Value As Boolean)
				_IsAddedFromValidationIssue = Value
			End Set
		End Property

		''' <summary>
		''' Kept the same way as _IsAddedFromValidationIssue: instance state only, False by default,
		''' and absent from the names in PropertyDescriptors.
		''' </summary>
		Friend _IsAutoCreateSalesAssignUpdate As Boolean
        ''' <summary>
        ''' Indicates whether or not a sales assignment update object should be created when this sales assignment is created or updated.
        ''' </summary>
        ''' <value>A value of type Boolean.</value>
		Public Overridable Property [IsAutoCreateSalesAssignUpdate] As Boolean Implements ICustomerSalesAssignment.IsAutoCreateSalesAssignUpdate
			Get
				Return _IsAutoCreateSalesAssignUpdate
			End Get
			Set(ByVal Value As Boolean)
				_IsAutoCreateSalesAssignUpdate = Value
			End Set
		End Property

#Region "Property Descriptors"

        ''' <summary>
        ''' This method generates a list of Property Descriptors to be used when binding this object to data-bound UI components.
        ''' </summary>
        ''' <returns>A PropertyDescriptorCollection that contains the property descriptor details.</returns>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Visual Basic array bounds are upper indices, not counts, so VisibleProperties(22)
			' holds 23 names at indices 0 to 22. Adding a name means raising the bound to 23 and
			' assigning index 23; otherwise the assignment throws IndexOutOfRangeException.
			Dim Attributes(0) As Attribute, VisibleProperties(22) As String
			' Each name must match a property name exactly, and this order is the order handed to
			' Sort. SalesAssignmentTypeCodeString, SalesTerritoryMappingInfo,
			' IsAddedFromValidationIssue and IsAutoCreateSalesAssignUpdate are not listed.
			VisibleProperties(0) = "CustomerSalesAssignmentId"
			VisibleProperties(1) = "OrganizationId"
			VisibleProperties(2) = "OrganizationUnitId"
			VisibleProperties(3) = "MasterCustomerId"
			VisibleProperties(4) = "SubCustomerId"
			VisibleProperties(5) = "SalesAssignmentTypeCode"
			VisibleProperties(6) = "Subsystem"
			VisibleProperties(7) = "SalesForceAutomationSalesRepSubsystemID"
			VisibleProperties(8) = "ActiveFlag"
			VisibleProperties(9) = "BeginDate"
			VisibleProperties(10) = "EndDate"
			VisibleProperties(11) = "Comments"
			VisibleProperties(12) = "SalesForceAutomationSalesTerritoryMappingId"
			VisibleProperties(13) = "AddedBy"
			VisibleProperties(14) = "AddedOn"
			VisibleProperties(15) = "ChangedBy"
			VisibleProperties(16) = "ChangedOn"
			VisibleProperties(17) = "ConcurrencyId"
			VisibleProperties(18) = "SalesTerritory"
			VisibleProperties(19) = "SalesForceAutomationSalesTerritorySalesRepID"
			VisibleProperties(20) = "MapToAddressFlag"
			VisibleProperties(21) = "MapToCustomerClassFlag"
			VisibleProperties(22) = "MapToCustomerDemographicFlag"
			' Only properties carrying Bindable(True) pass this filter.
			' SalesAssignmentTypeCodeString is the only property in this class that declares the
			' attribute itself.
			Attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' The type is resolved from ICustomerSalesAssignment rather than taken as this class,
			' so the descriptors describe whatever type App maps to that interface. Being Shared,
			' this runs without an instance.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerSalesAssignment)), Attributes).Sort(VisibleProperties)
		End Function

#End Region

	End Class

End Namespace
