' A typed collection of customer audit default records built on BusinessObjectCollection, with
' each item exposed through the ICustomerAuditDefault interface. InitializeClass resolves the
' concrete list and item classes from their interfaces through App. InitializeSchema then
' describes the CUS_AUDIT_DEFAULT table: a four-column key, audit stamps, qualification dates and
' looked-up code columns. InitializeSchema reads _ListInterface, which InitializeClass sets, so
' class setup must run first. Fill narrows the base filter to one customer and organization unit
' before loading, and the add, create and remove members hand the work to the base collection
' while returning interface-typed results.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo

''' <summary>
''' Serializable goes with the SerializationInfo constructor below, and ListBindable/Bindable let
''' data-binding components treat an instance as a bindable list of items.
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Customer Audit Default objects")>
Public Class CustomerAuditDefaults
Inherits BusinessObjectCollection
Implements CALNENIX.API.CustomerInfo.ICustomerAuditDefaults


    ''' <summary>
    ''' Forwards to the base constructor and sets nothing itself; class-level setup such as the
    ''' default name and the list and item types lives in the InitializeClass override.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes the organization and organization-unit identifiers to the base unchanged; this class
    ''' does not store or validate them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.new(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Lets a caller supply a name and a parent business object; a non-empty name given here
    ''' survives InitializeClass, which only fills in a name when it is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Deserialization constructor with the signature the runtime formatter calls; all state
    ''' restoration is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Sets the identity of the collection: its name, its namespace enum and the four type fields
    ''' that tie the list to its item type.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only an empty name is replaced, so a name passed through the (Name, ParentObject)
        ' constructor is kept.
        If Me.Name.Length = 0 Then Me.Name = "CustomerAuditDefaults"

        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        ' The list and item interfaces are fixed here, but the concrete classes are looked up at
        ' runtime through App.GetAPITypeForInterface, so the collection works with whatever class
        ' App maps to each interface.
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAuditDefaults)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAuditDefault)
        ' _ItemType must be the class mapped to ICustomerAuditDefault, because the members below
        ' cast base-created items to that interface.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Bounds-checked indexer: an index outside 0..Count-1 returns Nothing instead of throwing.
    ''' With three items, indexes 0, 1 and 2 return items, while -1 or 3 return Nothing, so callers
    ''' must test the result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAuditDefault Implements CALNENIX.API.CustomerInfo.ICustomerAuditDefaults.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The base item is cast to the item interface with DirectCast, which throws
                ' InvalidCastException if the stored object does not implement it.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerAuditDefault)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the records for one customer in one organization unit by filling the shared Filter
    ''' with the four key columns and then calling the parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer, OrganizationId As String, OrganizationUnitId As String)

        ' Clearing first matters: without it, criteria from an earlier Fill call would remain
        ' alongside the new ones.
        Filter.Reset()

        Filter.Add("MasterCustomerId", MasterCustomerId)
        ' Filter values are strings, so the integer sub-customer id is converted with CStr; 0
        ' becomes "0" and -5 becomes "-5". The schema's -999..999 range is not checked at this
        ' point.
        Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)

        ' Runs the base Fill with the four criteria just added in place.
        Fill()

    End Sub

    ''' <summary>
    ''' Adds an existing item and returns its position, computed after the add as Count - 1, the
    ''' last index. With two items already present, the new item's index is 2.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAuditDefault) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAuditDefaults.Add

        MyBase.Add(Item)

        Return Me.Count - 1

    End Function

    ''' <summary>
    ''' The base AddNew result is converted to the item interface on return; an object that does not
    ''' implement ICustomerAuditDefault raises InvalidCastException at that point.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAuditDefault Implements CALNENIX.API.CustomerInfo.ICustomerAuditDefaults.AddNew

        Return MyBase.AddNew()

    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and flags it as new before returning it. Unlike AddNew,
    ''' this method sets IsNewObjectFlag itself.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAuditDefault Implements CALNENIX.API.CustomerInfo.ICustomerAuditDefaults.CreateNew

        Dim obj As IBusinessObject
        obj = Me.BaseCreateNew()
        obj.IsNewObjectFlag = True
        ' The IBusinessObject is narrowed to ICustomerAuditDefault on return, so the created
        ' object must implement that interface or the conversion fails at runtime.
        Return obj

    End Function

    ''' <summary>
    ''' Removal is left entirely to the base collection; this overload only narrows the accepted
    ''' type to the item interface.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAuditDefault) Implements CALNENIX.API.CustomerInfo.ICustomerAuditDefaults.Remove

        MyBase.Remove(Item)

    End Sub


    ''' <summary>
    ''' Builds one Schema that maps each item property to a CUS_AUDIT_DEFAULT column, with its type,
    ''' limits, key position and code lookup. The schema is registered in Schemas only at the end,
    ''' after every property has been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim objSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

        With objSchema
            ' Uses _ListInterface from InitializeClass; if that field were still Nothing here,
            ' reading FullName would throw NullReferenceException.
            .Name = _ListInterface.FullName
            .ItemCaption = "Customer Audit Default"
            .TableName = "CUS_AUDIT_DEFAULT"
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table
        End With

        '     Master Customer Id Property 
        Dim objMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
        With objMasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Master Customer Id"
            .Description = "This value property displays the Master Customer ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPositions 1 to 4 form the composite key: master customer, sub customer,
            ' organization and organization unit. These are the same four columns that Fill
            ' filters on.
            .KeyPosition = 1
            ' The maximum length comes from a runtime application parameter rather than a
            ' constant, so it follows however the application is configured.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            ' Master customer ids are upper-cased and padded on the left with the character '0',
            ' with an empty padding prefix.
            .Capitalization = CapitalizationRuleEnum.ToUpperCase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            ' Every property in this schema uses AccessModifiers.ReadOnly, including the key
            ' columns.
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        objSchema.Add(objMasterCustomerId)

        '     Sub Customer Id Property 
        Dim objSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With objSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the Sub Customer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' The sub-customer id must fall between -999 and 999 inclusive, so 999 is accepted and
            ' 1000 is outside the range.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        objSchema.Add(objSubCustomerId)

        '     Organization Id Property 
        Dim objOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
        With objOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Organization Id"
            .Description = "This value property displays the Organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' Organization id and organization unit id are each limited to 8 characters and
            ' upper-cased.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.ToUpperCase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        objSchema.Add(objOrganizationId)

        '     Organization Unit Id Property 
        Dim objOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
        With objOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the Organization Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.ToUpperCase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        objSchema.Add(objOrganizationUnitId)

        '     Qualification Date Property 
        Dim objQualificationDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objQualificationDate
            .Name = "QualificationDate"
            .ColumnName = "QUALIFICATION_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Qualification Date"
            .Description = "This value property displays the Qualification Date."
            .IsValueType = True
            ' Besides being ReadOnly, QualificationDate is flagged read-only for both insert and
            ' update, as are the Industry, Company Size, Job Title, Job Function and Sic Code
            ' dates. The other value properties do not carry these flags.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objQualificationDate)

        '     Qualification Batch Property 
        Dim objQualificationBatch As New CALNENIX.API.Core.StringValuePropertyInfo
        With objQualificationBatch
            .Name = "QualificationBatch"
            .ColumnName = "QUALIFICATION_BATCH"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Qualification Batch"
            .Description = "This value property displays the Qualification Batch."
            .IsValueType = True
            .MaxLength = 10
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        objSchema.Add(objQualificationBatch)

        '     Responder Name Property 
        Dim objResponderName As New CALNENIX.API.Core.StringValuePropertyInfo
        With objResponderName
            .Name = "ResponderName"
            .ColumnName = "RESPONDER_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Responder Name"
            .Description = "This value property displays the Responder Name."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "FULL_NAME"
        End With
        objSchema.Add(objResponderName)

        '     Personal Info Property 
        Dim objPersonalInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With objPersonalInfo
            .Name = "PersonalInfo"
            .ColumnName = "PERSONAL_INFO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Personal Info"
            .Description = "This value property displays the Personal Info."
            .IsValueType = True
            ' PersonalInfo allows up to 8000 characters, far more than the other string columns,
            ' which range from 8 to 80.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        objSchema.Add(objPersonalInfo)

        '     Added By Property 
        Dim objAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With objAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy is required, and its default is the literal text "user_name" as written
            ' here.
            .IsRequired = True
            .DefaultValue = "user_name"
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ToUpperCase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objAddedBy)

        '     Added On Property 
        Dim objAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With objAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            ' The default date is computed once, when the schema is built, not when a record is
            ' saved. A schema built late on one day still supplies that day after midnight.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objAddedOn)

        '     Changed By Property 
        Dim objChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With objChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ToUpperCase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objChangedBy)

        '     Changed On Property 
        Dim objChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With objChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objChangedOn)

        '     Concurrency Id Property 
        Dim objConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
        With objConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' The concurrency id defaults to 0 and is bounded to plus or minus 999,999,999,999,
            ' which fits easily within a Long.
            .DefaultValue = 0
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(objConcurrencyId)

        '     Industry Date Property 
        Dim objIndustryDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objIndustryDate
            .Name = "IndustryDate"
            .ColumnName = "INDUSTRY_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Industry Date"
            .Description = "This value property displays the Industry Date."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objIndustryDate)

        '     Company Size Date Property 
        Dim objCompanySizeDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objCompanySizeDate
            .Name = "CompanySizeDate"
            .ColumnName = "COMPANY_SIZE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Company Size Date"
            .Description = "This value property displays the Company Size date."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objCompanySizeDate)

        '     Job Title Date Property 
        Dim objJobTitleDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objJobTitleDate
            .Name = "JobTitleDate"
            .ColumnName = "JOB_TITLE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Job Title Date"
            .Description = "This value property displays the Job Title date."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objJobTitleDate)

        '     Job Function Date Property 
        Dim objJobFunctionDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objJobFunctionDate
            .Name = "JobFunctionDate"
            .ColumnName = "JOB_FUNCTION_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Job Function Date"
            .Description = "This value property displays the Job Function date."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objJobFunctionDate)

        '     Sic Code Date Property 
        Dim objSicCodeDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objSicCodeDate
            .Name = "SicCodeDate"
            .ColumnName = "SIC_CODE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Sic Code Date"
            .Description = "This value property displays the Sic Code date."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objSicCodeDate)

        '     Qualification Method Code Property 
        Dim objQualificationMethodCode As New CALNENIX.API.Core.CodePropertyInfo
        ' Each code property is typed as AppCode and carries two lookup parameters. "Type" names
        ' the code list (here QUALIFICATION_METHOD) and "Subsystem" is "SUB" for all seven code
        ' properties.
        With objQualificationMethodCode
            .Name = "QualificationMethodCode"
            .ColumnName = "QUALIFICATION_METHOD_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Qualification Method"
            .Description = "This code property displays the Qualification Method code."
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New Core.CodeParameter("Type", "QUALIFICATION_METHOD", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "SUB", False))
        End With
        objSchema.Add(objQualificationMethodCode)

        '     Qualification Source Code Property 
        Dim objQualificationSourceCode As New CALNENIX.API.Core.CodePropertyInfo
        With objQualificationSourceCode
            .Name = "QualificationSourceCode"
            .ColumnName = "QUALIFICATION_SOURCE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Qualification Source"
            .Description = "This code property displays the Qualification Source code."
            .AccessModifier = AccessModifiers.ReadOnly
            ' Same pattern as the method code; only the "Type" parameter differs,
            ' QUALIFICATION_SOURCE here.
            .Parameters.Add(New Core.CodeParameter("Type", "QUALIFICATION_SOURCE", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "SUB", False))
        End With
        objSchema.Add(objQualificationSourceCode)

        '     Industry Code Property 
        Dim objIndustryCode As New CALNENIX.API.Core.CodePropertyInfo
        With objIndustryCode
            .Name = "IndustryCode"
            .ColumnName = "INDUSTRY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Industry"
            .Description = "This code property displays the Industry code."
            .AccessModifier = AccessModifiers.ReadOnly
            ' From here on, the industry, company size, job title, job function and SIC code
            ' properties repeat the pattern, each with its own "Type" value.
            .Parameters.Add(New Core.CodeParameter("Type", "INDUSTRY", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "SUB", False))
        End With
        objSchema.Add(objIndustryCode)

        '     Company Size Code Property 
        Dim objCompanySizeCode As New CALNENIX.API.Core.CodePropertyInfo
        With objCompanySizeCode
            .Name = "CompanySizeCode"
            .ColumnName = "COMPANY_SIZE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Company Size"
            .Description = "This code property displays the Company Size code."
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New Core.CodeParameter("Type", "COMPANY_SIZE", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "SUB", False))
        End With
        objSchema.Add(objCompanySizeCode)

        '     Job Title Code Property 
        Dim objJobTitleCode As New CALNENIX.API.Core.CodePropertyInfo
        With objJobTitleCode
            .Name = "JobTitleCode"
            .ColumnName = "JOB_TITLE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Job Title"
            .Description = "This code property displays the Job Title code."
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New Core.CodeParameter("Type", "JOB_TITLE", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "SUB", False))
        End With
        objSchema.Add(objJobTitleCode)

        '     Job Function Code Property 
        Dim objJobFunctionCode As New CALNENIX.API.Core.CodePropertyInfo
        With objJobFunctionCode
            .Name = "JobFunctionCode"
            .ColumnName = "JOB_FUNCTION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Job Function"
            .Description = "This code property displays the Job Function code."
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New Core.CodeParameter("Type", "JOB_FUNCTION", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "SUB", False))
        End With
        objSchema.Add(objJobFunctionCode)

        '     Sic Code Property 
        Dim objSicCode As New CALNENIX.API.Core.CodePropertyInfo
        With objSicCode
            .Name = "SicCode"
            .ColumnName = "SIC_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Sic"
            .Description = "This code property displays the Sic code."
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New Core.CodeParameter("Type", "SIC", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "SUB", False))
        End With
        objSchema.Add(objSicCode)

        ' The schema is added to Schemas only after all property definitions are complete.
        Schemas.Add(objSchema)

    End Sub


    ''' <summary>
    ''' Returns the property descriptors for the item class without needing an instance. It prefers
    ''' a public static PropertyDescriptors method on the resolved item type, and otherwise falls
    ''' back to the standard TypeDescriptor properties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Resolves the concrete item class through App, so the descriptors match the class
        ' actually used for items and not just the interface.
        Dim objType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAuditDefault))
        ' FlattenHierarchy lets GetMethod also find a public static PropertyDescriptors declared
        ' on a base class of the item type. If several public static overloads with that name
        ' exist, GetMethod throws AmbiguousMatchException.
        Dim objMethodInfo As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        ' When the item type has no such method, TypeDescriptor.GetProperties reflects over its
        ' public properties instead.
        If objMethodInfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
        Else
            ' Invoke passes no target, because the method is static, and no arguments, so the
            ' found method must take no parameters; its result is cast to
            ' PropertyDescriptorCollection with DirectCast.
            Return DirectCast(objMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class


End Namespace
