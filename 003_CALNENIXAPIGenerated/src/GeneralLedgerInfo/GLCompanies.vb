' Holds general-ledger company records bound to the FGL_COMPANY table and lets them be loaded,
' added, created and removed through the IGLCompanies interface. InitializeClass records the list
' and item interfaces and resolves their concrete types through Global.App.GetAPITypeForInterface.
' InitializeSchema, which reads _ListInterface, describes the columns, the two-part key and the
' links to child and reference lists. Fill(OrganizationId, CompanyNumber) writes both keys into
' the Filter held by the base collection and then runs the base Fill, which reads that filter. The
' three copy and reset business methods throw here and only work when a subclass overrides them.
Namespace GeneralLedgerInfo
<System.Serializable()> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of GLCompany objects.")> _
<System.ComponentModel.ListBindable(True)> _
Public Class GLCompanies
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies

#Region " Constructors"
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Passes the organization and org-unit scope straight to the base; this class keeps no data of
  ''' its own from these arguments.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    'use this constructor for Org/OrgUnit data types
    MyBase.New(OrgId, OrgUnitId)
  End Sub
  ''' <summary>
  ''' Gives the collection a name and a parent object in the base. InitializeClass keeps that name
  ''' as long as it is not empty when InitializeClass runs.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub
  ''' <summary>
  ''' Deserialization constructor. This class declares no fields, so it has nothing to restore
  ''' itself and hands the stored state to the base unchanged.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region
#Region " Data Binding "
  ''' <summary>
  ''' Sets up the type information that the rest of the class depends on. InitializeSchema reads
  ''' _ListInterface, so this method has to run before the schema is built.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' Only an empty Name is replaced with the default. A name already given, for example through
    ' the Name/ParentObject constructor, is left as it is.
    If Name.Length = 0 Then
      Name = "GLCompanies"
    End If

    Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.GeneralLedgerInfo
    ' Each interface is assigned before its concrete type is looked up, because the lookup takes
    ' the interface field as its argument. Swapping either pair of lines would pass an unset field
    ' to GetAPITypeForInterface.
    Me._ListInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLCompanies)
    ' The concrete list and item classes are whatever the application maps to these interfaces,
    ' not fixed types named in this file.
    Me._ListType = Global.App.GetAPITypeForInterface(_ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLCompany)
    Me._ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
  End Sub


#End Region
#Region " Indexed Object Accessor "
  ''' <summary>
  ''' Out-of-range indexes return Nothing instead of throwing, so callers must test the result. With
  ''' 3 items, Item(2) returns the last one, and Item(3) or Item(-1) returns Nothing.
  ''' </summary>
  Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLCompany Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.Item
    Get
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.GeneralLedgerInfo.IGLCompany)
      Else
        Return Nothing
      End If
    End Get
  End Property


#End Region
#Region " Named Fill Methods "

  ''' <summary>
  ''' Filter belongs to the base collection and is read by the parameterless Fill. The Reset, both
  ''' Adds and then the Fill must run in this order, or criteria left from an earlier call could
  ''' take part in the load.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal CompanyNumber As String) Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.Fill
    Filter.Reset()
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("CompanyNumber", CompanyNumber)
    Fill()
  End Sub
#End Region
#Region " AddNew, Create New and Added Methods "

  ''' <summary>
  ''' The returned index is worked out after the base Add as Count - 1, which is the position of the
  ''' last item. With 4 items before the call, the method returns 4.
  ''' </summary>
  Public Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLCompany) As Integer Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.Add
    MyBase.Add(Item)
    Return Me.Count - 1
  End Function

  ''' <summary>
  ''' The base result is cast with DirectCast, so an object that does not implement IGLCompany
  ''' raises InvalidCastException instead of returning Nothing.
  ''' </summary>
  Public Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLCompany Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.AddNew
    Return DirectCast(MyBase.AddNew, CALNENIX.API.GeneralLedgerInfo.IGLCompany)
  End Function

  ''' <summary>
  ''' Unlike AddNew, this method marks the object as new itself by setting IsNewObjectFlag on the
  ''' instance that BaseCreateNew returns, and then hands that same instance back.
  ''' </summary>
  Public Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLCompany Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.CreateNew
    Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
    obj.IsNewObjectFlag = True
    Return obj
  End Function

  ''' <summary>
  ''' Delegates to the base Remove with the same item reference.
  ''' </summary>
  Public Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLCompany) Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.Remove
    MyBase.Remove(Item)
  End Sub
#End Region
#Region " Business Methods "


  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Copies all the accounts found in the company <paramref name="CompanyFromNumber"/>
  ''' and the accounts that match the <paramref name="AccountMask"/>
  ''' into company <paramref name="CompanyToNumber"/>.
  ''' If the Company To Number is on the database it is updated with the CompanyToName
  ''' or it is created. Only the accounts in the CompanyFromNumber that match the account
  ''' mask will be copied. if the account mask is an empty string only the the company record will 
  ''' be copied.
  ''' </summary>
  ''' <param name="CompanyFromNumber">the Company From Number    </param>
  ''' <param name="AccountMask">The account mask </param>
  ''' <param name="CompanyToNumber">the Company To Number    </param>
  ''' <param name="CompanyToName">the Company To Name   </param>
  ''' <exception cref="System.NotImplementedException">
  ''' This method is implemented in the base layer CalneNix.Code.UserObject, 
  ''' not in the Windows or Web UI layer. It should be called from the data 
  ''' layer that contains all business rules
  ''' </exception>
  Public Overridable Sub CopyAccountsFromCompany(ByVal CompanyFromNumber As String, _
              ByVal AccountMask As String, ByVal CompanyToNumber As String, ByVal CompanyToName As String) Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.CopyAccountsFromCompany


    ' This method contains nothing but the throw, and it is Overridable. Any working copy logic
    ' has to come from a subclass that overrides it; calling it on this class always fails.
    Throw New NotImplementedException(" CopyAccountsFromCompany is not implemeted in the generated layer.  Please use the base layer method.")

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Copies all the accounts that match the <paramref name="AccountMaskTo"/>
  ''' into company <paramref name="CompanyToNumber"/>. If <paramref name="CompanyToNumber"/> is zero
  ''' a new company number is selected and the company number is put in the alternate
  ''' account field unless the number is already used in another company. 
  ''' If <paramref name="CompanyToNumber"/> is already on the database it is updated
  '''with the <paramref name="CompanyToName"/> or it is created.
  ''' </summary>
  ''' <param name="CompanyToNumber">the Company To Number    </param>
  ''' <param name="CompanyToName">the Company To Name   </param>
  ''' <param name="AccountMaskTo">The account mask to
  '''copy to </param>
  ''' <exception cref="System.NotImplementedException">
  ''' This method is implemented in the base layer CalneNix.Code.UserObject, 
  ''' not in the Windows or Web UI layer. It should be called from the data 
  ''' layer that contains all business rules
  ''' </exception>
  Public Overridable Sub CopyAccountsFromMask(ByVal CompanyToNumber As Long, _
              ByVal CompanyToName As String, ByVal AccountMaskTo As String) Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.CopyAccountsFromMask

    ' Like CopyAccountsFromCompany, this always throws in this class and depends on an override
    ' for its behaviour.
    Throw New NotImplementedException(" CopyAccountsFromMask is not implemeted in the generated layer.  Please use the base layer method.")

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Resets the company's accounts to the selected standard relative to major 
  ''' account numbers used in the company.
  ''' </summary>
  ''' <exception cref="System.NotImplementedException">
  ''' This method is implemented in the base layer CalneNix.Code.UserObject, 
  ''' not in the Windows or Web UI layer. It should be called from the data 
  ''' layer that contains all business rules
  ''' </exception>
  Public Overridable Sub ResetAccounts() Implements CALNENIX.API.GeneralLedgerInfo.IGLCompanies.ResetAccounts

    ' Always throws here. A subclass must override it before ResetAccounts can be used through
    ' IGLCompanies.
    Throw New NotImplementedException(" ResetAccounts is not implemeted in the generated layer.  Please use the base layer method.")

  End Sub

#End Region
#Region " Schema "
  ''' <summary>
  ''' Builds a single schema that maps item properties to FGL_COMPANY columns and declares the list
  ''' relationships, then registers it in Schemas. Key properties are set through KeyPosition, and
  ''' the other properties keep the schema's default settings.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim prop As CALNENIX.API.Core.ListPropertyInfo
    Dim valProp As CALNENIX.API.Core.StringValuePropertyInfo
    Dim dateProp As CALNENIX.API.Core.DateValuePropertyInfo
    Dim schema As CALNENIX.API.Core.ISchema
    schema = New CALNENIX.API.Core.Schema
    ' The schema takes its name from _ListInterface, which InitializeClass sets. Calling this
    ' method before InitializeClass would leave _ListInterface unset.
    schema.Name = _ListInterface.FullName
    schema.ItemCaption = "GL Company"
    schema.TableName = "FGL_COMPANY"
    schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
    With schema

      ' First part of the composite key. It is uppercased, limited to 8 characters and read-only
      ' on update, so a saved company cannot move to another organization.
      valProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With valProp
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "ORG"
      End With
      .Add(valProp)

      ' Second part of the composite key, read-only on update like OrganizationId. It is stored as
      ' a string of up to 5 characters and, unlike the organization fields, has no capitalization
      ' rule.
      valProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With valProp
        .Name = "CompanyNumber"
        .ColumnName = "COMPANY_NUMBER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Company Number"
        .Description = "This value property displays the company number."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MaxLength = 5
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "COMPANY_NUMBER"
      End With
      .Add(valProp)

      ' CompanyName is not part of the key but is marked unique, so two companies should not share
      ' a name. It is the only property here that is offered for advanced search.
      valProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With valProp
        .Name = "CompanyName"
        .ColumnName = "COMPANY_NAME"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Company Name"
        .Description = "This value property displays the company's name."
        .IsValueType = True
        .IsRequired = True
        .Unique = True
        .MaxLength = 50
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "ORG_NAME"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(valProp)

      ' OrganizationUnitId is required but is not a key. The OrganizationUnitInfo relationship
      ' below reads it to find the matching org unit.
      valProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With valProp
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "ORG"
      End With
      .Add(valProp)

      ' Audit fields: AddedBy is required, while ChangedBy, AddedOn and ChangedOn set no
      ' IsRequired. Both user fields are uppercased and limited to 20 characters.
      valProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With valProp
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "USER_ID"
      End With
      .Add(valProp)

      dateProp = New CALNENIX.API.Core.DateValuePropertyInfo
      With dateProp
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "datetime"
      End With
      .Add(dateProp)

      valProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With valProp
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Modified by"
        .Description = "This value property displays the name of the last person to modify the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "USER_ID"
      End With
      .Add(valProp)

      dateProp = New CALNENIX.API.Core.DateValuePropertyInfo
      With dateProp
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "datetime"
      End With
      .Add(dateProp)

      ' The concurrency counter is stored as Int64. Its allowed range of 0 to 999999999999 (twelve
      ' digits) fits well inside that type.
      Dim lngProp As CALNENIX.API.Core.LongValuePropertyInfo
      lngProp = New CALNENIX.API.Core.LongValuePropertyInfo
      With lngProp
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .TypeRef = "CONCURRENCY_ID"
      End With
      .Add(lngProp)

      ' The first of five child lists keyed by OrganizationId and CompanyNumber. Their pairs
      ' propagate OnCreate, so the parent's key values are marked to flow into children created
      ' under the company. All five use MinOccurs 0 and MaxOccurs 0.
      prop = New CALNENIX.API.Core.ListPropertyInfo
      With prop
        .Name = "AccountMasters"
        .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ParentChildList
        .Caption = "GL Account Master"
        .Description = "This list property displays the GL account master."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompanyNumber", "CompanyNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.ListPropertyInfo
      With prop
        .Name = "IntercompanyAccounts"
        .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccounts)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ParentChildList
        .Caption = "Inter company Accounts"
        .Description = "This list property displays the intercompany accounts."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccounts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompanyNumber", "CompanyNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.ListPropertyInfo
      With prop
        .Name = "OrderSalesTaxes"
        .Type = GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxes)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ParentChildList
        .Caption = "Order Sales Taxes"
        .Description = "This list property displays the order sales tax."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxes)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompanyNumber", "CompanyNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.ListPropertyInfo
      With prop
        .Name = "OrderVATTaxes"
        .Type = GetType(CALNENIX.API.OrderInfo.IOrderVATTaxes)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ParentChildList
        .Caption = "Order VAT Taxes"
        .Description = "This list property displays the order VAT taxes."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderVATTaxes)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompanyNumber", "CompanyNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(prop)

      prop = New CALNENIX.API.Core.ListPropertyInfo
      With prop
        .Name = "ApplicationEftInfoList"
        .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationEftInfoList)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ParentChildList
        .Caption = "EFT Information List"
        .Description = "This list property displays the list of application EFT information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEftInfoList)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompanyNumber", "CompanyNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(prop)

      ' A Reference relationship rather than ParentChild, with at most one match found by
      ' OrganizationId and propagated OnRead. Type names the item interface, while
      ' TargetCollectionInterface names the collection that is searched.
      prop = New CALNENIX.API.Core.ListPropertyInfo
      With prop
        .Name = "OrganizationInfo"
        .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganization)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ParentChildList
        .Caption = "Organization Info"
        .Description = "This list property displays information about the organization."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizations)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnRead))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Reference
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(prop)

      ' Like OrganizationInfo, but it matches on both OrganizationId and OrganizationUnitId to
      ' find at most one org unit.
      prop = New CALNENIX.API.Core.ListPropertyInfo
      With prop
        .Name = "OrganizationUnitInfo"
        .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ParentChildList
        .Caption = "Organization Unit Info"
        .Description = "This list property displays information about the orgainization unit."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnRead))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnRead))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Reference
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(prop)

      ' Targets the same IGLAccountMasters collection as AccountMasters but as a Reference matched
      ' OnRead. This property reads the company's accounts, while AccountMasters owns them as
      ' children.
      prop = New CALNENIX.API.Core.ListPropertyInfo
      With prop
        .Name = "AccountsForCompany"
        .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ParentChildList
        .Caption = "Accounts For Company"
        .Description = "This list property displays all the accounts for the company."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnRead))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompanyNumber", "CompanyNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.OnRead))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Reference
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(prop)

      ' Has no ColumnName, so it maps to no FGL_COMPANY column. It holds a code list of companies.
      Dim objProp As CALNENIX.API.Core.ObjectValuePropertyInfo
      objProp = New CALNENIX.API.Core.ObjectValuePropertyInfo
      With objProp
        .Name = "FGLCompanies"
        .Type = GetType(CALNENIX.API.Core.ICodeList)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "Company to be Copied"
        .Description = "This transient property displays the FGL companies."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
      End With
      .Add(objProp)

      ' Another property without a column. It starts at False until something sets it.
      Dim blProp As CALNENIX.API.Core.BooleanValuePropertyInfo
      blProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With blProp
        .Name = "IsAccountExistsForCompany"
        .Type = GetType(System.Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
        .Caption = "IsAccountExistsForCompany"
        .Description = "This transient property returns TRUE if an account exists for the company."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.inheritable
        .DefaultValue = False
      End With
      .Add(blProp)

    End With
    ' Only one schema is added, and it is added once per call of this method.
    Me.Schemas.Add(schema)
  End Sub
  ''' <summary>
  ''' Gets property descriptors for the item type without needing an instance. It resolves the
  ''' concrete IGLCompany class through the same lookup InitializeClass uses.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim type As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLCompany))
    ' FlattenHierarchy together with Static and Public lets the search find a public shared
    ' PropertyDescriptors method declared on the item class or on any of its base classes.
    Dim method As System.Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", _
                                                    System.Reflection.BindingFlags.FlattenHierarchy _
                                                  Or System.Reflection.BindingFlags.Public _
                                                  Or System.Reflection.BindingFlags.Static)
    ' When the item class offers no such method, TypeDescriptor.GetProperties reads its public
    ' properties instead.
    If method Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(type)
    Else
      ' The target is Nothing because the method found is shared. Its return value is cast with
      ' DirectCast, so a method that returns another type raises InvalidCastException.
      Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function

#End Region

End Class
End Namespace
