' Holds a typed list of add/drop rows for the BPA_ADD_DROP table and describes that table's
' columns to the base collection. InitializeClass names the list and resolves the concrete list
' and item types from IBPAAddDrops and IBPAAddDrop through App.GetAPITypeForInterface.
' InitializeSchema builds the column schema, and InitializeSchema depends on _ListInterface having
' been set first. Fill loads rows by clearing the shared Filter, adding the nine key properties as
' criteria and then calling the parameterless Fill. The typed Item, Add, AddNew, CreateNew and
' Remove members wrap the base collection and cast between IBusinessObject and IBPAAddDrop.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX
Imports System.Reflection

Namespace MiscellaneousInfo

  ''' <summary>
  ''' A collection of BPAAddDrop objects.
  ''' </summary>
  <Serializable(), ComponentModel.Bindable(True), Description("A collection of BPA Add Drop objects"), System.ComponentModel.ListBindable(True)> _
 Public Class BPAAddDrops
    Inherits BusinessObjectCollection
    Implements IBPAAddDrops

#Region " Constructors "

    ''' <summary>
    ''' Does no work of its own; only the implicit parameterless base constructor runs.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Passes the organization and org unit ids to the base constructor unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes the list name and owning object to the base constructor unchanged.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Uses the standard serialization constructor signature that goes with the Serializable
    ''' attribute; restoring state is left entirely to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Object Metadata "

    Protected Overrides Sub InitializeClass()

      ' A name that is already set is kept; only an empty name is replaced with the default.
      If Name.Length = 0 Then
        Name = "BPAAddDrops"
      End If

      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo

      ' InitializeSchema reads _ListInterface.FullName as the schema name, so this field must be
      ' set before the schema is built.
      _ListInterface = GetType(IBPAAddDrops)
      ' The concrete list and item types are looked up from the interfaces at run time rather than
      ' named directly, so whatever type App maps to each interface is the one used.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IBPAAddDrop)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Type Specific Properties "

    ''' <summary>
    ''' Returns Nothing for an index out of range instead of throwing; with three items, index 3 or
    ''' -1 both give Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IBPAAddDrop Implements IBPAAddDrops.Item
      Get
        ' Uses And rather than AndAlso, so both comparisons are always evaluated; since neither
        ' can fail, the result is the same.
        If ((nIndex >= 0) And (nIndex < Items.Count)) Then
          ' DirectCast throws InvalidCastException if a stored item does not implement
          ' IBPAAddDrop.
          Return DirectCast(Me.Items(nIndex), IBPAAddDrop)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Takes one argument for each of the nine schema properties that have a KeyPosition, in key
    ''' order 1 to 9. It therefore selects by the full composite key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ReportingJobId As Long, OrganizationId As String, OrganizationUnitId As String, Publication As String, StatementDate As Date, IssueSeq As Long, MasterCustomerId As String, SubCustomerId As Integer, AddDrop As String) Implements IBPAAddDrops.Fill

      ' Filter is state shared by the whole collection, so it is reset before the new criteria are
      ' added.
      Filter.Reset()

      ' Criteria are keyed by schema property Name, such as "ReportingJobId", and not by column
      ' name, such as TRS_JOB_ID. Both names must therefore stay in step with InitializeSchema.
      Filter.Add("ReportingJobId", ReportingJobId)
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("Publication", Publication)
      Filter.Add("StatementDate", StatementDate)
      Filter.Add("IssueSeq", IssueSeq)
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", SubCustomerId)
      Filter.Add("AddDrop", AddDrop)
      ' The parameterless Fill is called only after all nine criteria are in place.
      Fill()

    End Sub

    ''' <summary>
    ''' The returned index is computed as Count - 1 after the base Add, not taken from the base
    ''' call; adding to an empty list returns 0.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IBPAAddDrop) As Integer Implements IBPAAddDrops.Add
      MyBase.Add(DirectCast(Item, IBusinessObject))
      Return Count - 1
    End Function

    Public Overloads Function AddNew() As IBPAAddDrop Implements IBPAAddDrops.AddNew
      ' The base result is cast directly, so it must implement IBPAAddDrop or the cast throws.
      Return DirectCast(MyBase.AddNew, IBPAAddDrop)
    End Function

    ''' <summary>
    ''' Shadows hides the base CreateNew. Unlike AddNew, it goes through BaseCreateNew and sets
    ''' IsNewObjectFlag explicitly before casting.
    ''' </summary>
    Public Shadows Function CreateNew() As IBPAAddDrop Implements IBPAAddDrops.CreateNew
      Dim obj As IBusinessObject = Me.BaseCreateNew
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, IBPAAddDrop)
    End Function

    Public Overloads Sub Remove(ByVal Item As IBPAAddDrop) Implements IBPAAddDrops.Remove
      ' Casts to IBusinessObject so the base Remove overload is chosen.
      MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds a new schema and adds properties in a fixed order. The first nine carry KeyPosition 1
    ''' to 9, the same fields Fill filters on, and the rest carry no key position.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim objSchema As ISchema

      ' A fresh Schema object is created on every call and is only registered at the end.
      objSchema = New Core.Schema

      ' Names the schema after the list interface's full type name, which InitializeClass must
      ' already have set.
      objSchema.Name = _ListInterface.FullName
      objSchema.ItemCaption = "BPA Add Drop"
      objSchema.TableName = "BPA_ADD_DROP"
      ' The schema is marked as mapping to a table, not another kind of database object.
      objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim objReportingJobId As New Core.LongValuePropertyInfo
      With objReportingJobId
        .Name = "ReportingJobId"
        .ColumnName = "TRS_JOB_ID"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Job"
        .Description = "This value property displays the reporting job ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        ' Bounds are plus or minus twelve nines (999999999999), the same range used for IssueSeq
        ' and ConcurrencyId.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "NUMERIC_ID"
      End With
      objSchema.Add(objReportingJobId)

      Dim objOrganizationId As New StringValuePropertyInfo
      With objOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' Both organization fields allow at most 8 characters, are forced to capitals and share
        ' the "ORG" TypeRef.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.AllCapitals
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "ORG"
      End With
      objSchema.Add(objOrganizationId)

      Dim objOrganizationUnitId As New StringValuePropertyInfo
      With objOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.AllCapitals
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "ORG"
      End With
      objSchema.Add(objOrganizationUnitId)

      Dim objPublication As New StringValuePropertyInfo
      With objPublication
        .Name = "Publication"
        .ColumnName = "PUBLICATION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Publication"
        .Description = "This value property displays the publication."
        .IsValueType = True
        .IsRequired = True
        ' Publication allows up to 24 characters and, unlike the two organization fields, sets no
        ' capitalization rule.
        .KeyPosition = 4
        .MaxLength = 24
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "PRODUCT_CODE"
        ' Only four properties are flagged for advanced search: Publication, StatementDate,
        ' IssueSeq and IssueDate.
        .IsAvailableforAdvancedSearch = True
      End With
      objSchema.Add(objPublication)

      Dim objStatementDate As New DateValuePropertyInfo
      With objStatementDate
        .Name = "StatementDate"
        .ColumnName = "STATEMENT_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Statement Date"
        .Description = "This value property displays the statement date."
        .IsValueType = True
        .IsRequired = True
        ' StatementDate is the only date in the key; the other dates below are ordinary columns.
        .KeyPosition = 5
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True
      End With
      objSchema.Add(objStatementDate)

      Dim objIssueSeq As New LongValuePropertyInfo
      With objIssueSeq
        .Name = "IssueSeq"
        .ColumnName = "ISSUE_SEQ"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Issue Sequence"
        .Description = "This value property displays the issue sequence."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 6
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "NUMERIC_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      objSchema.Add(objIssueSeq)

      Dim objMasterCustomerId As New StringValuePropertyInfo
      With objMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Ship-To ID"
        .Description = "This value property displays the ship-to customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 7
        ' The maximum length is read from App.ApplicationRuntimeParameters when the schema is
        ' built rather than being a fixed number.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.AllCapitals
        ' Sets padding with '0' characters placed before the value and an empty prefix; this is
        ' the only property here with padding settings.
        .PaddingDirection = StringPaddingDirectionEnum.pad_before
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "CUSTOMER_ID"
      End With
      objSchema.Add(objMasterCustomerId)

      Dim objSubCustomerId As New IntegerValuePropertyInfo
      With objSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the ship-to subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 8
        ' SubCustomerId is an Int32 but limited to -999 through 999.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "SUB_SEQUENCE"
      End With
      objSchema.Add(objSubCustomerId)

      Dim objAddDrop As New StringValuePropertyInfo
      With objAddDrop
        .Name = "AddDrop"
        .ColumnName = "ADD_DROP"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Add/Drop"
        .Description = "This value property displays the Add/Drop for a publications."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 9
        ' AddDrop holds a single character and is the last key field, KeyPosition 9.
        .MaxLength = 1
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "YES_NO"
      End With
      objSchema.Add(objAddDrop)

      ' From IssueDate onward no property has a KeyPosition, so these columns play no part in
      ' Fill's criteria.
      Dim objIssueDate As New DateValuePropertyInfo
      With objIssueDate
        .Name = "IssueDate"
        .ColumnName = "ISSUE_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Issue Date"
        .Description = "This value property displays the issue date."
        ' IssueDate, like the address fields, the start and end dates, ChangedBy and ChangedOn, is
        ' not marked required.
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True
      End With
      objSchema.Add(objIssueDate)

      Dim objLabelName As New StringValuePropertyInfo
      With objLabelName
        .Name = "LabelName"
        .ColumnName = "LABEL_NAME"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Ship-To Name"
        .Description = "This value property displays the label name."
        .IsValueType = True
        ' LabelName allows up to 8000 characters, far more than any other string here.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "varchar"
      End With
      objSchema.Add(objLabelName)

      Dim objAddress1 As New StringValuePropertyInfo
      With objAddress1
        .Name = "Address1"
        .ColumnName = "ADDRESS_1"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Address"
        .Description = "This value property dispays the address."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "ADDRESS_LINE"
      End With
      objSchema.Add(objAddress1)

      Dim objCity As New StringValuePropertyInfo
      With objCity
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "City"
        .Description = "This value property displays the city."
        .IsValueType = True
        .MaxLength = 40
        ' City is set to initial capitals, unlike the identifier fields, which are all capitals.
        .Capitalization = CapitalizationRuleEnum.InitialCapital
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "ADDRESS_CITY"
      End With
      objSchema.Add(objCity)

      Dim objPostalCode As New StringValuePropertyInfo
      With objPostalCode
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Postal Code"
        .Description = "This value property displays the postal code."
        .IsValueType = True
        ' PostalCode allows up to 15 characters and sets no capitalization rule.
        .MaxLength = 15
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "POSTAL_CODE"
      End With
      objSchema.Add(objPostalCode)

      Dim objIssueStartDate As New DateValuePropertyInfo
      With objIssueStartDate
        .Name = "IssueStartDate"
        .ColumnName = "ISSUE_START_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Issue Begin Date"
        .Description = "This value property displays the issue start date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadAndWrite
        ' IssueStartDate and IssueEndDate use the same "datetime" TypeRef and settings; neither is
        ' required or searchable.
        .TypeRef = "datetime"
      End With
      objSchema.Add(objIssueStartDate)

      Dim objIssueEndDate As New DateValuePropertyInfo
      With objIssueEndDate
        .Name = "IssueEndDate"
        .ColumnName = "ISSUE_END_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Issue End Date"
        .Description = "This value property displays the issue end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(objIssueEndDate)

      Dim objCopies As New LongValuePropertyInfo
      With objCopies
        .Name = "Copies"
        .ColumnName = "COPIES"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Copies"
        .Description = "This value property displays the different copies."
        .IsValueType = True
        ' Copies is required even though it is not part of the key.
        .IsRequired = True
        ' Copies uses a narrower range of plus or minus ten nines (9999999999), compared with
        ' twelve nines for the Int64 ids.
        .MinValue = -9999999999
        .MaxValue = 9999999999
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "QUANTITY"
      End With
      objSchema.Add(objCopies)

      ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are not, so a row
      ' that was never modified can leave them empty.
      Dim objAddedBy As New StringValuePropertyInfo
      With objAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' User ids are limited to 20 characters and forced to capitals, for both AddedBy and
        ' ChangedBy.
        .Capitalization = CapitalizationRuleEnum.AllCapitals
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(objAddedBy)

      Dim objAddedOn As New DateValuePropertyInfo
      With objAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(objAddedOn)

      Dim objChangedBy As New StringValuePropertyInfo
      With objChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AllCapitals
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(objChangedBy)

      Dim objChangedOn As New DateValuePropertyInfo
      With objChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(objChangedOn)

      Dim objConcurrencyId As New LongValuePropertyInfo
      With objConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' ConcurrencyId is the only property here given a DefaultValue, which is 0.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      objSchema.Add(objConcurrencyId)

      'Temporary addition to the schema so that it doesnt break other code
      Dim objState As New StringValuePropertyInfo
      ' Mirrors City's settings: 40 characters, initial capitals and the same "ADDRESS_CITY"
      ' TypeRef.
      With objState
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.StoredProperty
        .Caption = "State"
        .Description = "This value property displays the state name."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.InitialCapital
        .AccessModifier = AccessModifiers.ReadAndWrite
        .TypeRef = "ADDRESS_CITY"

      End With
      objSchema.Add(objState)

      ' The schema is registered only after every property has been added.
      Schemas.Add(objSchema)

    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Shared, so it can be called without an instance. It resolves the item type through App and
    ''' prefers that type's own public static PropertyDescriptors method, including one inherited
    ''' from a base class through FlattenHierarchy.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim objMethod As MethodInfo
      Dim objType As Type = App.GetAPITypeForInterface(GetType(IBPAAddDrop))
      ' GetMethod throws AmbiguousMatchException if more than one overload with this name matches
      ' the binding flags.
      objMethod = objType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If objMethod Is Nothing Then
        ' Falls back to the item type's ordinary TypeDescriptor properties when no such method
        ' exists.
        Return TypeDescriptor.GetProperties(objType)
      End If
      ' Invokes with a Nothing target because the method is static, and with no arguments. The
      ' result must be a PropertyDescriptorCollection or the DirectCast throws.
      Return DirectCast(objMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

#End Region

  End Class

End Namespace
