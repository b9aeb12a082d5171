' Exposes a typed, bindable, serializable collection of web segment employment employee view
' records on top of BusinessObjectCollection, where most of the real work happens in the base
' class. InitializeClass names the list and resolves the concrete list and item types from their
' interfaces through App.GetAPITypeForInterface. InitializeSchema then describes every column of
' the database view and registers that description in Schemas; it reads _ListInterface, so it
' relies on InitializeClass having run first. Fill(Rank) narrows the base filter to one Rank value
' before loading. Item, AddNew, CreateNew and Remove wrap base members so callers deal only in
' IWebSegEmploymentEmployeesInfoView, and the shared PropertyDescriptors gets the item's property
' descriptors by reflection.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations


Namespace WebInfo

  ''' <summary>
  ''' Collection class whose items are typed as IWebSegEmploymentEmployeesInfoView; the ListBindable
  ''' and Bindable attributes let data-binding code treat it as a list source, and Serializable
  ''' works together with the SerializationInfo constructor below.
  ''' </summary>
  <Serializable()> _
  <ListBindable(True)> _
  <Bindable(True)> _
    <ComponentModel.Description("A collection of Web Seg Employment Employees Info View objects")> _
    Public Class WebSegEmploymentEmployeesInfoViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoViewList

    ''' <summary>
    ''' Default constructor; Name is not set here, so InitializeClass falls back to the class name
    ''' when it runs.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit ids to the base collection unchanged; nothing
    ''' in this class reads them directly.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the list is owned by another business object; a non-empty Name given here is kept
    ''' by InitializeClass instead of being replaced by the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ' This new constructor is used for serialization of objects
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Hands the serialized state to the base so it can rebuild the collection.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets up the type information the base collection and InitializeSchema depend on: the list
    ''' and item interfaces, plus the concrete types registered for them.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is replaced, so a name supplied through the Name/ParentObject
      ' constructor survives; for example, constructing with "Employees" keeps "Employees".
      If Name.Length = 0 Then
        Name = "WebSegEmploymentEmployeesInfoViewList"
      End If
      ' Tags the collection as belonging to the WebInfo namespace of the API.
      CALNENIXNamespace = NamespaceEnum.WebInfo
      _ListInterface = GetType(IWebSegEmploymentEmployeesInfoViewList)
      ' The concrete list type is resolved at run time from the interface rather than fixed to
      ' this class, so whatever type App maps to the interface is the one recorded in _ListType.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IWebSegEmploymentEmployeesInfoView)
      ' Same lookup for the item type; items created by the base collection are expected to be of
      ' this type, which is why the CType casts in Item, AddNew and CreateNew succeed.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Shadows the base indexer so callers get the item interface directly instead of casting
    ''' themselves.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IWebSegEmploymentEmployeesInfoView Implements IWebSegEmploymentEmployeesInfoViewList.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing; with three items, indexes 0 to
        ' 2 return items while -1 and 3 both return Nothing. Both comparisons are always evaluated
        ' because And does not short-circuit, which is harmless here since neither can fail.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IWebSegEmploymentEmployeesInfoView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the list for one Rank value; Rank is the only column in the schema given a key
    ''' position.
    ''' </summary>
    Public Overridable Overloads Sub Fill( _
      ByVal Rank As System.String)

      ' The filter is reset first and then given this call's single Rank criterion, so the
      ' parameterless base Fill that follows builds its query from exactly the filter set here.
      Filter.Reset()
      Filter.Add("Rank", Rank)

      Fill()
    End Sub

    ''' <summary>
    ''' Typed add that reports a position: Count is read after the base Add, so adding to a list of
    ''' 4 items returns 4, the index of the last element.
    ''' </summary>
    Public Function Add(ByVal Item As IWebSegEmploymentEmployeesInfoView) As Integer
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Returns the base's new item cast to the item interface; CType throws InvalidCastException if
    ''' the base produces an object that does not implement it.
    ''' </summary>
    Public Shadows Function AddNew() As IWebSegEmploymentEmployeesInfoView Implements IWebSegEmploymentEmployeesInfoViewList.AddNew
      Return CType(MyBase.AddNew, IWebSegEmploymentEmployeesInfoView)
    End Function

    Public Shadows Function CreateNew() As IWebSegEmploymentEmployeesInfoView Implements IWebSegEmploymentEmployeesInfoViewList.CreateNew
      ' BaseCreateNew supplies the object and IsNewObjectFlag is then set to True, so the returned
      ' item is marked as new before the caller sees it.
      Dim obj As IBusinessObject = MyBase.BaseCreateNew
      obj.IsNewObjectFlag = True
      Return CType(obj, IWebSegEmploymentEmployeesInfoView)
    End Function

    ''' <summary>
    ''' Shadows the base Remove so only items typed as the view interface can be passed in.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IWebSegEmploymentEmployeesInfoView)
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the one schema for this list: each block creates a property info that ties a .NET
    ''' property name to a view column and records its type, caption, length or range limits,
    ''' capitalization, whether a value is required, and a TypeRef label, then adds it to oSchema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oSchema As ISchema
      oSchema = New Schema
      ' The schema is keyed by the list interface's full name, which requires InitializeClass to
      ' have set _ListInterface; if it were still Nothing, reading FullName would raise
      ' NullReferenceException.
      oSchema.Name = _ListInterface.FullName

      oSchema.ItemCaption = "Web Seg Employment Employees Info View"
      oSchema.TableName = "WEB_SEG_EMPLOYMENT_EMPLOYEES_INFO_VW"
      ' Declares the backing table name as a view rather than a table, so the schema describes a
      ' read source.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

' Master Customer Id
      Dim oMasterCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo
      With oMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Master Customer Id"
        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' The length limit comes from the CustomerIDLength runtime parameter instead of a fixed
        ' number, so changing that setting changes the allowed length of this column.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        ' Master customer ids are declared upper case and right-padded with the character "0",
        ' with no prefix; RelatedMasterCustomerId below uses the same settings.
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.Right
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(oMasterCustomerId)

' Sub Customer Id
      Dim oSubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
      With oSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Sub Customer Id"
        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' Declares a three-digit range in either direction, -999 to 999; RelatedSubCustomerId uses
        ' the same bounds.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(oSubCustomerId)

' Organization Id
      Dim oOrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo
      With oOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        ' Organization and organization unit ids share the 8-character, upper-case, ORG-typed
        ' settings, and neither one is marked required.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ORG"
      End With
      oSchema.Add(oOrganizationId)

' Organization Unit Id
      Dim oOrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo
      With oOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ORG"
      End With
      oSchema.Add(oOrganizationUnitId)

' Label Name
      Dim oLabelName As StringValuePropertyInfo = New StringValuePropertyInfo
      With oLabelName
        .Name = "LabelName"
        .ColumnName = "LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Label Name"
        .Description = "Label Name"
        .IsValueType = True
        .IsRequired = True
        ' The 8000 limit used by LabelName, SearchName, FormattedAddress and the segment columns
        ' matches the varchar TypeRef they carry, unlike the narrower typed columns.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oLabelName)

' Search Name
      Dim oSearchName As StringValuePropertyInfo = New StringValuePropertyInfo
      With oSearchName
        .Name = "SearchName"
        .ColumnName = "SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Search Name"
        .Description = "Search Name"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oSearchName)

' Primary Phone
      Dim oPrimaryPhone As StringValuePropertyInfo = New StringValuePropertyInfo
      With oPrimaryPhone
        .Name = "PrimaryPhone"
        .ColumnName = "PRIMARY_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Primary Phone"
        .Description = "Primary Phone"
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oPrimaryPhone)

' Primary Fax
      Dim oPrimaryFax As StringValuePropertyInfo = New StringValuePropertyInfo
      With oPrimaryFax
        .Name = "PrimaryFax"
        .ColumnName = "PRIMARY_FAX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Primary Fax"
        .Description = "Primary Fax"
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oPrimaryFax)

' Primary Email Address
      Dim oPrimaryEmailAddress As StringValuePropertyInfo = New StringValuePropertyInfo
      With oPrimaryEmailAddress
        .Name = "PrimaryEmailAddress"
        .ColumnName = "PRIMARY_EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Primary Email Address"
        .Description = "Primary Email Address"
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "EMAIL_ADDRESS"
      End With
      oSchema.Add(oPrimaryEmailAddress)

' Allow Email Flag
      Dim oAllowEmailFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
      ' AllowEmailFlag, PublishPrimaryEmailFlag, PrimaryEmployerFlag and FullTimeFlag are all
      ' Boolean properties carrying the YES_NO TypeRef, and none of them is marked required.
      With oAllowEmailFlag
        .Name = "AllowEmailFlag"
        .ColumnName = "ALLOW_EMAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Allow Email Flag"
        .Description = "Allow Email Flag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oAllowEmailFlag)

' Publish Primary Email Flag
      Dim oPublishPrimaryEmailFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
      With oPublishPrimaryEmailFlag
        .Name = "PublishPrimaryEmailFlag"
        .ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Publish Primary Email Flag"
        .Description = "Publish Primary Email Flag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oPublishPrimaryEmailFlag)

' Customer Relationship Id
      Dim oCustomerRelationshipId As LongValuePropertyInfo = New LongValuePropertyInfo
      With oCustomerRelationshipId
        .Name = "CustomerRelationshipId"
        .ColumnName = "CUS_RELATIONSHIP_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Customer Relationship Id"
        .Description = "Customer Relationship Id"
        .IsValueType = True
        .IsRequired = True
        ' The twelve-digit bounds exceed the Integer range, which is why this property and
        ' ReciprocalId use LongValuePropertyInfo, GetType(Long) and Long literals.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oCustomerRelationshipId)

' Relationship Type
      Dim oRelationshipType As StringValuePropertyInfo = New StringValuePropertyInfo
      With oRelationshipType
        .Name = "RelationshipType"
        .ColumnName = "RELATIONSHIP_TYPE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Relationship Type"
        .Description = "Relationship Type"
        .IsValueType = True
        .IsRequired = True
        ' Relationship type is required, limited to 24 characters and declared upper case.
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "CODE_TYPE"
      End With
      oSchema.Add(oRelationshipType)

' Reciprocal Id
      Dim oReciprocalId As LongValuePropertyInfo = New LongValuePropertyInfo
      With oReciprocalId
        .Name = "ReciprocalId"
        .ColumnName = "RECIPROCAL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Reciprocal Id"
        .Description = "Reciprocal Id"
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oReciprocalId)

' Related Master Customer Id
      Dim oRelatedMasterCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo
      With oRelatedMasterCustomerId
        .Name = "RelatedMasterCustomerId"
        .ColumnName = "RELATED_MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Related Master Customer Id"
        .Description = "Related Master Customer Id"
        .IsValueType = True
        ' Same configured length and padding as MasterCustomerId, but IsRequired is left unset, so
        ' a related master customer id is optional.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.Right
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(oRelatedMasterCustomerId)

' Related Sub Customer Id
      Dim oRelatedSubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
      With oRelatedSubCustomerId
        .Name = "RelatedSubCustomerId"
        .ColumnName = "RELATED_SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Related Sub Customer Id"
        .Description = "Related Sub Customer Id"
        .IsValueType = True
        ' Unlike SubCustomerId, the related sub id is not marked required, which matches its
        ' optional master id above.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(oRelatedSubCustomerId)

' Begin Date
      Dim oBeginDate As DateValuePropertyInfo = New DateValuePropertyInfo
      With oBeginDate
        .Name = "BeginDate"
        .ColumnName = "BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Begin Date"
        .Description = "Begin Date"
        .IsValueType = True
        ' BeginDate is required while EndDate below is not, so an open-ended record may have only
        ' a begin date.
        .IsRequired = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      oSchema.Add(oBeginDate)

' End Date
      Dim oEndDate As DateValuePropertyInfo = New DateValuePropertyInfo
      With oEndDate
        .Name = "EndDate"
        .ColumnName = "END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "End Date"
        .Description = "End Date"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      oSchema.Add(oEndDate)

' Primary Employer Flag
      Dim oPrimaryEmployerFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
      With oPrimaryEmployerFlag
        .Name = "PrimaryEmployerFlag"
        .ColumnName = "PRIMARY_EMPLOYER_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Primary Employer Flag"
        .Description = "Primary Employer Flag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oPrimaryEmployerFlag)

' Supervisor Name
      Dim oSupervisorName As StringValuePropertyInfo = New StringValuePropertyInfo
      With oSupervisorName
        .Name = "SupervisorName"
        .ColumnName = "SUPERVISOR_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Supervisor Name"
        .Description = "Supervisor Name"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "FULL_NAME"
      End With
      oSchema.Add(oSupervisorName)

' Address1
      Dim oAddress1 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oAddress1
        .Name = "Address1"
        .ColumnName = "ADDRESS_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address 1"
        .Description = "Address 1"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oAddress1)

' Address2
      Dim oAddress2 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oAddress2
        .Name = "Address2"
        .ColumnName = "ADDRESS_2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address 2"
        .Description = "Address 2"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oAddress2)

' Address3
      Dim oAddress3 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oAddress3
        .Name = "Address3"
        .ColumnName = "ADDRESS_3"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address 3"
        .Description = "Address 3"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oAddress3)

' Address4
      Dim oAddress4 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oAddress4
        .Name = "Address4"
        .ColumnName = "ADDRESS_4"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address 4"
        .Description = "Address 4"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oAddress4)

' City
      Dim oCity As StringValuePropertyInfo = New StringValuePropertyInfo
      With oCity
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "City"
        .Description = "City"
        .IsValueType = True
        .MaxLength = 40
        ' City and State both use FirstWordAllFirstCapital capitalization and the ADDRESS_CITY
        ' TypeRef with a 40-character limit.
        .Capitalization = CapitalizationRuleEnum.FirstWordAllFirstCapital
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ADDRESS_CITY"
      End With
      oSchema.Add(oCity)

' State
      Dim oState As StringValuePropertyInfo = New StringValuePropertyInfo
      With oState
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "State"
        .Description = "State"
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.FirstWordAllFirstCapital
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ADDRESS_CITY"
      End With
      oSchema.Add(oState)

' Postal Code
      Dim oPostalCode As StringValuePropertyInfo = New StringValuePropertyInfo
      With oPostalCode
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Postal Code"
        .Description = "Postal Code"
        .IsValueType = True
        ' Postal codes are limited to 15 characters and have no capitalization rule.
        .MaxLength = 15
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "POSTAL_CODE"
      End With
      oSchema.Add(oPostalCode)

' Formatted Address
      Dim oFormattedAddress As StringValuePropertyInfo = New StringValuePropertyInfo
      With oFormattedAddress
        .Name = "FormattedAddress"
        .ColumnName = "FORMATTED_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Formatted Address"
        .Description = "Formatted Address"
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oFormattedAddress)

' Company Name
      Dim oCompanyName As StringValuePropertyInfo = New StringValuePropertyInfo
      With oCompanyName
        .Name = "CompanyName"
        .ColumnName = "COMPANY_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Company Name"
        .Description = "Company Name"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "FULL_NAME"
      End With
      oSchema.Add(oCompanyName)

' Job Title
      Dim oJobTitle As StringValuePropertyInfo = New StringValuePropertyInfo
      With oJobTitle
        .Name = "JobTitle"
        .ColumnName = "JOB_TITLE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Job Title"
        .Description = "Job Title"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Private
        ' JobTitle reuses the ADDRESS_LINE TypeRef and the 80-character limit of the address
        ' lines.
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oJobTitle)

' Segment Rule Code
      Dim oSegmentRuleCode As StringValuePropertyInfo = New StringValuePropertyInfo
      ' The segment rule code and both qualifiers are required varchar columns, while
      ' SegmentDescription below is optional.
      With oSegmentRuleCode
        .Name = "SegmentRuleCode"
        .ColumnName = "SEGMENT_RULE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Segment Rule Code"
        .Description = "Segment Rule Code"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oSegmentRuleCode)

' Segment Qualifier1
      Dim oSegmentQualifier1 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oSegmentQualifier1
        .Name = "SegmentQualifier1"
        .ColumnName = "SEGMENT_QUALIFIER1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Segment Qualifier1"
        .Description = "Segment Qualifier1"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oSegmentQualifier1)

' Segment Qualifier2
      Dim oSegmentQualifier2 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oSegmentQualifier2
        .Name = "SegmentQualifier2"
        .ColumnName = "SEGMENT_QUALIFIER2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Segment Qualifier2"
        .Description = "Segment Qualifier2"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oSegmentQualifier2)

' Segment Description
      Dim oSegmentDescription As StringValuePropertyInfo = New StringValuePropertyInfo
      With oSegmentDescription
        .Name = "SegmentDescription"
        .ColumnName = "SEGMENT_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Segment Description"
        .Description = "Segment Description"
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oSegmentDescription)

' Customer Id Key
      Dim oCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo
      With oCustomerId
        .Name = "CustomerId"
        ' Unlike the other columns, the column name here is mixed case exactly as written, and no
        ' MaxLength is set, so only the upper-case rule limits the value.
        .ColumnName = "CustomerId"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Customer Id"
        .Description = "Customer Id Key"
        .IsValueType = True
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "CODE_CODE"
      End With
      oSchema.Add(oCustomerId)

' Full Time Flag
      Dim oFullTimeFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
      With oFullTimeFlag
        .Name = "FullTimeFlag"
        .ColumnName = "FULL_TIME_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Full Time Flag"
        .Description = "Full Time Flag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oFullTimeFlag)

' Rank
      Dim oRank As StringValuePropertyInfo = New StringValuePropertyInfo
      ' Rank is required and has no MaxLength; it is the value Fill(Rank) filters on.
      With oRank
        .Name = "Rank"
        .ColumnName = "Rank"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Rank"
        .Description = ""
        .IsValueType = True
        .IsRequired = True
        ' Rank is the only property in this schema given a KeyPosition, so it alone forms the key
        ' of the view's rows.
        .KeyPosition = 1
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      oSchema.Add(oRank)

' Relationship Code
      Dim oRelationshipCode As CodePropertyInfo = New CodePropertyInfo
      ' Code properties differ from the value properties above: they use CodePropertyInfo,
      ' PropertyTypeEnum.CodeProperty and AppCode as their type, and each carries a "Type"
      ' CodeParameter whose value differs per property (RELATIONSHIP here, RECIPROCAL and
      ' JOB_FUNCTION below).
      With oRelationshipCode
        .Name = "RelationshipCode"
        .ColumnName = "RELATIONSHIP_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Relationship Code"
        .Description = "Relationship Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.Private
        .Parameters.Add(New CodeParameter("Type", "RELATIONSHIP", False))
      End With
      oSchema.Add(oRelationshipCode)

' Reciprocal Code
      Dim oReciprocalCode As CodePropertyInfo = New CodePropertyInfo
      ' Reciprocal code mirrors RelationshipCode and is also required; together with ReciprocalId
      ' it describes the reverse side of the relationship row.
      With oReciprocalCode
        .Name = "ReciprocalCode"
        .ColumnName = "RECIPROCAL_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Reciprocal Code"
        .Description = "Reciprocal Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.Private
        .Parameters.Add(New CodeParameter("Type", "RECIPROCAL", False))
      End With
      oSchema.Add(oReciprocalCode)

' Job Function Code
      Dim oJobFunctionCode As CodePropertyInfo = New CodePropertyInfo
      ' JobFunctionCode is the only one of the three code properties not marked required.
      With oJobFunctionCode
        .Name = "JobFunctionCode"
        .ColumnName = "JOB_FUNCTION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Job Function Code"
        .Description = "Job Function Code"
        .AccessModifier = AccessModifiers.Private
        .Parameters.Add(New CodeParameter("Type", "JOB_FUNCTION", False))
      End With
      oSchema.Add(oJobFunctionCode)

      ' Registering the finished schema is the step that makes all the definitions above visible
      ' through Schemas; without it they would be discarded when the method returns.
      Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Shared, so it can be called without a list instance; it resolves the item type from the
    ''' interface and returns that type's property descriptors.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim pdc As PropertyDescriptorCollection
      Dim BaseType As Type
      Dim getPropsMethod As MethodInfo
      Dim returnValue As Object

      ' The item type is looked up through App each call, so the descriptors always belong to
      ' whichever concrete type is registered for the item interface.
      BaseType = App.GetAPITypeForInterface(GetType(IWebSegEmploymentEmployeesInfoView))

      ' Looks for a public static PropertyDescriptors method, including static members inherited
      ' from base types because of FlattenHierarchy; if more than one overload by that name
      ' matches, GetMethod throws AmbiguousMatchException.
      getPropsMethod = BaseType.GetMethod("PropertyDescriptors", _
                                           BindingFlags.Public Or _
                                           BindingFlags.Static Or _
                                           BindingFlags.FlattenHierarchy)

      ' Falls back to standard component-model reflection when the item type offers no
      ' PropertyDescriptors method of its own.
      If getPropsMethod Is Nothing Then

        ' TypeDescriptor.GetProperties returns descriptors for the type's public properties as
        ' seen through the component model.
        pdc = TypeDescriptor.GetProperties(BaseType)

      Else

        ' Invoked with no instance and no arguments, so it only works for a parameterless static
        ' method; a method expecting parameters makes Invoke throw TargetParameterCountException.
        returnValue = getPropsMethod.Invoke(Nothing, Nothing)
        ' A return value of another type makes CType throw InvalidCastException, while a Nothing
        ' result passes through and is returned as Nothing.
        pdc = CType(returnValue, PropertyDescriptorCollection)

      End If

      ' Both branches assign pdc, so the caller gets either the item type's own descriptors or the
      ' reflected ones.
      Return pdc

    End Function

  End Class

End Namespace
