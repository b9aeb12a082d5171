' Describes a certification collection: the database table it maps to, its columns and key, its
' code lookups, its child requirements and its non-stored helper values. InitializeClass names the
' list and item interfaces and gets their concrete types from App. InitializeSchema builds one
' Schema of property descriptions and registers it last. The typed members (Item, Add, AddNew,
' CreateNew, Remove, Fill) narrow base-collection results to ICertification, and the Fill overload
' turns a three-part key into filter entries before loading. PropertyDescriptors reports the item
' type's properties by reflection for designers and data binding.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo

Namespace CertificationInfo
''' <summary>
''' Marked serializable and bindable. ListBindable(True) lets designers and binding code use the
''' collection itself as a list data source, with each element a certification.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("A collection of Certification objects.")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class Certifications
  Inherits BusinessObjectCollection
  Implements ICertifications

  ''' <summary>
  ''' Constructors can't be inherited in VB, so each base constructor this collection needs is
  ''' declared again here and passes its arguments straight through.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Forwards the organization and org unit identifiers to the base unchanged. Nothing here checks
  ''' them against the eight-character limits the schema puts on those key columns.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.new(OrgId, OrgUnitId)
    
  End Sub

  ''' <summary>
  ''' Creates the collection under a given name and parent object. InitializeClass keeps a non-empty
  ''' name and only fills in "Certifications" when the name is empty.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor. The .NET runtime calls this exact signature when it rebuilds an
  ''' ISerializable type from a stream, so it must stay even if nothing else calls it.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)

  End Sub

  ''' <summary>
  ''' Sets the identity the base collection works with: a default name, the namespace enum, and the
  ''' interface and concrete types for the list and its items. The concrete types come from App's
  ''' interface-to-type mapping and are not written here as literal classes.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' A name passed to a constructor wins. Only an empty name is replaced, so a collection created
    ' with a name such as "Pending" keeps it.
    If Name.Length = 0 Then
      Name = "Certifications"
    End If
    CALNENIXNamespace = Enumerations.NamespaceEnum.CertificationInfo
    ' _ListInterface must be set before InitializeSchema runs, because the schema takes its Name
    ' from _ListInterface.FullName.
    _ListInterface = GetType(ICertifications)
    ' Looks up the concrete list type for ICertifications at run time. Item creation and
    ' PropertyDescriptors use the same lookup for ICertification, so both depend on App having a
    ' mapping for these interfaces.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(ICertification)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

  ''' <summary>
  ''' Typed indexer. Rather than throwing, it returns Nothing for an out-of-range index: with three
  ''' items, indexes 0 to 2 return elements, while -1 or 3 return Nothing. Callers must therefore
  ''' check for Nothing.
  ''' </summary>
  Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICertification Implements ICertifications.Item
    Get
      ' "And" evaluates both comparisons. Neither one has side effects, so the result is just the
      ' logical range check against Items.Count.
      If (nIndex >= 0) And (nIndex < Items.Count) Then
        ' CType to ICertification throws InvalidCastException if the stored element doesn't
        ' implement that interface. Elements created through the mapped _ItemType are expected to
        ' implement it.
        Return CType(MyBase.Item(nIndex), ICertification)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Loads certifications by the three key values, in key order: OrganizationId (position 1),
  ''' OrganizationUnitId (2) and CertificationCode (3). Each value is added under its schema
  ''' property name, not its column name.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, _
                                        ByVal OrganizationUnitId As String, _
                                        ByVal CertificationCode As String) Implements ICertifications.Fill
    
    ' Resets the filter first, so that the three entries below are the only criteria this overload
    ' adds, whatever an earlier Fill or caller left in it.
    Filter.Reset()
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Filter.Add("CertificationCode", CertificationCode)
    ' Calls the parameterless base Fill, which runs with the filter that was just built. Because
    ' of the reset, calling this overload twice with different codes does not combine the two sets
    ' of criteria.
    Fill()

  End Sub

  ''' <summary>
  ''' Adds an existing certification and returns Count - 1, which is the new element's index when
  ''' the base Add appends it at the end. For example, a collection of 3 items returns 3 and then
  ''' holds 4.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As ICertification) As Integer Implements ICertifications.Add
    MyBase.Add(Item)
    Return (Me.Count - 1)
  End Function
    
  ''' <summary>
  ''' Delegates creation and insertion to the base AddNew and narrows the result to ICertification.
  ''' Unlike CreateNew, this method sets no flag on the object itself.
  ''' </summary>
  Public Overloads Function AddNew() As ICertification Implements ICertifications.AddNew
    Return CType(MyBase.AddNew(), ICertification)
  End Function

  ''' <summary>
  ''' Builds a certification through the base factory without this method adding it to the list. It
  ''' marks the object as new, so it can be told apart from rows that were loaded.
  ''' </summary>
  Public Function CreateNew() As ICertification Implements ICertifications.CreateNew
    Dim o As IBusinessObject
    o = MyBase.BaseCreateNew()
    ' IsNewObjectFlag is set on the IBusinessObject reference before the cast. The flag belongs to
    ' the object, so the caller gets it already marked as new.
    o.IsNewObjectFlag = True
    Return CType(o, ICertification)
  End Function

  ''' <summary>
  ''' Typed wrapper that passes the certification to the base Remove. Only objects typed as
  ''' ICertification can be passed here.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As ICertification) Implements ICertifications.Remove
    MyBase.Remove(Item)
  End Sub

  ''' <summary>
  ''' Builds the metadata for the CRT_CERTIFICATION table. Each block creates a typed property info
  ''' and sets its name, column, .NET type, caption, limits and database type reference, then adds
  ''' it to the schema. Properties with a ColumnName map to table columns. The final six have none
  ''' and describe values that are not stored.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim s As ISchema

    s = New Schema
    ' The schema is keyed by the list interface's full name, so InitializeClass must have set
    ' _ListInterface before this method runs.
    s.Name = _ListInterface.FullName
    s.ItemCaption = "Certification "
    s.TableName = "CRT_CERTIFICATION"
    ' Maps to a table, not another kind of database object. All column names below refer to
    ' columns of CRT_CERTIFICATION.
    s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    Dim OrganizationIdPropertyInfo As StringValuePropertyInfo
    OrganizationIdPropertyInfo = New StringValuePropertyInfo
    With OrganizationIdPropertyInfo
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      ' KeyPosition gives this column's place in the composite key. Organization is 1, org unit is
      ' 2 and CertificationCode is 3, even though CertificationCode is declared much later in this
      ' method.
      .KeyPosition = 1
      ' The limit of 8 matches the unit key below. Both first key parts are required strings of at
      ' most 8 characters, stored as varchar.
      .MaxLength = 8
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "varchar"
    End With
    s.Add(OrganizationIdPropertyInfo)

    Dim OrganizationUnitIdPropertyInfo As StringValuePropertyInfo
    OrganizationUnitIdPropertyInfo = New StringValuePropertyInfo
    With OrganizationUnitIdPropertyInfo
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Org Unit"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .MaxLength = 8
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "varchar"
    End With
    s.Add(OrganizationUnitIdPropertyInfo)

    Dim DescriptionPropertyInfo As StringValuePropertyInfo
    DescriptionPropertyInfo = New StringValuePropertyInfo
    With DescriptionPropertyInfo
      .Name = "Description"
      .ColumnName = "DESCRIPTION"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Description"
      .Description = "This value property displays the description."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 50
      .AccessModifier = Enumerations.AccessModifiers.Protected
      ' TypeRef here names a domain type (MEDIUM_DESCRIPTION) rather than a plain SQL type. The
      ' 50-character MaxLength is set explicitly alongside it.
      .TypeRef = "MEDIUM_DESCRIPTION"
      ' Description is one of the fields offered for advanced search. The others in this schema
      ' are CertificationCode, CertificationTypeCode, CategoryCode and Credential.
      .IsAvailableforAdvancedSearch = True
    End With
    s.Add(DescriptionPropertyInfo)

    Dim EffectiveDatePropertyInfo As DateValuePropertyInfo
    EffectiveDatePropertyInfo = New DateValuePropertyInfo
    With EffectiveDatePropertyInfo
      .Name = "EffectiveDate"
      .ColumnName = "EFFECTIVE_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Effective Begin Date"
      .Description = "This value property displays the effective begin date."
      .IsValueType = True
      .IsRequired = True
      ' The default date is read from App.ServerDateTime once, when this line runs, and .Date
      ' drops the time. The schema therefore stores a fixed midnight value from the day it was
      ' built, not a clock reading taken when each record is created.
      .DefaultValue = App.ServerDateTime.Date
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "datetime"
      
    End With
    s.Add(EffectiveDatePropertyInfo)
    
    Dim MinimumGpaPropertyInfo As DecimalValuePropertyInfo
    MinimumGpaPropertyInfo = New DecimalValuePropertyInfo
    With MinimumGpaPropertyInfo
      .Name = "MinimumGpa"
      .ColumnName = "MINIMUM_GPA"
      .Type = GetType(System.Decimal)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Minimum GPA"
      .Description = "This value property displays the minimum GPA necessary."
      .IsValueType = True
      ' Read-only on both insert and update, so through this schema MinimumGpa keeps its default
      ' of 0. The 0 to 9999999.999 range still describes which values the column accepts.
      .IsReadOnly.OnInsert = True
      .IsReadOnly.OnUpdate = True
      .DefaultValue = 0
      ' CDec makes the bounds Decimal to match the property's System.Decimal type. A Double
      ' literal would not convert implicitly under Option Strict.
      .MinValue = CDec(0)
      .MaxValue = CDec(9999999.999)
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "numeric"
      
    End With
    s.Add(MinimumGpaPropertyInfo)
    
    Dim AddedByPropertyInfo As StringValuePropertyInfo
    AddedByPropertyInfo = New StringValuePropertyInfo
    With AddedByPropertyInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      ' Unlike ChangedBy, AddedBy is required. It is forced to upper case and limited to 20
      ' characters, using the USER_ID domain type.
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "USER_ID"
      
    End With
    s.Add(AddedByPropertyInfo)

    Dim AddedOnPropertyInfo As DateValuePropertyInfo
    AddedOnPropertyInfo = New DateValuePropertyInfo
    With AddedOnPropertyInfo
      .Name = "AddedOn"
      ' The audit columns use different names from their properties: AddedBy maps to ADDOPER,
      ' AddedOn to ADDDATE, ChangedBy to MODOPER and ChangedOn to MODDATE. Match on ColumnName,
      ' not Name, when reading the table directly.
      .ColumnName = "ADDDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "datetime"
      
    End With
    s.Add(AddedOnPropertyInfo)

    Dim ChangedByPropertyInfo As StringValuePropertyInfo
    ChangedByPropertyInfo = New StringValuePropertyInfo
    With ChangedByPropertyInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      ' ChangedBy has the same limit and upper-case rule as AddedBy but is not marked required, so
      ' a record can exist with no modifier.
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "USER_ID"
      
    End With
    s.Add(ChangedByPropertyInfo)

    Dim ChangedOnPropertyInfo As DateValuePropertyInfo
    ChangedOnPropertyInfo = New DateValuePropertyInfo
    With ChangedOnPropertyInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "datetime"
      
    End With
    s.Add(ChangedOnPropertyInfo)

    Dim ConcurrencyIdPropertyInfo As LongValuePropertyInfo
    ConcurrencyIdPropertyInfo = New LongValuePropertyInfo
    With ConcurrencyIdPropertyInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .MinValue = CLng(0)
      ' The range 0 to 999999999999 is beyond Int32, which is why the property is
      ' LongValuePropertyInfo typed as Int64. CLng keeps the bound a Long.
      .MaxValue = CLng(999999999999)
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "CONCURRENCY_ID"
      
    End With
    s.Add(ConcurrencyIdPropertyInfo)

    Dim CompletionOptionMonthsPropertyInfo As IntegerValuePropertyInfo
    CompletionOptionMonthsPropertyInfo = New IntegerValuePropertyInfo
    With CompletionOptionMonthsPropertyInfo
      .Name = "CompletionOptionMonths"
      .ColumnName = "COMPLETION_OPTION_MONTHS"
      .Type = GetType(System.Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Length in Months"
      .Description = "This value property displays the length, in months, you have for completion of the certification."
      .IsValueType = True
      .MinValue = CInt(0)
      ' CompletionOptionMonths and GraceMonths both allow 0 to 99999999. ExpirationOptionMonths
      ' below sets no MinValue or MaxValue in this schema.
      .MaxValue = CInt(99999999)
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "int"
      
    End With
    s.Add(CompletionOptionMonthsPropertyInfo)

    Dim ExpirationOptionMonthsPropertyInfo As IntegerValuePropertyInfo
    ExpirationOptionMonthsPropertyInfo = New IntegerValuePropertyInfo
    With ExpirationOptionMonthsPropertyInfo
      .Name = "ExpirationOptionMonths"
      .ColumnName = "EXPIRATION_OPTION_MONTHS"
      .Type = GetType(System.Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      ' Shares the caption "Length in Months" with CompletionOptionMonths, so a form showing both
      ' needs another way to tell them apart.
      .Caption = "Length in Months"
      .Description = "This value property displays the length, in months, before the certification expires."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "int"
      
    End With
    s.Add(ExpirationOptionMonthsPropertyInfo)

    Dim ExpirationCutOffMonthDayPropertyInfo As StringValuePropertyInfo 
    ExpirationCutOffMonthDayPropertyInfo = New StringValuePropertyInfo
    With ExpirationCutOffMonthDayPropertyInfo
      .Name = "ExpirationCutOffMonthDay"
      .ColumnName = "EXPIRATION_CUTOFF_MONTH_DAY"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Cutoff Month/Day"
      .Description = "This value property displays the day of the month the certification will expire."
      .IsValueType = True
      ' Stored as a varchar of up to 24 characters, not as a date. The schema sets no format for
      ' the month and day text.
      .MaxLength = 24
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "varchar"
      
    End With
    s.Add(ExpirationCutOffMonthDayPropertyInfo)

    Dim ExpirationOptionDatePropertyInfo As DateValuePropertyInfo
    ExpirationOptionDatePropertyInfo = New DateValuePropertyInfo
    With ExpirationOptionDatePropertyInfo
      .Name = "ExpirationOptionDate"
      .ColumnName = "EXPIRATION_OPTION_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Expiration Date"
      .Description = "This value property displays the options for how a certification will expire. For example, on even years, a specific date, etc."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "datetime"
      
    End With
    s.Add(ExpirationOptionDatePropertyInfo)

    Dim CreateRecertProgramFlagPropertyInfo As BooleanValuePropertyInfo
    CreateRecertProgramFlagPropertyInfo = New BooleanValuePropertyInfo
    With CreateRecertProgramFlagPropertyInfo
      .Name = "CreateRecertProgramFlag"
      .ColumnName = "CREATE_RECERT_PROGRAM_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Automatically Create Recertification Program"
      .Description = "This value property allows you to automatically create a recertification program."
      .IsValueType = True
      ' All the YES_NO flags are Boolean properties that default to False. This one, and the flags
      ' below, start off unless a caller sets them.
      .DefaultValue = False 
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "YES_NO"
     
    End With
    s.Add(CreateRecertProgramFlagPropertyInfo)

    Dim MarkCompletionManuallyFlagPropertyInfo As BooleanValuePropertyInfo
    MarkCompletionManuallyFlagPropertyInfo = New BooleanValuePropertyInfo
    With MarkCompletionManuallyFlagPropertyInfo
      .Name = "MarkCompletionManuallyFlag"
      .ColumnName = "MARK_COMPLETION_MANUALLY_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Mark Completion Manually"
      .Description = "This value property allows for the setting of the Mark Completion Manually flag."
      .IsValueType = True
      .DefaultValue = False 
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "YES_NO"
     
    End With
    s.Add(MarkCompletionManuallyFlagPropertyInfo)

    Dim ProductRequiredFlagPropertyInfo As BooleanValuePropertyInfo
    ProductRequiredFlagPropertyInfo = New BooleanValuePropertyInfo
    With ProductRequiredFlagPropertyInfo
      .Name = "ProductRequiredFlag"
      .ColumnName = "PRODUCT_REQUIRED_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Require Purchase of Certification Product"
      .Description = "This value property allows for the setting of the Require Purchase of Certification Product flag."
      .IsValueType = True
      .DefaultValue = False 
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "YES_NO"
      
    End With
    s.Add(ProductRequiredFlagPropertyInfo)

    Dim ApplicationProcessFlagPropertyInfo As BooleanValuePropertyInfo
    ApplicationProcessFlagPropertyInfo = New BooleanValuePropertyInfo
    With ApplicationProcessFlagPropertyInfo
      .Name = "ApplicationProcessFlag"
      .ColumnName = "APPLICATION_PROCESS_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Separate Application and Registration Dates"
      .Description = "This value property allows for the setting of the Separate Application and Registration Dates flag."
      .IsValueType = True
      .DefaultValue = False 
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "YES_NO"
      
    End With
    s.Add(ApplicationProcessFlagPropertyInfo)

    Dim RequiredParentProductPropertyInfo As StringValuePropertyInfo
    RequiredParentProductPropertyInfo = New StringValuePropertyInfo
    With RequiredParentProductPropertyInfo
      .Name = "RequiredParentProduct"
      .ColumnName = "REQUIRED_PARENT_PRODUCT"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Required Parent Product"
      .Description = "This value property displays the required parent product."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      ' Both product code fields use the PRODUCT_CODE domain type and set no MaxLength here, so no
      ' length limit is stated for them in this schema.
      .TypeRef = "PRODUCT_CODE"
          
    End With
    s.Add(RequiredParentProductPropertyInfo)

    Dim RequiredProductCodePropertyInfo As StringValuePropertyInfo
    RequiredProductCodePropertyInfo = New StringValuePropertyInfo
    With RequiredProductCodePropertyInfo
      .Name = "RequiredProductCode"
      .ColumnName = "REQUIRED_PRODUCT_CODE"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Required Product"
      .Description = "This value property displays the required product code."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "PRODUCT_CODE"
          
    End With
    s.Add(RequiredProductCodePropertyInfo)

    Dim GraceMonthsPropertyInfo As IntegerValuePropertyInfo
    GraceMonthsPropertyInfo = New IntegerValuePropertyInfo
    With GraceMonthsPropertyInfo
      .Name = "GraceMonths"
      .ColumnName = "GRACE_MONTHS"
      .Type = GetType(System.Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Grace Months"
      .Description = "This value property displays the number of grace months."
      .IsValueType = True
      .MinValue = CInt(0)
      .MaxValue = CInt(99999999)
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "int"
      
    End With
    s.Add(GraceMonthsPropertyInfo)

    Dim EnrollmentExpirationDatePropertyInfo As DateValuePropertyInfo
    EnrollmentExpirationDatePropertyInfo = New DateValuePropertyInfo
    With EnrollmentExpirationDatePropertyInfo
      .Name = "EnrollmentExpirationDate"
      .ColumnName = "ENROLLMENT_EXPIRATION_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Expiration Date"
      .Description = "This value property displays the enrollment expiration date."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "datetime"
      
    End With
    s.Add(EnrollmentExpirationDatePropertyInfo)

    Dim UpdateCredentialsFlagPropertyInfo As BooleanValuePropertyInfo
    UpdateCredentialsFlagPropertyInfo = New BooleanValuePropertyInfo
    With UpdateCredentialsFlagPropertyInfo
      .Name = "UpdateCredentialsFlag"
      .ColumnName = "UPDATE_CREDENTIALS_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Update Credentials on Completion"
      .Description = "This value property allows for the setting of the Update Credentials on Completion flag."
      .IsValueType = True
      ' Unique is set to False explicitly for this flag only. No other property in this schema
      ' sets Unique.
      .Unique = False
      .DefaultValue = False 
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "YES_NO"
      
    End With
    s.Add(UpdateCredentialsFlagPropertyInfo)

    Dim CertificationCodePropertyInfo As StringValuePropertyInfo
    CertificationCodePropertyInfo = New StringValuePropertyInfo
    With CertificationCodePropertyInfo
      .Name = "CertificationCode"
      .ColumnName = "CERTIFICATION_CODE"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Certification"
      .Description = "This value property displays the certification code."
      .IsValueType = True
      .IsRequired = True
      ' Read-only on update and third in the key, so a certification's code can be set when the
      ' record is inserted but not changed afterwards. It is forced to upper case, up to 24
      ' characters, using the CODE_CODE domain type.
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 3
      .MaxLength = 24
      ' Because of upper-case capitalization, values like "cpr1" and "CPR1" are meant to become
      ' the same key. Keep this in mind when passing CertificationCode to Fill.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "CODE_CODE"
      .IsAvailableforAdvancedSearch = True
    End With
    s.Add(CertificationCodePropertyInfo)

    Dim AllowWebRegistrationFlagPropertyInfo As BooleanValuePropertyInfo
    AllowWebRegistrationFlagPropertyInfo = New BooleanValuePropertyInfo
    With AllowWebRegistrationFlagPropertyInfo
      .Name = "AllowWebRegistrationFlag"
      .ColumnName = "ALLOW_WEB_REGISTRATION_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Display Register Button"
      .Description = "This value property allows for the setting of the Allow Web Registration flag."
      .IsValueType = True
      .DefaultValue = False 
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "YES_NO"
      
    End With
    s.Add(AllowWebRegistrationFlagPropertyInfo)

    Dim MembersOnlyFlagPropertyInfo As BooleanValuePropertyInfo
    MembersOnlyFlagPropertyInfo = New BooleanValuePropertyInfo
    With MembersOnlyFlagPropertyInfo
      .Name = "MembersOnlyFlag"
      .ColumnName = "MEMBERS_ONLY_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Require Member Only Registrations"
      .Description = "This value property allows for the setting of the Members Only flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "YES_NO"
     
    End With
    s.Add(MembersOnlyFlagPropertyInfo)

    Dim WebStartDatePropertyInfo As DateValuePropertyInfo
    WebStartDatePropertyInfo = New DateValuePropertyInfo
    With WebStartDatePropertyInfo
      .Name = "WebStartDate"
      .ColumnName = "WEB_START_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Web Start Date"
      .Description = "This value property displays the Web start date."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "datetime"
      
    End With
    s.Add(WebStartDatePropertyInfo)

    Dim WebEndDatePropertyInfo As DateValuePropertyInfo
    WebEndDatePropertyInfo = New DateValuePropertyInfo
    With WebEndDatePropertyInfo
      .Name = "WebEndDate"
      .ColumnName = "WEB_END_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Web End Date"
      .Description = "This value property displays the Web end date."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "datetime"
      
    End With
    s.Add(WebEndDatePropertyInfo)

    Dim SmallImageFilePropertyInfo As StringValuePropertyInfo
    SmallImageFilePropertyInfo = New StringValuePropertyInfo
    With SmallImageFilePropertyInfo
      .Name = "SmallImageFile"
      .ColumnName = "SMALL_IMAGE_FILE"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Small Image"
      .Description = "This value property displays the file in which the small image is contained."
      .IsValueType = True
      .MaxLength = 40
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "FILE_NAME"
      
    End With
    s.Add(SmallImageFilePropertyInfo)

    Dim LargeImageFilePropertyInfo As StringValuePropertyInfo
    LargeImageFilePropertyInfo = New StringValuePropertyInfo
    With LargeImageFilePropertyInfo
      .Name = "LargeImageFile"
      .ColumnName = "LARGE_IMAGE_FILE"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Large Image"
      .Description = "This value property displays the file in which the large image is contained."
      .IsValueType = True
      .MaxLength = 40
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "FILE_NAME"
      
    End With
    s.Add(LargeImageFilePropertyInfo)

    Dim WebTextPropertyInfo As StringValuePropertyInfo
    WebTextPropertyInfo = New StringValuePropertyInfo
    With WebTextPropertyInfo
      .Name = "WebText"
      .ColumnName = "WEB_TEXT"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Web Text"
      .Description = "This value property displays the Web text."
      .IsValueType = True
      ' WebText allows 4000 characters, by far the largest MaxLength in this schema, and is stored
      ' as varchar.
      .MaxLength = 4000
      .AccessModifier = Enumerations.AccessModifiers.Protected
      .TypeRef = "varchar"
      
    End With
    s.Add(WebTextPropertyInfo)

    Dim CertificationTypeCodePropertyInfo As CodePropertyInfo
    CertificationTypeCodePropertyInfo = New CodePropertyInfo
    With CertificationTypeCodePropertyInfo
      .Name = "CertificationTypeCode"
      .ColumnName = "CERTIFICATION_TYPE_CODE"
      .IsValueType = True
      ' Code references are typed as AppCode and resolved through Parameters. Each lookup here
      ' passes a subsystem and a code type, such as CRT with CERTIFICATION_TYPE. The third
      ' CodeParameter argument is False for these fixed values.
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      .Type = GetType(AppCode)
      .Caption = "Certification Type"
      .Description = "This code property displays the Certification Type code."
      ' CertificationTypeCode and CustomerTypeCode are the only required code references. The
      ' other lookups can be left empty.
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      .Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
      .Parameters.Add(New CodeParameter("Type", "CERTIFICATION_TYPE", False))
    End With
    s.Add(CertificationTypeCodePropertyInfo)

    Dim CustomerTypeCodePropertyInfo As CodePropertyInfo
    CustomerTypeCodePropertyInfo = New CodePropertyInfo
    With CustomerTypeCodePropertyInfo
      .Name = "CustomerTypeCode"
      .ColumnName = "CUSTOMER_TYPE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      .Type = GetType(AppCode)
      .Caption = "Customer Type"
      .Description = "This code property displays the Customer Type code."
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      ' CustomerTypeCode looks up codes in the CUS subsystem, while the certification-specific
      ' lookups use CRT.
      .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
      .Parameters.Add(New CodeParameter("Type", "CUSTOMER_TYPE", False))
    End With
    s.Add(CustomerTypeCodePropertyInfo)

    Dim CompletionOptionCodePropertyInfo As CodePropertyInfo
    CompletionOptionCodePropertyInfo = New CodePropertyInfo
    With CompletionOptionCodePropertyInfo
      .Name = "CompletionOptionCode"
      .ColumnName = "COMPLETION_OPTION_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      .Type = GetType(AppCode)
      .Caption = "Completion Option Code"
      .Description = "This code property displays the Completion Option code."
      
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      .Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
      .Parameters.Add(New CodeParameter("Type", "COMP_OPTIONS", False))
    End With
    s.Add(CompletionOptionCodePropertyInfo)

    Dim CategoryCodePropertyInfo As CodePropertyInfo
    CategoryCodePropertyInfo = New CodePropertyInfo
    With CategoryCodePropertyInfo
      .Name = "CategoryCode"
      .ColumnName = "CATEGORY_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      .Type = GetType(AppCode)
      .Caption = "Program Category"
      .Description = "This code property displays the Category code."
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      .Parameters.Add(New CodeParameter("subsystem", "CRT", False))
      ' The parameter names here are cased "subsystem" and "TYPE", unlike the "Subsystem" and
      ' "Type" used by the sibling code properties.
      .Parameters.Add(New CodeParameter("TYPE", "PROG_CATEGORY", False))
    End With
    s.Add(CategoryCodePropertyInfo)

    Dim ExpirationOptionCodePropertyInfo As CodePropertyInfo
    ExpirationOptionCodePropertyInfo = New CodePropertyInfo
    With ExpirationOptionCodePropertyInfo
      .Name = "ExpirationOptionCode"
      .ColumnName = "EXPIRATION_OPTION_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      .Type = GetType(AppCode)
      .Caption = "Expiration Option"
      .Description = "This code property displays the Expiration Option code."
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      .Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
      .Parameters.Add(New CodeParameter("Type", "EXPR_OPTIONS", False))
    End With
    s.Add(ExpirationOptionCodePropertyInfo)

    Dim RecertificationProgramPropertyInfo As CodePropertyInfo
    RecertificationProgramPropertyInfo = New CodePropertyInfo
    With RecertificationProgramPropertyInfo
      .Name = "RecertificationProgram"
      .ColumnName = "RECERTIFICATION_PROGRAM"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      ' Unlike the other code references, this one is typed as Recertification, not AppCode. Its
      ' single parameter has True as the third argument, linking CERTIFICATION_CODE to the
      ' same-named field instead of giving a fixed subsystem or type.
      .Type = GetType(Recertification)
      .Caption = "Recertification Program"
      .Description = "This code property displays the Recertification Program."
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      .Parameters.Add(New CodeParameter("CERTIFICATION_CODE","CERTIFICATION_CODE",True))
      
    End With
    s.Add(RecertificationProgramPropertyInfo)

    Dim ReplacesCredentialsCodePropertyInfo As CodePropertyInfo
    ReplacesCredentialsCodePropertyInfo = New CodePropertyInfo
    With ReplacesCredentialsCodePropertyInfo
      ' The property name is plural (ReplacesCredentials) while its column is singular
      ' (REPLACES_CREDENTIAL). It uses the same CUS/CREDENTIALS lookup as Credential below, so
      ' both choose from one code list.
      .Name = "ReplacesCredentials"
      .ColumnName = "REPLACES_CREDENTIAL"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      .Type = GetType(AppCode)
      .Caption = "Replaces this Credential"
      .Description = "This code property displays the Replaces Credentials code."
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      .Parameters.Add(New CodeParameter("SubSystem", "CUS", False))
      .Parameters.Add(New CodeParameter("Type", "CREDENTIALS", False))
    End With
    s.Add(ReplacesCredentialsCodePropertyInfo)

    Dim CredentialCodePropertyInfo As CodePropertyInfo
    CredentialCodePropertyInfo = New CodePropertyInfo
    With CredentialCodePropertyInfo
      .Name = "Credential"
      .ColumnName = "CREDENTIAL"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      .Type = GetType(AppCode)
      .Caption = "Credentials"
      .Description = "This code property displays the Credential code."
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
      .Parameters.Add(New CodeParameter("Type", "CREDENTIALS", False))
    End With
    s.Add(CredentialCodePropertyInfo)

    Dim ExpirationDateMaskPropertyInfo As CodePropertyInfo
    ExpirationDateMaskPropertyInfo = New CodePropertyInfo
    With ExpirationDateMaskPropertyInfo
      .Name = "ExpirationDateMask"
      .ColumnName = "EXPIRATION_DATE_MASK"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeReference 
      .Type = GetType(AppCode)
      .Caption = "Date Mask"
      .Description = "This code property displays the Expiration Date Mask."
      .AccessModifier = Enumerations.AccessModifiers.Protected
      
      .Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
      .Parameters.Add(New CodeParameter("Type", "CRT_END_MASK", False))
    End With
    s.Add(ExpirationDateMaskPropertyInfo)

    ' Describes the child requirements collection. It has no ColumnName because it is a list
    ' relationship, not a column of this table.
    Dim RequirementsListPropertyInfo As ListPropertyInfo
    RequirementsListPropertyInfo = New ListPropertyInfo
    With RequirementsListPropertyInfo
      .Name = "Requirements"
      .Type = GetType(ICertificationRequirements)
      .PropertyType = Enumerations.PropertyTypeEnum.List
      .Caption = "Requirements"
      .Description = "This list property represents one or multiple requirements to be met in order for a certification program registrant to become certified."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(ICertificationRequirements)
      ' MinOccurs and MaxOccurs are both 0, and no other bound is set in this schema.
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Each pair copies one key field from the certification to the same-named field of a
      ' requirement. The flags are combined with a bitwise Or, so the copy applies both when a
      ' requirement is created new and when one is added. A requirement created under organization
      ' O, unit U and code C therefore gets O, U and C.
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, _
                                              Enumerations.ValuePropogationFlags.OnNew Or _
                                              Enumerations.ValuePropogationFlags.OnAdd))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, _
                                              Enumerations.ValuePropogationFlags.OnNew Or _
                                              Enumerations.ValuePropogationFlags.OnAdd))
      .Relationship.Add(New RelationshipPair("CertificationCode", "CertificationCode", True, _
                                              Enumerations.ValuePropogationFlags.OnNew Or _
                                              Enumerations.ValuePropogationFlags.OnAdd))
      ' AutoDelete together with ParentChild ties requirements to their certification. The three
      ' propagated fields are the full parent key, so they are what links each child row back to
      ' the parent.
      .Relationship.AutoDelete = True
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
      .AccessModifier = Enumerations.AccessModifiers.Protected
    End With
    s.Add(RequirementsListPropertyInfo)


    ' From here on, the properties set no ColumnName and are described as transient. They hold
    ' image update, delete and path state next to the SmallImageFile and LargeImageFile columns.
    Dim IsLargeImageUpdateRequired As BooleanValuePropertyInfo
    IsLargeImageUpdateRequired = New BooleanValuePropertyInfo
    With IsLargeImageUpdateRequired
      .Name = "IsLargeImageUpdateRequired"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Large Image Update Required" 
      .Description = "This transient property displays if a large image update is required."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
    End With
    s.Add(IsLargeImageUpdateRequired)
    
    Dim IsSmallImageUpdateRequired As BooleanValuePropertyInfo
    IsSmallImageUpdateRequired = New BooleanValuePropertyInfo

    With IsSmallImageUpdateRequired
      .Name = "IsSmallImageUpdateRequired"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Small Image Update Required" 
      .Description = "This transient property displays if a small image update is required."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
    End With
    s.Add(IsSmallImageUpdateRequired)
    
    Dim IsLargeImageDeleteRequired As BooleanValuePropertyInfo
    IsLargeImageDeleteRequired = New BooleanValuePropertyInfo

    With IsLargeImageDeleteRequired
      .Name = "IsLargeImageDeleteRequired"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Is Large Image Delete Required"
      .Description = "This transient property displays if a large image delete is required."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
    End With
    s.Add(IsLargeImageDeleteRequired)

    Dim IsSmallImageDeleteRequired As BooleanValuePropertyInfo
    IsSmallImageDeleteRequired = New BooleanValuePropertyInfo

    With IsSmallImageDeleteRequired
      .Name = "IsSmallImageDeleteRequired"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "IsSmall Image Delete Required"
      .Description = "This transient property displays if a small image delet is required."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
    End With
    s.Add(IsSmallImageDeleteRequired)        
        
    ' The full path properties pair with the 40-character SmallImageFile and LargeImageFile names.
    ' These two set no MaxLength, so a full path is not held to that limit here.
    Dim SmallImageFullPath As StringValuePropertyInfo
    SmallImageFullPath = New StringValuePropertyInfo
    With SmallImageFullPath
      .Name = "SmallImageFullPath"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Small Image Full Path"
      .Description = "This transient property displays the small image's full path."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
    End With
    s.Add(SmallImageFullPath)
    
    Dim LargeImageFullPath As StringValuePropertyInfo
    LargeImageFullPath = New StringValuePropertyInfo
    With LargeImageFullPath
      .Name = "LargeImageFullPath"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueType
      .Caption = "Large Image Full Path"
      .Description = "This transient property displays the large image's full path."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Protected
    End With
    s.Add(LargeImageFullPath)  
    
    ' The schema is registered only after every property has been added, so no half-built schema
    ' is ever in Schemas.
    Schemas.Add(s)
  End Sub
    
   ''' <summary>
   ''' Returns the item type's property descriptors for binding and designers. It resolves the
   ''' concrete ICertification type through App, uses that type's own public static
   ''' PropertyDescriptors method if it has one, and otherwise falls back to
   ''' TypeDescriptor.GetProperties.
   ''' </summary>
   Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim APITypeFromInterface As Type
      Dim method As System.Reflection.MethodInfo 
      
      APITypeFromInterface = App.GetAPITypeForInterface(GetType(ICertification))
      ' FlattenHierarchy together with Static also finds a public static PropertyDescriptors
      ' declared on a base class of the item type. Reflection's GetMethod throws
      ' AmbiguousMatchException if more than one overload of that name matches.
      method = APITypeFromInterface.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        ' No such method was found, so the standard component model inspects the concrete type and
        ' returns its public properties.
        Return System.ComponentModel.TypeDescriptor.GetProperties(APITypeFromInterface)
      Else
        ' Invokes the method with Nothing as the target because it is static, and with no
        ' arguments. The result must be a PropertyDescriptorCollection, or the CType throws
        ' InvalidCastException.
        Return CType(method.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
      
  End Function  

End Class
End Namespace
