' Defines a typed collection of application organizations on top of BusinessObjectCollection and
' describes the APP_ORGANIZATION table it maps to. InitializeClass fixes the collection name and
' namespace, and looks up the concrete list and item types from the IApplicationOrganizations and
' IApplicationOrganization interfaces through Global.App. InitializeSchema then builds one Schema
' named after _ListInterface, so it depends on InitializeClass having run first. The schema holds
' value properties with their columns and limits, code properties tied to lookup subsystems and
' types, and list properties that link related collections mostly by OrganizationId. The typed
' members Item, Add, AddNew, CreateNew, Remove and Fill cast to or from IApplicationOrganization
' and hand the work to the base collection, while the shared PropertyDescriptors forwards to the
' concrete item type.
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.PersonaSecurityInfo

Namespace ApplicationInfo

  ''' <summary>
  ''' Serializable works together with the deserialization constructor below so instances can go
  ''' through .NET serialization, while ListBindable and Bindable mark the collection as usable as a
  ''' data-binding source.
  ''' </summary>
  <Serializable> _
  <System.ComponentModel.Description("A collection of ApplicationOrganization objects.")> _
  <ListBindable(True)> _
  <Bindable(True)> _
  Public Class ApplicationOrganizations
    Inherits BusinessObjectCollection
    Implements IApplicationOrganizations

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Overload to create a list with OrgId and OrgUnitId already set
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Both identifiers go straight to the base constructor, and this class keeps no copy of them
      ' itself.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' InitializeClass assigns a default only when Name is empty, so a name that the base stores
    ''' from this argument survives initialization.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the base rebuilds the collection state from info, which the
    ''' Serializable attribute above depends on when an instance is read back.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the per-class metadata the base collection works from. The concrete list and item types
    ''' are not named here; they are looked up from their interfaces at run time, so whatever type
    ''' Global.App maps to each interface is the one used.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only a zero-length name is replaced: a Name of "Orgs" stays as it is, while an empty Name
      ' becomes ApplicationOrganizations.
      If Me.Name.Length = 0 Then Me.Name = _
             "ApplicationOrganizations"
      CALNENIXNamespace = NamespaceEnum.ApplicationInfo
      ' _ListInterface must be set before the lookup on the next line and before InitializeSchema,
      ' which uses its FullName as the schema name.
      _ListInterface = GetType(IApplicationOrganizations)
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      ' The item type is resolved the same way, and the casts in Item, AddNew and CreateNew assume
      ' the resolved type implements IApplicationOrganization.
      _ItemInterface = GetType(IApplicationOrganization)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Typed indexer that returns Nothing instead of throwing for an out-of-range index. With three
    ''' items, indexes 0 to 2 return items while -1 or 3 return Nothing, so callers must check the
    ''' result.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationOrganization _
            Implements IApplicationOrganizations.Item
      Get
        ' Both bounds are checked against Items.Count. And evaluates both sides, which does no
        ' harm here because neither comparison has side effects.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' The base indexer returns an untyped item, so it is cast to the item interface here.
          Return DirectCast(MyBase.Item(nIndex), IApplicationOrganization)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the collection with the rows for one organization by replacing the filter and then
    ''' running the base parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String) _
      Implements IApplicationOrganizations.Fill
      ' Reset comes first so that conditions left from an earlier Fill or caller do not stay on
      ' the filter next to the OrganizationId condition.
      Filter.Reset()
      ' The filter key is OrganizationId, the property name declared in the schema, rather than
      ' its column ORG_ID.
      Filter.Add("OrganizationId", OrganizationId)
      Fill()
    End Sub

    ''' <summary>
    ''' Returns an index computed from the count after the base Add: if the collection holds 3 items
    ''' afterwards, the result is 2.
    ''' </summary>
    Public Function Add(ByVal Item As IApplicationOrganization) As Integer _
            Implements IApplicationOrganizations.Add
      MyBase.Add(Item)
      Return MyBase.Count - 1
    End Function

    ''' <summary>
    ''' Shadows the untyped base AddNew and only casts its result to IApplicationOrganization,
    ''' leaving the flag that CreateNew sets untouched.
    ''' </summary>
    Public Shadows Function AddNew() As IApplicationOrganization Implements IApplicationOrganizations.AddNew
      Return DirectCast(MyBase.AddNew, IApplicationOrganization)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets it as a new object before returning it, unlike
    ''' AddNew, which returns the base result unchanged.
    ''' </summary>
    Public Shadows Function CreateNew() As IApplicationOrganization Implements IApplicationOrganizations.CreateNew
      Dim BaseObject As IBusinessObject
      ' The cast to IBusinessObject is what exposes IsNewObjectFlag; the same object is cast again
      ' to the item interface on return.
      BaseObject = DirectCast(Me.BaseCreateNew, IBusinessObject)
      BaseObject.IsNewObjectFlag = True
      Return DirectCast(BaseObject, IApplicationOrganization)
    End Function

    Public Sub Remove(ByVal Item As IApplicationOrganization) Implements IApplicationOrganizations.Remove
      ' Passes the item to the base Remove; the typed parameter only narrows what callers can pass
      ' in.
      MyBase.Remove(Item)
    End Sub

    Public Overridable Sub ResetOrganizationUnits() Implements IApplicationOrganizations.ResetOrganizationUnits
      Throw New System.NotImplementedException(" ResetOrganizationUnits is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Describes the APP_ORGANIZATION table as a single Schema. Value properties carry column
    ''' names, captions and limits, code properties carry lookup parameters, and list properties
    ''' describe related collections joined by pairs of property names. Properties are added to
    ''' SchemaInfo one at a time, and the finished schema is registered on Schemas only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim SchemaInfo As ISchema = New Schema
      ' Reads _ListInterface, so InitializeClass must have run first; otherwise FullName would be
      ' read from Nothing and throw a NullReferenceException.
      SchemaInfo.Name = _ListInterface.FullName
      SchemaInfo.ItemCaption = "Application Organization"
      SchemaInfo.TableName = "APP_ORGANIZATION"
      SchemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'OrganizationId
      Dim OrganizationIdInfo As New StringValuePropertyInfo
      ' OrganizationId is the only key column (KeyPosition 1). It is required and unique, stored
      ' uppercase in at most 8 characters, and read-only on update so an existing row keeps its
      ' key. Most list properties below join on this same property.
      With OrganizationIdInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .Unique = True
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "ORG"
      End With
      SchemaInfo.Add(OrganizationIdInfo)

      'OrganizationName
      Dim OrganizationNameInfo As New StringValuePropertyInfo
      ' The name is required and is marked unique as well as the ID, and it is offered in advanced
      ' search.
      With OrganizationNameInfo
        .Name = "OrganizationName"
        .ColumnName = "ORG_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization Name"
        .Description = "This value property displays the organization name."
        .IsValueType = True
        .IsRequired = True
        .Unique = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "ORG_NAME"
        .IsAvailableforAdvancedSearch = True
      End With
      SchemaInfo.Add(OrganizationNameInfo)

      'GLAccountLength
      Dim GLAccountLengthInfo As New IntegerValuePropertyInfo
      ' The allowed range of 0 to 32 matches the 32-character maximum declared for GLAccountMask
      ' below.
      With GLAccountLengthInfo
        .Name = "GLAccountLength"
        .ColumnName = "GL_ACCOUNT_LENGTH"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "GL Account Length"
        .Description = "This value property displays the GL account length."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 32
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "numeric"
      End With
      SchemaInfo.Add(GLAccountLengthInfo)

      'GLCloseDate
      Dim GLCloseDateInfo As New DateValuePropertyInfo
      With GLCloseDateInfo
        .Name = "GLCloseDate"
        .ColumnName = "GL_CLOSE_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "GL Close Date"
        .Description = "This value property displays the GL close date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "datetime"
      End With
      SchemaInfo.Add(GLCloseDateInfo)

      'FiscalYearEnd
      Dim FiscalYearEndInfo As New IntegerValuePropertyInfo
      ' Required and limited to 1 through 12, so a value such as 0 or 13 falls outside the
      ' declared range.
      With FiscalYearEndInfo
        .Name = "FiscalYearEnd"
        .ColumnName = "FISCAL_YEAR_END"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Fiscal Year End"
        .Description = "This value property displays the fiscal year end."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 1
        .MaxValue = 12
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "numeric"
      End With
      SchemaInfo.Add(FiscalYearEndInfo)

      'ValidateGLSegmentFlag
      Dim ValidateGLSegmentFlagInfo As New BooleanValuePropertyInfo
      ' Defaults to False when no value has been given.
      With ValidateGLSegmentFlagInfo
        .Name = "ValidateGLSegmentFlag"
        .ColumnName = "VALIDATE_GL_SEGMENT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Validate GL Segment"
        .Description = "This value property allows for the setting of the Validate GL Segment flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True
      End With
      SchemaInfo.Add(ValidateGLSegmentFlagInfo)

      'ReportBaseUrl
      Dim ReportBaseUrlInfo As New StringValuePropertyInfo
      ' The stored text may be up to 150 characters.
      With ReportBaseUrlInfo
        .Name = "ReportBaseUrl"
        .ColumnName = "REPORT_BASE_URL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Report Base URL"
        .Description = "This value property displays the report base URL."
        .IsValueType = True
        .MaxLength = 150
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "URL"
      End With
      SchemaInfo.Add(ReportBaseUrlInfo)

      'GLAccountSeparator
      Dim GLAccountSeparatorInfo As New StringValuePropertyInfo
      ' MaxLength 1 allows at most a single separator character.
      With GLAccountSeparatorInfo
        .Name = "GLAccountSeparator"
        .ColumnName = "GL_ACCOUNT_SEPARATOR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "GL Account Separator"
        .Description = "This value property displays the GL account separator."
        .IsValueType = True
        .MaxLength = 1
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "varchar"
      End With
      SchemaInfo.Add(GLAccountSeparatorInfo)

      'GLAccountMask
      Dim GLAccountMaskInfo As New StringValuePropertyInfo
      With GLAccountMaskInfo
        .Name = "GLAccountMask"
        .ColumnName = "GL_ACCOUNT_MASK"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "GL Account Mask"
        .Description = "This value property displays the GL account mask."
        .IsValueType = True
        .MaxLength = 32
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "ACCOUNT_NO"
      End With
      SchemaInfo.Add(GLAccountMaskInfo)

      'AddedBy
      Dim AddedByInfo As New StringValuePropertyInfo
      ' The audit columns ADDOPER, ADDDATE, MODOPER and MODDATE follow. Only AddedBy is required,
      ' and both user columns are uppercased with a 20-character limit.
      With AddedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "USER_ID"
      End With
      SchemaInfo.Add(AddedByInfo)

      'AddedOn
      Dim AddedOnInfo As New DateValuePropertyInfo
      With AddedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "datetime"
      End With
      SchemaInfo.Add(AddedOnInfo)

      'ChangedBy
      Dim ChangedByInfo As New StringValuePropertyInfo
      With ChangedByInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "USER_ID"
      End With
      SchemaInfo.Add(ChangedByInfo)

      'ChangedOn
      Dim ChangedOnInfo As New DateValuePropertyInfo
      With ChangedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "datetime"
      End With
      SchemaInfo.Add(ChangedOnInfo)

      'ConcurrencyId
      Dim ConcurrencyIdInfo As New LongValuePropertyInfo
      ' The declared range runs from 0 to 999999999999 (twelve nines), which fits within Long.
      With ConcurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "CONCURRENCY_ID"
      End With
      SchemaInfo.Add(ConcurrencyIdInfo)

      'FixedGLAcctLengthFlag
      Dim FixedGLAcctLengthFlagInfo As New BooleanValuePropertyInfo
      ' Defaults to True, the opposite of the ValidateGLSegmentFlag default, and maps to the
      ' column GL_FIXED_ACCOUNT_LENGTH.
      With FixedGLAcctLengthFlagInfo
        .Name = "FixedGLAcctLengthFlag"
        .ColumnName = "GL_FIXED_ACCOUNT_LENGTH"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Fixed GL Account Length"
        .Description = "This value property allows for the setting of the Fixed GL Account Length flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .TypeRef = "numeric"
      End With
      SchemaInfo.Add(FixedGLAcctLengthFlagInfo)

      'AccountingMethodCode
      Dim AccountingMethodCodeInfo As New CodePropertyInfo
      ' Each code property stores a code in its column and names the code set it belongs to
      ' through Subsystem and Type parameters. Here the set is APP with ACCOUNTING_METHOD, and a
      ' value is required.
      With AccountingMethodCodeInfo
        .Name = "AccountingMethodCode"
        .ColumnName = "ACCOUNTING_METHOD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Accounting Method"
        .Description = "This code property displays the Accounting Method code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
        .Parameters.Add(New CodeParameter("Type", "ACCOUNTING_METHOD", False))
      End With
      SchemaInfo.Add(AccountingMethodCodeInfo)

      'TaxCalcLevelCode
      Dim TaxCalcLevelCodeInfo As New CodePropertyInfo
      ' Uses the ORD subsystem and, unlike the accounting method, is not marked required.
      With TaxCalcLevelCodeInfo
        .Name = "TaxCalcLevelCode"
        .ColumnName = "TAX_CALC_LEVEL_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Tax Calc Level"
        .Description = "This code property displays the Tax Calc Level code."
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New CodeParameter("Type", "TAX_CALC_LEVEL", False))
      End With
      SchemaInfo.Add(TaxCalcLevelCodeInfo)

      'DefaultCreditTerms
      Dim DefaultCreditTermsInfo As New CodePropertyInfo
      ' Credit terms come from the CUS subsystem's CREDIT_TERMS codes and are required.
      With DefaultCreditTermsInfo
        .Name = "DefaultCreditTerms"
        .ColumnName = "DEFAULT_CREDIT_TERMS"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Default Credit Terms"
        .Description = "This code property displays the Default Credit Terms."
        .IsRequired = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New CodeParameter("Type", "CREDIT_TERMS", False))
      End With
      SchemaInfo.Add(DefaultCreditTermsInfo)

      'AckInvoiceMethodCode
      Dim AckInvoiceMethodCodeInfo As New CodePropertyInfo
      ' Required, and drawn from the ORD subsystem's ACK_INVOICE_METHOD codes.
      With AckInvoiceMethodCodeInfo
        .Name = "AckInvoiceMethodCode"
        .ColumnName = "ACK_INVOICE_METHOD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Ack Delivery Method"
        .Description = "This code property displays the Ack Invoice Method Code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New CodeParameter("Type", "ACK_INVOICE_METHOD", False))
      End With
      SchemaInfo.Add(AckInvoiceMethodCodeInfo)

      'PackingSlipMethodCode
      Dim PackingSlipMethodCodeInfo As New CodePropertyInfo
      ' Optional, and drawn from the ORD subsystem's PACKING_SLIP_METHOD codes.
      With PackingSlipMethodCodeInfo
        .Name = "PackingSlipMethodCode"
        .ColumnName = "PACKING_SLIP_METHOD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Packing Slip Method"
        .Description = "This code property displays the Packing Slip Method code."
        .AccessModifier = AccessModifiers.PrivateOrProtected
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New CodeParameter("Type", "PACKING_SLIP_METHOD", False))
      End With
      SchemaInfo.Add(PackingSlipMethodCodeInfo)

      'CurrencyCode
      Dim CurrencyCodeInfo As New CodePropertyInfo
      ' CurrencyCode and DefaultCountryCode use their own code types and pass no Subsystem or Type
      ' parameters, unlike the AppCode properties above; both are required.
      With CurrencyCodeInfo
        .Name = "CurrencyCode"
        .ColumnName = "CURRENCY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CurrencyCode)
        .Caption = "Currency"
        .Description = "This code property displays the Currency code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(CurrencyCodeInfo)

      'DefaultCountryCode
      Dim DefaultCountryCodeInfo As New CodePropertyInfo
      With DefaultCountryCodeInfo
        .Name = "DefaultCountryCode"
        .ColumnName = "DEFAULT_COUNTRY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CountryCode)
        .Caption = "Country"
        .Description = "This code property displays the Default Country code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(DefaultCountryCodeInfo)

      'OrganizationUnits
      Dim OrganizationUnitsInfo As New ListPropertyInfo
      ' Composition child list. A single RelationshipPair joins this OrganizationId to the child's
      ' OrganizationId, and the UpdateIfReadOnly and UpdateOnFill flags are combined with Or so
      ' that both apply. The GL and customer lists that follow repeat this same pattern.
      With OrganizationUnitsInfo
        .Name = "OrganizationUnits"
        .Type = GetType(IApplicationOrganizationUnits)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the organization units."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IApplicationOrganizationUnits)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(OrganizationUnitsInfo)

      'GLAccountMasters
      Dim GLAccountMastersInfo As New ListPropertyInfo
      With GLAccountMastersInfo
        .Name = "GLAccountMasters"
        .Type = GetType(IGLAccountMasters)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the GL account masters."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IGLAccountMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(GLAccountMastersInfo)

      'GLAccountStructures
      Dim GLAccountStructuresInfo As New ListPropertyInfo
      With GLAccountStructuresInfo
        .Name = "GLAccountStructures"
        .Type = GetType(IGLAccountStructures)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the GL account structures."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IGLAccountStructures)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(GLAccountStructuresInfo)

      'GLCompanies
      Dim GLCompaniesInfo As New ListPropertyInfo
      With GLCompaniesInfo
        .Name = "GLCompanies"
        .Type = GetType(IGLCompanies)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the GL companies."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IGLCompanies)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(GLCompaniesInfo)

      'CustomerBasisHistories
      Dim CustomerBasisHistoriesInfo As New ListPropertyInfo
      With CustomerBasisHistoriesInfo
        .Name = "CustomerBasisHistories"
        .Type = GetType(ICustomerBasisHistories)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the customer histories."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(ICustomerBasisHistories)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(CustomerBasisHistoriesInfo)

      'CustomerCEs
      Dim CustomerCEsInfo As New ListPropertyInfo
      With CustomerCEsInfo
        .Name = "CustomerCEs"
        .Type = GetType(ICustomerCEs)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the customer CEs."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(ICustomerCEs)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(CustomerCEsInfo)

      'CustomerCertifications
      Dim CustomerCertificationsInfo As New ListPropertyInfo
      With CustomerCertificationsInfo
        .Name = "CustomerCertifications"
        .Type = GetType(ICustomerCertifications)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the customer's certifications."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(ICustomerCertifications)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(CustomerCertificationsInfo)

      'GLIntercompanyAccounts
      Dim GLIntercompanyAccountsInfo As New ListPropertyInfo
      ' Unlike the lists above, intercompany accounts are an Association with
      ' ValuePropogationFlags.None, so neither propagation flag is set on this link.
      With GLIntercompanyAccountsInfo
        .Name = "GLIntercompanyAccounts"
        .Type = GetType(IGLIntercompanyAccounts)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "GL Intercompany Accounts"
        .Description = "This list property displays the GL intercompany accounts."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IGLIntercompanyAccounts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.Association
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(GLIntercompanyAccountsInfo)

      'Get the default Country based on the DefaultCountryCode
      Dim DefaultCountryInfoInfo As New ListPropertyInfo
      ' Joins DefaultCountryCode to the country's CountryCode rather than using OrganizationId. It
      ' uses the same propagation flags as the composition lists, but as an Association.
      With DefaultCountryInfoInfo
        .Name = "DefaultCountryInfo"
        .Type = GetType(IApplicationCountries)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Default Country Info"
        .Description = "This list property displays the default country information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IApplicationCountries)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("DefaultCountryCode", "CountryCode", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Association
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(DefaultCountryInfoInfo)

      'UserOrganization
      Dim UserOrganizationInfo As New ListPropertyInfo
      ' Type is the single-member interface while TargetCollectionInterface is the collection
      ' interface, and MaxOccurs is 1 here, where every other list in this schema uses 0.
      With UserOrganizationInfo
        .Name = "UserOrganization"
        .Type = GetType(IPersonaSecurityOrganizationMember)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "User Organization"
        .Description = "This list property displays the user organization."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityOrganizationMembers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateIfReadOnly Or ValuePropogationFlags.UpdateOnFill))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(UserOrganizationInfo)

      'GLAccountRegularExpression
      Dim GLAccountRegularExpressionInfo As New StringValuePropertyInfo
      ' No ColumnName is set, unlike every other value property in this schema, so this schema
      ' gives the property no column mapping.
      With GLAccountRegularExpressionInfo
        .Name = "GLAccountRegularExpression"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Regular Expression for GL Account"
        .Description = "This transient property displays the regular expression for GL accounts."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PrivateOrProtected
      End With
      SchemaInfo.Add(GLAccountRegularExpressionInfo)

      ' Registered only after every property has been added, so the schema is complete when it
      ' appears in Schemas.
      Schemas.Add(SchemaInfo)
    End Sub

    ''' <summary>
    ''' Shared so that binding code can get item property descriptors without an instance. It
    ''' resolves the concrete item type, prefers a public static PropertyDescriptors method on it,
    ''' and otherwise falls back to TypeDescriptor.GetProperties for that type.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim InstanceType As System.Type
      Dim ReflectedMethod As MethodInfo
      InstanceType = [Global].App.GetAPITypeForInterface(GetType(IApplicationOrganization))
      ' FlattenHierarchy lets GetMethod also find a public static method declared on a base class
      ' of the item type.
      ReflectedMethod = InstanceType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
      ' When no such method exists, the standard component-model descriptors of the item type are
      ' returned instead.
      If ReflectedMethod Is Nothing Then
        Return TypeDescriptor.GetProperties(InstanceType)
      Else
        ' Invoked with no target and no arguments, which fits only a shared parameterless method;
        ' the result is cast to PropertyDescriptorCollection.
        Return DirectCast(ReflectedMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
  End Class
End Namespace
