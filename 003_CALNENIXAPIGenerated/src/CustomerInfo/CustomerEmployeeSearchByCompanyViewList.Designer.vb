Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
''' <summary>
''' A collection of Customer Employee Search By Company View objects
''' </summary>
<Serializable(), ComponentModel.Description("A collection of Customer Employee Search By Company View objects"), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> Public Class CustomerEmployeeSearchByCompanyViewList
	Inherits BusinessObjectCollection
	Implements ICustomerEmployeeSearchByCompanyViewList

#Region "Public Constructors"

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
        ''' Deserialization constructor.
        ''' This constructor allows a business object to be "THAWED" from a stream of bytes and reconstituted as an object.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

    ''' <summary>
    ''' Tells the object to initialize its class definition information here
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then Name = "CustomerEmployeeSearchByCompanyViewList"
        CALNENIXNamespace = NamespaceEnum.CustomerInfo
        _ListInterface = GetType(ICustomerEmployeeSearchByCompanyViewList)
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(ICustomerEmployeeSearchByCompanyView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

End Sub


    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerEmployeeSearchByCompanyView
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), ICustomerEmployeeSearchByCompanyView)
            End If
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal EmployeeMasterCustomerId As String, ByVal EmployeeSubCustomerId As Integer, ByVal EmployerMasterCustomerId As String, ByVal EmployerSubCustomerId As Integer, ByVal EmploymentBeginDate As DateTime)
	    Me.Filter.Reset
	    Filter.Add("EmployerMasterCustomerId", EmployerMasterCustomerId)
	    Filter.Add("EmployerSubCustomerId", EmployerSubCustomerId)
	    Filter.Add("EmployeeMasterCustomerId", EmployeeMasterCustomerId)
	    Filter.Add("EmployeeSubCustomerId", EmployeeSubCustomerId)
	    Filter.Add("EmploymentBeginDate", EmploymentBeginDate)
	    Fill()
	 End Sub

    Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyView) As Integer
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyView
        Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyView)
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyView
        Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
        NewObject.IsNewObjectFlag = True
        Return CType(NewObject, CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyView)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyView)
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#Region "Schema Definition"

    <ComponentModel.Description("Initialize the Schema for this object")> _
    Protected Overrides Sub InitializeSchema()

        Dim Schema As ISchema = New Schema()
        Schema.Name = _ListInterface.FullName()
        Schema.ItemCaption = "Customer Employee Search By Company View"
        Schema.TableName = "CUS_EMPLOYEE_SEARCH_BY_COMPANY_VW"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim EmployerMasterCustomerId As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerMasterCustomerId
	            .Name = "EmployerMasterCustomerId"
                .ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Master Customer Id"
                .Description = "This value property displays the Employer Master Customer ID."
                .IsValueType = True
                .KeyPosition = 3
			                            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Front
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployerMasterCustomerId)

            Dim EmployerSubCustomerId As IntegerValuePropertyInfo = new IntegerValuePropertyInfo()

            With EmployerSubCustomerId
	            .Name = "EmployerSubCustomerId"
                .ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Sub Customer Id"
                .Description = "This value property displays the Employer Sub Customer ID."
                .IsValueType = True
                .KeyPosition = 4
			                    .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(EmployerSubCustomerId)

            Dim EmployerSearchName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerSearchName
	            .Name = "EmployerSearchName"
                .ColumnName = "EMPLOYER_SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Search Name"
                .Description = "This value property displays the Employer Search Name."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerSearchName)

            Dim EmployerLabelName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerLabelName
	            .Name = "EmployerLabelName"
                .ColumnName = "EMPLOYER_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Label Name"
                .Description = "This value property displays the Employer Label Name."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployerLabelName)

            Dim EmployerNamePrefix As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerNamePrefix
	            .Name = "EmployerNamePrefix"
                .ColumnName = "EMPLOYER_NAME_PREFIX"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Name Prefix"
                .Description = "This value property displays the Employer Name Prefix."
                .IsValueType = True
			                    .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerNamePrefix)

            Dim EmployerFirstName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerFirstName
	            .Name = "EmployerFirstName"
                .ColumnName = "EMPLOYER_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer First Name"
                .Description = "This value property displays the Employer First Name."
                .IsValueType = True
			                    .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerFirstName)

            Dim EmployerMiddleName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerMiddleName
	            .Name = "EmployerMiddleName"
                .ColumnName = "EMPLOYER_MIDDLE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Middle Name"
                .Description = "This value property displays the Employer Middle Name."
                .IsValueType = True
			                    .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerMiddleName)

            Dim EmployerLastName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerLastName
	            .Name = "EmployerLastName"
                .ColumnName = "EMPLOYER_LAST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Last Name"
                .Description = "This value property displays the Employer Last Name."
                .IsValueType = True
			                    .MaxLength = 60
                .Capitalization = CapitalizationRuleEnum.Initial_Caps
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LAST_NAME"
            End With
            Schema.Add(EmployerLastName)

            Dim EmployerNameSuffix As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerNameSuffix
	            .Name = "EmployerNameSuffix"
                .ColumnName = "EMPLOYER_NAME_SUFFIX"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Name Suffix"
                .Description = "This value property displays the Employer Name Suffix."
                .IsValueType = True
			                    .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerNameSuffix)

            Dim EmployerNameCredentials As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerNameCredentials
	            .Name = "EmployerNameCredentials"
                .ColumnName = "EMPLOYER_NAME_CREDENTIALS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Name Credentials"
                .Description = "This value property displays the Employer Name Credentials."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerNameCredentials)

            Dim EmployerNickname As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerNickname
	            .Name = "EmployerNickname"
                .ColumnName = "EMPLOYER_NICKNAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Nickname"
                .Description = "This value property displays the Employer Nickname."
                .IsValueType = True
			                    .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerNickname)

            Dim EmployerFormalSalutation As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerFormalSalutation
	            .Name = "EmployerFormalSalutation"
                .ColumnName = "EMPLOYER_FORMAL_SALUTATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Formal Salutation"
                .Description = "This value property displays the Employer Formal Salutation."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(EmployerFormalSalutation)

            Dim EmployerInformalSalutation As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerInformalSalutation
	            .Name = "EmployerInformalSalutation"
                .ColumnName = "EMPLOYER_INFORMAL_SALUTATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Informal Salutation"
                .Description = "This value property displays the Employer Informal Salutation."
                .IsValueType = True
			                    .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerInformalSalutation)

            Dim EmployerCustomerStatusDate As DateValuePropertyInfo = new DateValuePropertyInfo()

            With EmployerCustomerStatusDate
	            .Name = "EmployerCustomerStatusDate"
                .ColumnName = "EMPLOYER_CUSTOMER_STATUS_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Customer Status Date"
                .Description = "This value property displays the Employer Customer Status Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(EmployerCustomerStatusDate)

            Dim EmployerRecordType As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerRecordType
	            .Name = "EmployerRecordType"
                .ColumnName = "EMPLOYER_RECORD_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Record Type"
                .Description = "This value property displays the Employer Record Type."
                .IsValueType = True
			                    .MaxLength = 1
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "char"
            End With
            Schema.Add(EmployerRecordType)

            Dim EmployerPrimaryPhone As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerPrimaryPhone
	            .Name = "EmployerPrimaryPhone"
                .ColumnName = "EMPLOYER_PRIMARY_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Primary Phone"
                .Description = "This value property displays the Employer Primary Phone."
                .IsValueType = True
			                    .MaxLength = 100
			    .ValidationExpression = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerPrimaryPhone)

            Dim EmployerPrimaryUrl As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerPrimaryUrl
	            .Name = "EmployerPrimaryUrl"
                .ColumnName = "EMPLOYER_PRIMARY_URL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Primary Url"
                .Description = "This value property displays the Employer Primary URL."
                .IsValueType = True
			                    .MaxLength = 100
			    .ValidationExpression = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerPrimaryUrl)

            Dim EmployerCity As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerCity
	            .Name = "EmployerCity"
                .ColumnName = "EMPLOYER_CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer City"
                .Description = "This value property displays the Employer's city."
                .IsValueType = True
			                    .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.Initial_Caps
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_CITY"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployerCity)

            Dim EmployerState As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerState
	            .Name = "EmployerState"
                .ColumnName = "EMPLOYER_STATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer State"
                .Description = "This value property displays the Employer's state."
                .IsValueType = True
			                    .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "STATE_CODE"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployerState)

            Dim EmployerPostalCode As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerPostalCode
	            .Name = "EmployerPostalCode"
                .ColumnName = "EMPLOYER_POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Postal Code"
                .Description = "This value property displays the Employer Postal Code."
                .IsValueType = True
			                    .MaxLength = 15
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "POSTAL_CODE"
            End With
            Schema.Add(EmployerPostalCode)

            Dim EmployerCountryCode As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerCountryCode
	            .Name = "EmployerCountryCode"
                .ColumnName = "EMPLOYER_COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Country Code"
                .Description = "This value property displays the Employer Country Code."
                .IsValueType = True
			                    .MaxLength = 5
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNTRY_CODE"
            End With
            Schema.Add(EmployerCountryCode)

            Dim EmployeeMasterCustomerId As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeMasterCustomerId
	            .Name = "EmployeeMasterCustomerId"
                .ColumnName = "EMPLOYEE_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Master Customer Id"
                .Description = "This value property displays the Employee Master Customer ID."
                .IsValueType = True
                .KeyPosition = 1
			                            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Front
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployeeMasterCustomerId)

            Dim EmployeeSubCustomerId As IntegerValuePropertyInfo = new IntegerValuePropertyInfo()

            With EmployeeSubCustomerId
	            .Name = "EmployeeSubCustomerId"
                .ColumnName = "EMPLOYEE_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Sub Customer Id"
                .Description = "This value property displays the Employee Sub Customer ID."
                .IsValueType = True
                .KeyPosition = 2
			                    .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(EmployeeSubCustomerId)

            Dim EmployeeSearchName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeSearchName
	            .Name = "EmployeeSearchName"
                .ColumnName = "EMPLOYEE_SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Search Name"
                .Description = "This value property displays the Employee Search Name."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployeeSearchName)

            Dim EmployeeLabelName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeLabelName
	            .Name = "EmployeeLabelName"
                .ColumnName = "EMPLOYEE_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Label Name"
                .Description = "This value property displays the Employee Label Name."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployeeLabelName)

            Dim EmployeeNamePrefix As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeNamePrefix
	            .Name = "EmployeeNamePrefix"
                .ColumnName = "EMPLOYEE_NAME_PREFIX"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Name Prefix"
                .Description = "This value property displays the Employee Name Prefix."
                .IsValueType = True
			                    .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployeeNamePrefix)

            Dim EmployeeFirstName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeFirstName
	            .Name = "EmployeeFirstName"
                .ColumnName = "EMPLOYEE_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee First Name"
                .Description = "This value property displays the Employee First Name."
                .IsValueType = True
			                    .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployeeFirstName)

            Dim EmployeeMiddleName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeMiddleName
	            .Name = "EmployeeMiddleName"
                .ColumnName = "EMPLOYEE_MIDDLE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Middle Name"
                .Description = "This value property displays the Employee Middle Name."
                .IsValueType = True
			                    .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployeeMiddleName)

            Dim EmployeeLastName As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeLastName
	            .Name = "EmployeeLastName"
                .ColumnName = "EMPLOYEE_LAST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Last Name"
                .Description = "This value property displays the Employee Last Name."
                .IsValueType = True
			                    .MaxLength = 60
                .Capitalization = CapitalizationRuleEnum.Initial_Caps
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LAST_NAME"
            End With
            Schema.Add(EmployeeLastName)

            Dim EmployeeNameSuffix As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeNameSuffix
	            .Name = "EmployeeNameSuffix"
                .ColumnName = "EMPLOYEE_NAME_SUFFIX"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Name Suffix"
                .Description = "This value property displays the Employee Name Suffix."
                .IsValueType = True
			                    .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployeeNameSuffix)

            Dim EmployeeNameCredentials As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeNameCredentials
	            .Name = "EmployeeNameCredentials"
                .ColumnName = "EMPLOYEE_NAME_CREDENTIALS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Name Credentials"
                .Description = "This value property displays the Employee Name Credentials."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployeeNameCredentials)

            Dim EmployeeNickname As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeNickname
	            .Name = "EmployeeNickname"
                .ColumnName = "EMPLOYEE_NICKNAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Nickname"
                .Description = "This value property displays the Employee Nickname."
                .IsValueType = True
			                    .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployeeNickname)

            Dim EmployeeFormalSalutation As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeFormalSalutation
	            .Name = "EmployeeFormalSalutation"
                .ColumnName = "EMPLOYEE_FORMAL_SALUTATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Formal Salutation"
                .Description = "This value property displays the Employee Formal Salutation."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(EmployeeFormalSalutation)

            Dim EmployeeInformalSalutation As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeInformalSalutation
	            .Name = "EmployeeInformalSalutation"
                .ColumnName = "EMPLOYEE_INFORMAL_SALUTATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Informal Salutation"
                .Description = "This value property displays the Employee Informal Salutation."
                .IsValueType = True
			                    .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployeeInformalSalutation)

            Dim EmployeePrimaryJobTitle As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeePrimaryJobTitle
	            .Name = "EmployeePrimaryJobTitle"
                .ColumnName = "EMPLOYEE_PRIMARY_JOB_TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Primary Job Title"
                .Description = "This value property displays the Employee Primary Job Title."
                .IsValueType = True
			                    .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployeePrimaryJobTitle)

            Dim EmployeeCustomerStatusDate As DateValuePropertyInfo = new DateValuePropertyInfo()

            With EmployeeCustomerStatusDate
	            .Name = "EmployeeCustomerStatusDate"
                .ColumnName = "EMPLOYEE_CUSTOMER_STATUS_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Customer Status Date"
                .Description = "This value property displays the Employee Customer Status Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(EmployeeCustomerStatusDate)

            Dim EmployeeRecordType As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeRecordType
	            .Name = "EmployeeRecordType"
                .ColumnName = "EMPLOYEE_RECORD_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Record Type"
                .Description = "This value property displays the Employee Record Type."
                .IsValueType = True
			                    .MaxLength = 1
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "char"
            End With
            Schema.Add(EmployeeRecordType)

            Dim EmployeeReciprocalCode As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeeReciprocalCode
	            .Name = "EmployeeReciprocalCode"
                .ColumnName = "EMPLOYEE_RECIPROCAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Reciprocal Code"
                .Description = "This value property displays the Employee Reciprocal Code."
                .IsValueType = True
			                    .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployeeReciprocalCode)

            Dim PrimaryEmployerFlag As BooleanValuePropertyInfo = new BooleanValuePropertyInfo()

            With PrimaryEmployerFlag
	            .Name = "PrimaryEmployerFlag"
                .ColumnName = "PRIMARY_EMPLOYER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Primary Employer Flag"
                .Description = "This value property allows for the setting of the Primary Employer flag."
                .IsValueType = True
				.DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
			
            End With
            Schema.Add(PrimaryEmployerFlag)

            Dim EmploymentBeginDate As DateValuePropertyInfo = new DateValuePropertyInfo()

            With EmploymentBeginDate
	            .Name = "EmploymentBeginDate"
                .ColumnName = "EMPLOYMENT_BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employment Begin Date"
                .Description = "This value property displays the Employment Begin Date."
                .IsValueType = True
                .KeyPosition = 5
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmploymentBeginDate)

            Dim EmploymentEndDate As DateValuePropertyInfo = new DateValuePropertyInfo()

            With EmploymentEndDate
	            .Name = "EmploymentEndDate"
                .ColumnName = "EMPLOYMENT_END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employment End Date"
                .Description = "This value property displays the Employment End Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmploymentEndDate)

            Dim CurrentEmploymentFlag As BooleanValuePropertyInfo = new BooleanValuePropertyInfo()

            With CurrentEmploymentFlag
	            .Name = "CurrentEmploymentFlag"
                .ColumnName = "CURRENT_EMPLOYMENT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Current Employment Flag"
                .Description = "This value property allows for the setting of the Current Employment flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(CurrentEmploymentFlag)

            Dim EmployeePrimarySearchGroup As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployeePrimarySearchGroup
	            .Name = "EmployeePrimarySearchGroup"
                .ColumnName = "EMPLOYEE_PRIMARY_SEARCH_GROUP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employee Primary Search Group"
                .Description = "This value property displays the Employee Primary Search Group."
                .IsValueType = True
			                    .MaxLength = 12
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
			    .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(EmployeePrimarySearchGroup)

            Dim EmployerPrimarySearchGroup As StringValuePropertyInfo = new StringValuePropertyInfo()

            With EmployerPrimarySearchGroup
	            .Name = "EmployerPrimarySearchGroup"
                .ColumnName = "EMPLOYER_PRIMARY_SEARCH_GROUP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Employer Primary Search Group"
                .Description = "This value property displays the Employer Primary Search Group."
                .IsValueType = True
			                    .MaxLength = 12
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(EmployerPrimarySearchGroup)

            Dim EmployerCustomerClassCode As CodePropertyInfo = new CodePropertyInfo()

			With EmployerCustomerClassCode
	            .Name = "EmployerCustomerClassCode"
                .ColumnName = "EMPLOYER_CUSTOMER_CLASS_CODE"
                .IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
				.Caption = "Employer Customer Class Code"
				.Description = "This code property displays the Employer Customer Class Code."
				.IsRequired = True
                .AccessModifier = AccessModifiers.Public
				.Parameters.Add(CType(New CodeParameter("Subsystem", "CUS", False), ICodeParameter))
				.Parameters.Add(CType(New CodeParameter("Type", "CUSTOMER_CLASS", False), ICodeParameter))
			End With
            Schema.Add(EmployerCustomerClassCode)

            Dim EmployerCustomerStatusCode As CodePropertyInfo = new CodePropertyInfo()

			With EmployerCustomerStatusCode
	            .Name = "EmployerCustomerStatusCode"
                .ColumnName = "EMPLOYER_CUSTOMER_STATUS_CODE"
                .IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
				.Caption = "Employer Customer Status Code"
				.Description = "This code property displays the Employer Customer Status Code."
				.IsRequired = True
                .AccessModifier = AccessModifiers.Public
				.Parameters.Add(CType(New CodeParameter("Subsystem", "CUS", False), ICodeParameter))
				.Parameters.Add(CType(New CodeParameter("Type", "CUSTOMER_STATUS", False), ICodeParameter))
			End With
            Schema.Add(EmployerCustomerStatusCode)

            Dim EmployerJobFunctionCode As CodePropertyInfo = new CodePropertyInfo()

			With EmployerJobFunctionCode
	            .Name = "EmployerJobFunctionCode"
                .ColumnName = "EMPLOYEE_JOB_FUNCTION_CODE"
                .IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
				.Caption = "Employer Job Function Code"
				.Description = "This code property displays the Employer Job Function Code."
				.IsRequired = True
			    .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
				.Parameters.Add(CType(New CodeParameter("Subsystem", "CUS", False), ICodeParameter))
				.Parameters.Add(CType(New CodeParameter("Type", "JOB_FUNCTION", False), ICodeParameter))
			End With
            Schema.Add(EmployerJobFunctionCode)

            Dim EmployeeCustomerClassCode As CodePropertyInfo = new CodePropertyInfo()

			With EmployeeCustomerClassCode
	            .Name = "EmployeeCustomerClassCode"
                .ColumnName = "EMPLOYEE_CUSTOMER_CLASS_CODE"
                .IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
				.Caption = "Employee Customer Class Code"
				.Description = "This code property displays the Employee Customer Class Code."
				.IsRequired = True
                .AccessModifier = AccessModifiers.Public
				.Parameters.Add(CType(New CodeParameter("Subsystem", "CUS", False), ICodeParameter))
				.Parameters.Add(CType(New CodeParameter("Type", "CUSTOMER_CLASS", False), ICodeParameter))
			End With
            Schema.Add(EmployeeCustomerClassCode)

            Dim EmployeeCustomerStatusCode As CodePropertyInfo = new CodePropertyInfo()

			With EmployeeCustomerStatusCode
	            .Name = "EmployeeCustomerStatusCode"
                .ColumnName = "EMPLOYEE_CUSTOMER_STATUS_CODE"
                .IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
				.Caption = "Employee Customer Status Code"
				.Description = "This code property displays the Employee Customer Status Code."
				.IsRequired = True
                .AccessModifier = AccessModifiers.Public
				.Parameters.Add(CType(New CodeParameter("Subsystem", "CUS", False), ICodeParameter))
				.Parameters.Add(CType(New CodeParameter("Type", "CUSTOMER_STATUS", False), ICodeParameter))
			End With
            Schema.Add(EmployeeCustomerStatusCode)

            Dim EmployeeInfo As ListPropertyInfo = new ListPropertyInfo()

            With EmployeeInfo
	            .Name = "EmployeeInfo"
                .Type = GetType(ICustomer)
	            .PropertyType = PropertyTypeEnum.ObjectList
                .Caption = "Employee Info"
                .Description = "This list property displays emplyee customer information."
                .IsValueType = False
				' Set up the Relationship to the Customer object
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("EmployeeMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.BothWays))
                .Relationship.Add(New RelationshipPair("EmployeeSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.BothWays))
                .Relationship.RelationshipType = RelationshipTypeEnum.Owned
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(EmployeeInfo)

            Dim EmployerInfo As ListPropertyInfo = new ListPropertyInfo()

            With EmployerInfo
	            .Name = "EmployerInfo"
                .Type = GetType(ICustomer)
	            .PropertyType = PropertyTypeEnum.ObjectList
                .Caption = "EmployerInfo"
                .Description = ""
                .IsValueType = False
				' Set up the Relationship to the Customer object
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("EmployerMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.BothWays))
                .Relationship.Add(New RelationshipPair("EmployerSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.BothWays))
                .Relationship.RelationshipType = RelationshipTypeEnum.Owned
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(EmployerInfo)

        Schemas.Add(Schema)
	End Sub

	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim type As Type
        type = App.GetAPITypeForInterface(GetType(ICustomerEmployeeSearchByCompanyView))
        Dim method As Reflection.MethodInfo
        method = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(type)
        Else
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
#End Region
End Class
End Namespace
