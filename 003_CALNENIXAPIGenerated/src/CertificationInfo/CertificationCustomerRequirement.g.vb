Imports System.ComponentModel
Imports CALNENIX.API
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.UserException
Imports CALNENIX.API.Data
Imports CALNENIX.Constants

Namespace CertificationInfo

    ''' <summary>
    '''     A collection of <see cref="ICertificationCustomerRequirement">CertificationCustomerRequirement</see> objects.
    ''' </summary>
    <Serializable(), Bindable(True), _
     Description("A collection of CertificationCustomerRequirement objects."), _
     ListBindable(True)> _
    Public Class CertificationCustomerRequirements
        Inherits BusinessObjectCollection
        Implements ICertificationCustomerRequirements


#Region "Constructors"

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

#End Region

#Region "Public Methods"

        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then
                Name = "CertificationCustomerRequirements"
            End If
            CALNENIXNamespace = Enumerations.NamespaceEnum.CertificationInfo
            _ListInterface = GetType(ICertificationCustomerRequirements)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICertificationCustomerRequirement)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub


        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ICertificationCustomerRequirement Implements ICertificationCustomerRequirements.Item
            Get

                'ensure bounds
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), ICertificationCustomerRequirement)
                End If
                Return Nothing

            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal RequirementId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ApplicationDate As Date) Implements ICertificationCustomerRequirements.Fill

            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("CertificationCode", CertificationCode)
            Filter.Add("RequirementId", RequirementId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("ApplicationDate", CStr(ApplicationDate))

            Fill()


        End Sub

        Public Overloads Function Add(ByVal Item As ICertificationCustomerRequirement) As Integer Implements ICertificationCustomerRequirements.Add

            MyBase.Add(Item)
            Return (Count - 1)

        End Function

        Public Overloads Function AddNew() As ICertificationCustomerRequirement Implements ICertificationCustomerRequirements.AddNew

            Return MyBase.AddNew()

        End Function

        Public Overloads Function CreateNew() As ICertificationCustomerRequirement Implements ICertificationCustomerRequirements.CreateNew

            Dim Item As IBusinessObject = BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return Item

        End Function

        Public Overloads Sub Remove(ByVal Item As ICertificationCustomerRequirement) Implements ICertificationCustomerRequirements.Remove

            MyBase.Remove(Item)

        End Sub


#End Region

#Region "Framework Methods"

        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New Schema
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Certification Customer Requirement"

            'Define schema database info
            Schema.TableName = "CRT_CUS_REQUIREMENT"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim ValueProperty As StringValuePropertyInfo
            Dim DateValueProperty As DateValuePropertyInfo
            Dim CodeProperty As CodePropertyInfo
            Dim ListProperty As ListPropertyInfo

            ValueProperty = New StringValuePropertyInfo()
            ValueProperty.Name = "OrganizationId"
            ValueProperty.ColumnName = "ORG_ID"
            ValueProperty.Type = GetType(String)
            ValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            ValueProperty.Caption = "Organization"
            ValueProperty.Description = "This value property displays the organization ID."
            ValueProperty.IsValueType = True
            ValueProperty.IsRequired = True
            ValueProperty.IsReadOnly.OnUpdate = True
            ValueProperty.KeyPosition = 1
            ValueProperty.MaxLength = 8
            ValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            ValueProperty.TypeRef = "varchar"

            Schema.Add(ValueProperty)
            ValueProperty = New StringValuePropertyInfo()
            ValueProperty.Name = "OrganizationUnitId"
            ValueProperty.ColumnName = "ORG_UNIT_ID"
            ValueProperty.Type = GetType(String)
            ValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            ValueProperty.Caption = "Org Unit"
            ValueProperty.Description = "This value property displays the Org Unit ID."
            ValueProperty.IsValueType = True
            ValueProperty.IsRequired = True
            ValueProperty.IsReadOnly.OnUpdate = True
            ValueProperty.KeyPosition = 2
            ValueProperty.MaxLength = 8
            ValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            ValueProperty.TypeRef = "varchar"

            Schema.Add(ValueProperty)
            ValueProperty = New StringValuePropertyInfo()
            ValueProperty.Name = "MasterCustomerId"
            ValueProperty.ColumnName = "MASTER_CUSTOMER_ID"
            ValueProperty.Type = GetType(String)
            ValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            ValueProperty.Caption = "Customer ID"
            ValueProperty.Description = "This value property displays the customer ID."
            ValueProperty.IsValueType = True
            ValueProperty.IsRequired = True
            ValueProperty.KeyPosition = 5
            ValueProperty.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            ValueProperty.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            ValueProperty.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            ValueProperty.PaddingCharacter = "0"c
            ValueProperty.PaddingPrefix = ""
            ValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            ValueProperty.TypeRef = "CUSTOMER_ID"

            Schema.Add(ValueProperty)
            Dim IntegerValueProperty As IntegerValuePropertyInfo

            IntegerValueProperty = New IntegerValuePropertyInfo()
            IntegerValueProperty.Name = "SubCustomerId"
            IntegerValueProperty.ColumnName = "SUB_CUSTOMER_ID"
            IntegerValueProperty.Type = GetType(Integer)
            IntegerValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            IntegerValueProperty.Caption = "Sub ID"
            IntegerValueProperty.Description = "This value property displays the subcustomer ID."
            IntegerValueProperty.IsValueType = True
            IntegerValueProperty.IsRequired = True
            IntegerValueProperty.KeyPosition = 6
            IntegerValueProperty.MinValue = 0
            IntegerValueProperty.MaxValue = 999
            IntegerValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            IntegerValueProperty.TypeRef = "SUB_SEQUENCE"

            Schema.Add(IntegerValueProperty)
            DateValueProperty = New DateValuePropertyInfo()
            DateValueProperty.Name = "RegistrationDate"
            DateValueProperty.ColumnName = "REGISTRATION_DATE"
            DateValueProperty.Type = GetType(Date)
            DateValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            DateValueProperty.Caption = "Registration"
            DateValueProperty.Description = "This value property displays the date of registration."
            DateValueProperty.IsValueType = True
            DateValueProperty.IsRequired = True
            DateValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            DateValueProperty.TypeRef = "datetime"

            Schema.Add(DateValueProperty)
            DateValueProperty = New DateValuePropertyInfo()
            DateValueProperty.Name = "RequirementSatisfiedDate"
            DateValueProperty.ColumnName = "REQUIREMENT_SATISFIED_DATE"
            DateValueProperty.Type = GetType(Date)
            DateValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            DateValueProperty.Caption = "Requirement Satisfied"
            DateValueProperty.Description = "This value property displays the requirement satisfied date."
            DateValueProperty.IsValueType = True
            DateValueProperty.IsReadOnly.OnInsert = True
            DateValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            DateValueProperty.TypeRef = "datetime"

            Schema.Add(DateValueProperty)
            ValueProperty = New StringValuePropertyInfo()
            ValueProperty.Name = "AddedBy"
            ValueProperty.ColumnName = "ADDOPER"
            ValueProperty.Type = GetType(String)
            ValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            ValueProperty.Caption = "Added by"
            ValueProperty.Description = "This value property displays the name of the person who added the record."
            ValueProperty.IsValueType = True
            ValueProperty.IsRequired = True
            ValueProperty.MaxLength = 20
            ValueProperty.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            ValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            ValueProperty.TypeRef = "USER_ID"

            Schema.Add(ValueProperty)
            DateValueProperty = New DateValuePropertyInfo()
            DateValueProperty.Name = "AddedOn"
            DateValueProperty.ColumnName = "ADDDATE"
            DateValueProperty.Type = GetType(Date)
            DateValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            DateValueProperty.Caption = "Added on"
            DateValueProperty.Description = "This value property displays the date the record was added."
            DateValueProperty.IsValueType = True
            DateValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            DateValueProperty.TypeRef = "datetime"

            Schema.Add(DateValueProperty)
            ValueProperty = New StringValuePropertyInfo()
            ValueProperty.Name = "ChangedBy"
            ValueProperty.ColumnName = "MODOPER"
            ValueProperty.Type = GetType(String)
            ValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            ValueProperty.Caption = "Modified by"
            ValueProperty.Description = "This value property displays the name of the person who last modified the record."
            ValueProperty.IsValueType = True
            ValueProperty.MaxLength = 20
            ValueProperty.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            ValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            ValueProperty.TypeRef = "USER_ID"

            Schema.Add(ValueProperty)
            DateValueProperty = New DateValuePropertyInfo()
            DateValueProperty.Name = "ChangedOn"
            DateValueProperty.ColumnName = "MODDATE"
            DateValueProperty.Type = GetType(Date)
            DateValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            DateValueProperty.Caption = "Modified on"
            DateValueProperty.Description = "This value property displays the date the record was last modified."
            DateValueProperty.IsValueType = True
            DateValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            DateValueProperty.TypeRef = "datetime"

            Schema.Add(DateValueProperty)
            Dim LongValueProperty As LongValuePropertyInfo

            LongValueProperty = New LongValuePropertyInfo()
            LongValueProperty.Name = "ConcurrencyId"
            LongValueProperty.ColumnName = "CONCURRENCY_ID"
            LongValueProperty.Type = GetType(Long)
            LongValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            LongValueProperty.Caption = "Concurrency ID"
            LongValueProperty.Description = "This value property displays the concurrency ID."
            LongValueProperty.IsValueType = True
            LongValueProperty.MinValue = 0
            LongValueProperty.MaxValue = 999999999999
            LongValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            LongValueProperty.TypeRef = "CONCURRENCY_ID"

            Schema.Add(LongValueProperty)

            IntegerValueProperty = New IntegerValuePropertyInfo()
            IntegerValueProperty.Name = "SortOrder"
            IntegerValueProperty.ColumnName = "SORT_ORDER"
            IntegerValueProperty.Type = GetType(Integer)
            IntegerValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            IntegerValueProperty.Caption = "Sort Order"
            IntegerValueProperty.Description = "This value property displays the sort order."
            IntegerValueProperty.IsValueType = True
            IntegerValueProperty.MinValue = -999
            IntegerValueProperty.MaxValue = 999
            IntegerValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            IntegerValueProperty.TypeRef = "SORT_ORDER"

            Schema.Add(IntegerValueProperty)
            LongValueProperty = New LongValuePropertyInfo()
            LongValueProperty.Name = "NthWithinOption"
            LongValueProperty.ColumnName = "NTH_WITHIN_OPTION"
            LongValueProperty.Type = GetType(Long)
            LongValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            LongValueProperty.Caption = "Nth Within Option"
            LongValueProperty.Description = "This value property displays the Nth within option."
            LongValueProperty.IsValueType = True
            LongValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            LongValueProperty.TypeRef = "COUNT_SMALL"

            Schema.Add(LongValueProperty)
            DateValueProperty = New DateValuePropertyInfo()
            DateValueProperty.Name = "ApplicationDate"
            DateValueProperty.ColumnName = "APPLICATION_DATE"
            DateValueProperty.Type = GetType(Date)
            DateValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            DateValueProperty.Caption = "Application Date"
            DateValueProperty.Description = "This value property displays the date of the application."
            DateValueProperty.IsValueType = True
            DateValueProperty.IsRequired = True
            DateValueProperty.KeyPosition = 7
            DateValueProperty.AccessModifier = Enumerations.AccessModifiers.Public
            DateValueProperty.TypeRef = "datetime"

            Schema.Add(DateValueProperty)
            CodeProperty = New CodePropertyInfo()
            CodeProperty.Name = "CertificationCode"
            CodeProperty.ColumnName = "CERTIFICATION_CODE"
            CodeProperty.IsValueType = True
            CodeProperty.PropertyType = Enumerations.PropertyTypeEnum.Code
            CodeProperty.Type = GetType(CertificationCode)
            CodeProperty.Caption = "Certification"
            CodeProperty.Description = "This code property displays the Certification code."
            CodeProperty.KeyPosition = 3
            CodeProperty.IsRequired = True
            CodeProperty.IsReadOnly.OnUpdate = True
            CodeProperty.AccessModifier = Enumerations.AccessModifiers.Public

            Schema.Add(CodeProperty)
            CodeProperty = New CodePropertyInfo()
            CodeProperty.Name = "RequirementId"
            CodeProperty.ColumnName = "REQUIREMENT_ID"
            CodeProperty.IsValueType = True
            CodeProperty.PropertyType = Enumerations.PropertyTypeEnum.Code
            CodeProperty.Type = GetType(RequirementId)
            CodeProperty.Caption = "Requirement ID"
            CodeProperty.Description = "This code property displays the Requirement ID."
            CodeProperty.KeyPosition = 4
            CodeProperty.IsRequired = True
            CodeProperty.AccessModifier = Enumerations.AccessModifiers.Public
            CodeProperty.Parameters.Add(New CodeParameter("CertificationCode", "CERTIFICATION_CODE", True))

            Schema.Add(CodeProperty)
            CodeProperty = New CodePropertyInfo()
            CodeProperty.Name = "RequirementStatusCode"
            CodeProperty.ColumnName = "REQUIREMENT_STATUS_CODE"
            CodeProperty.IsValueType = True
            CodeProperty.PropertyType = Enumerations.PropertyTypeEnum.Code
            CodeProperty.Type = GetType(AppCode)
            CodeProperty.Caption = "Requirement Status"
            CodeProperty.Description = "This code property displays the Requirement Status code."
            CodeProperty.AccessModifier = Enumerations.AccessModifiers.Public
            CodeProperty.Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
            CodeProperty.Parameters.Add(New CodeParameter("Type", "CERTIFICATION_STATUS", False))

            Schema.Add(CodeProperty)
            ListProperty = New ListPropertyInfo()
            ListProperty.Name = "Details"
            ListProperty.Type = GetType(ICertificationCustomerRequirementDetails)
            ListProperty.PropertyType = Enumerations.PropertyTypeEnum.List
            ListProperty.Caption = ""
            ListProperty.Description = "This list property displays one or multiple requirement's to be met in order for a certification program to become certified."
            ListProperty.IsValueType = False
            ListProperty.Relationship.TargetCollectionInterface = GetType(ICertificationCustomerRequirementDetails)
            ListProperty.Relationship.MinOccurs = 0
            ListProperty.Relationship.MaxOccurs = 0
            ListProperty.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            ListProperty.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            ListProperty.Relationship.Add(New RelationshipPair("CertificationCode", "CertificationCode"))
            ListProperty.Relationship.Add(New RelationshipPair("RequirementId", "RequirementId"))
            ListProperty.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId"))
            ListProperty.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId"))
            ListProperty.Relationship.Add(New RelationshipPair("ApplicationDate", "ApplicationDate"))
            ListProperty.Relationship.AutoDelete = True
            ListProperty.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Component
            ListProperty.AccessModifier = Enumerations.AccessModifiers.Public

            Schema.Add(ListProperty)
            ListProperty = New ListPropertyInfo()
            ListProperty.Name = "CertificationRequirementInfo"
            ListProperty.Type = GetType(ICertificationRequirement)
            ListProperty.PropertyType = Enumerations.PropertyTypeEnum.List
            ListProperty.Caption = ""
            ListProperty.Description = "This list property displays the  the certification program requirement information."
            ListProperty.IsValueType = False
            ListProperty.Relationship.TargetCollectionInterface = GetType(ICertificationRequirements)
            ListProperty.Relationship.MinOccurs = 0
            ListProperty.Relationship.MaxOccurs = 1
            ListProperty.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            ListProperty.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            ListProperty.Relationship.Add(New RelationshipPair("CertificationCode", "CertificationCode"))
            ListProperty.Relationship.Add(New RelationshipPair("RequirementId", "RequirementId"))
            ListProperty.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
            ListProperty.AccessModifier = Enumerations.AccessModifiers.Public

            Schema.Add(ListProperty)
            ValueProperty = New StringValuePropertyInfo()
            ValueProperty.Name = "RequirementDescription"
            ValueProperty.Type = GetType(String)
            ValueProperty.PropertyType = Enumerations.PropertyTypeEnum.Value
            ValueProperty.Caption = "Requirement Description"
            ValueProperty.Description = "This transient property displays the description of the requirement."
            ValueProperty.IsValueType = True
            ValueProperty.AccessModifier = Enumerations.AccessModifiers.Public

            Schema.Add(ValueProperty)

            Schemas.Add(Schema)
        End Sub

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim oType As Type
            Dim oMethod As System.Reflection.MethodInfo

            oType = App.GetAPITypeForInterface(GetType(ICertificationCustomerRequirement))
            oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

            If oMethod Is Nothing Then
                Return TypeDescriptor.GetProperties(oType)
            Else
                Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
