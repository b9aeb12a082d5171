' Generated half of the GLIntercompanyAccounts collection. It adds typed wrappers over
' BusinessObjectCollection for reading, adding, creating and removing IGLIntercompanyAccount
' items, plus a Fill overload that filters by the three key values. InitializeSchema describes how
' each item property maps to a column of FGL_INTERCOMPANY_ACCOUNT or to a related account list. It
' names the schema after _ListInterface, so it depends on InitializeClass in the other half having
' set that field. The shared PropertyDescriptors defers to the item type's own descriptor method
' when one exists.
Option Strict On

Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace GeneralLedgerInfo
    Partial Public Class GLIntercompanyAccounts
        Inherits BusinessObjectCollection


        ''' <summary>
        ''' Returns Nothing for an index outside 0 to Count-1 instead of throwing; with three items,
        ''' indexes 3 and -1 both yield Nothing. And evaluates both comparisons, which does no harm
        ''' here because neither has side effects.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IGLIntercompanyAccount Implements IGLIntercompanyAccounts.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IGLIntercompanyAccount)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Resetting first drops criteria left by any earlier Fill, so only these three values
        ''' filter the load. They are the properties given KeyPosition 1, 2 and 3 in
        ''' InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal CompanyNumber As String, ByVal ExternalCompanyNumber As String) Implements IGLIntercompanyAccounts.Fill
            ' Fill the filter
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("CompanyNumber", CompanyNumber)
            Filter.Add("ExternalCompanyNumber", ExternalCompanyNumber)
            Fill()
        End Sub

        ''' <summary>
        ''' The index is computed as Count - 1, the last position after the base Add; adding to a
        ''' collection that held two items returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IGLIntercompanyAccount) As Integer Implements IGLIntercompanyAccounts.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        Public Overloads Function AddNew() As IGLIntercompanyAccount Implements IGLIntercompanyAccounts.AddNew
            Return CType(MyBase.AddNew(), IGLIntercompanyAccount)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this builds the item through BaseCreateNew and sets IsNewObjectFlag on it
        ''' before returning it as the typed interface.
        ''' </summary>
        Public Function CreateNew() As IGLIntercompanyAccount Implements IGLIntercompanyAccounts.CreateNew
            Dim tmp As IBusinessObject = MyBase.BaseCreateNew()
            tmp.IsNewObjectFlag = True
            Return CType(tmp, IGLIntercompanyAccount)
        End Function

        Public Overloads Sub Remove(ByVal Item As IGLIntercompanyAccount) Implements IGLIntercompanyAccounts.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds one Schema for the item type and registers it in Schemas at the end. Each
        ''' property info sets its name, column, type, caption and validation rules. Key positions 1
        ''' to 3 form the key from OrganizationId, CompanyNumber and ExternalCompanyNumber.
        ''' </summary>
        Protected Overloads Overrides Sub InitializeSchema()
            Dim o As ISchema = New Schema
            ' The schema name is the full name of the list interface, so _ListInterface must
            ' already have been set by InitializeClass, or this line fails on Nothing.
            o.Name = _ListInterface.FullName
            o.ItemCaption = "GL Intercompany Account"
            o.TableName = "FGL_INTERCOMPANY_ACCOUNT"
            o.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			Dim addedBy as StringValuePropertyInfo
			Dim addedOn as DateValuePropertyInfo
			Dim lastUpdatedBy as StringValuePropertyInfo
			Dim lastUpdatedOn as DateValuePropertyInfo
			Dim companyNumberInfo as CodePropertyInfo
			Dim concurrencyIdInfo as LongValuePropertyInfo
			Dim creditAccountCode as CodePropertyInfo
			Dim creditAccountList as ListPropertyInfo
			Dim debitAccountCode as CodePropertyInfo
			Dim debitAccountList as ListPropertyInfo
			Dim externalCompanyInfo as StringValuePropertyInfo
			Dim organizationIdInfo as StringValuePropertyInfo
            ' Organization ID is key part 1; it is required, holds at most 8 characters and is
            ' stored uppercase.
            organizationIdInfo = New StringValuePropertyInfo()
            With organizationIdInfo
                .Name = "OrganizationId"
		.ColumnName = "ORG_ID"
		.Type = GetType(String)
		.PropertyType = PropertyTypeEnum.Value
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
		.IsValueType = True
		.IsRequired = True
		.KeyPosition = 1
		.MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
		.AccessModifier = AccessModifiers.Public
		.TypeRef = "ORG"

            End With
            o.Add(organizationIdInfo)

            ' Of the four audit columns only AddedBy is required; the two user-name columns allow
            ' 20 uppercase characters, while the two date columns carry no length rule.
            addedBy = New StringValuePropertyInfo()
            With addedBy
                .Name = "AddedBy"
		.ColumnName = "ADDOPER"
		.Type = GetType(String)
		.PropertyType = PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
		.IsValueType = True
		.IsRequired = True
		.MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
		.AccessModifier = AccessModifiers.Public
		.TypeRef = "USER_ID"

            End With
            o.Add(addedBy)

            addedOn = New DateValuePropertyInfo()
            With addedOn
                .Name = "AddedOn"
		.ColumnName = "ADDDATE"
		.Type = GetType(Date)
		.PropertyType = PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
		.IsValueType = True
		.AccessModifier = AccessModifiers.Public
		.TypeRef = "datetime"

            End With
            o.Add(addedOn)

            lastUpdatedBy = New StringValuePropertyInfo()
            With lastUpdatedBy
                .Name = "ChangedBy"
		.ColumnName = "MODOPER"
		.Type = GetType(String)
		.PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
		.IsValueType = True
		.MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
		.AccessModifier = AccessModifiers.Public
		.TypeRef = "USER_ID"

            End With
            o.Add(lastUpdatedBy)

            lastUpdatedOn = New DateValuePropertyInfo()
            With lastUpdatedOn
                .Name = "ChangedOn"
		.ColumnName = "MODDATE"
		.Type = GetType(Date)
		.PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
		.IsValueType = True
		.AccessModifier = AccessModifiers.Public
		.TypeRef = "datetime"

            End With
            o.Add(lastUpdatedOn)

            ' Concurrency values are limited to the range 0 through 999999999999.
            concurrencyIdInfo = New LongValuePropertyInfo()
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
		.ColumnName = "CONCURRENCY_ID"
		.Type = GetType(Long)
		.PropertyType = PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
		.IsValueType = True
		.MinValue = 0
		.MaxValue = 999999999999
		.AccessModifier = AccessModifiers.Public
		.TypeRef = "CONCURRENCY_ID"

            End With
            o.Add(concurrencyIdInfo)

            ' External company number is key part 3; unlike OrganizationId it has no MaxLength or
            ' capitalization rule.
            externalCompanyInfo = New StringValuePropertyInfo()
            With externalCompanyInfo
                .Name = "ExternalCompanyNumber"
		.ColumnName = "EXTERNAL_COMPANY_NUMBER"
		.Type = GetType(String)
		.PropertyType = PropertyTypeEnum.Value
        .Caption = "External Company"
        .Description = "This value property displays the external company number."
		.IsValueType = True
		.IsRequired = True
		.KeyPosition = 3
		.AccessModifier = AccessModifiers.Public
		.TypeRef = "COMPANY_NUMBER"

            End With
            o.Add(externalCompanyInfo)

            ' Company number is key part 2, a code of type FGLCompanyLookup passed the ORG_ID
            ' parameter. It is marked read-only on update, so this key part is not editable once
            ' the row exists.
            companyNumberInfo = New CodePropertyInfo()
            With companyNumberInfo
                .Name = "CompanyNumber"
		.ColumnName = "COMPANY_NUMBER"
		.IsValueType = True
		.PropertyType = PropertyTypeEnum.Code
		.Type = GetType(FGLCompanyLookup)
        .Caption = "Company"
        .Description = "Company"
		.KeyPosition = 2
		.IsRequired = True
		.IsReadOnly.OnUpdate = True
		.AccessModifier = AccessModifiers.Public
			companyNumberInfo.Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID"))
            End With
            o.Add(companyNumberInfo)

            ' Debit and credit accounts are both codes of type AccountNumber. Each is built with
            ' the same class-code and function-code parameters plus an account parameter naming
            ' its own column, so the two differ only in that last parameter.
            debitAccountCode = New CodePropertyInfo()
            With debitAccountCode
                .Name = "DebitAccount"
		.ColumnName = "DEBIT_ACCOUNT"
		.IsValueType = True
		.PropertyType = PropertyTypeEnum.Code
		.Type = GetType(AccountNumber)
        .Caption = "Debit Account"
        .Description = "Debit Account"
		.IsRequired = True
		.AccessModifier = AccessModifiers.Public
			debitAccountCode.Parameters.Add(New CodeParameter("account_class_code", "A,L", false))
			debitAccountCode.Parameters.Add(New CodeParameter("account_function_code", "INTCOMP", false))
			debitAccountCode.Parameters.Add(New CodeParameter("account", "debit_account"))
            End With
            o.Add(debitAccountCode)

            creditAccountCode = New CodePropertyInfo()
            With creditAccountCode
                .Name = "CreditAccount"
		.ColumnName = "CREDIT_ACCOUNT"
		.IsValueType = True
		.PropertyType = PropertyTypeEnum.Code
		.Type = GetType(AccountNumber)
        .Caption = "Credit Account"
        .Description = "Credit Account"
		.IsRequired = True
		.AccessModifier = AccessModifiers.Public
			creditAccountCode.Parameters.Add(New CodeParameter("account_class_code", "A,L", false))
			creditAccountCode.Parameters.Add(New CodeParameter("account_function_code", "INTCOMP", false))
			creditAccountCode.Parameters.Add(New CodeParameter("account", "credit_account"))
            End With
            o.Add(creditAccountCode)

            ' Each of the two list properties links to at most one IGLAccountMaster, matched on
            ' OrganizationId and on the stored account code against Account; MinOccurs 0 allows no
            ' match. Neither sets a ColumnName, since they describe relations rather than table
            ' columns.
            creditAccountList = New ListPropertyInfo()
            With creditAccountList
                .Name = "CreditAccountInfo"
		.Type = GetType(IGLAccountMaster)
		.PropertyType = PropertyTypeEnum.List
        .Caption = "Credit Account Info"
        .Description = "This list property displays the credit card account information."
		.IsValueType = False
		.Relationship.TargetCollectionInterface = GetType(IGLAccountMasters)
		.Relationship.MinOccurs = 0
		.Relationship.MaxOccurs = 1
		.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
		.Relationship.Add(New RelationshipPair("CreditAccount", "Account"))
		.Relationship.RelationshipType = RelationshipTypeEnum.Composition
		.AccessModifier = AccessModifiers.Public

            End With
            o.Add(creditAccountList)

            debitAccountList = New ListPropertyInfo()
            With debitAccountList
                .Name = "DebitAccountInfo"
		.Type = GetType(IGLAccountMaster)
		.PropertyType = PropertyTypeEnum.List
        .Caption = "Debit Account Info"
        .Description = "This list property displays the debit account information."
		.IsValueType = False
		.Relationship.TargetCollectionInterface = GetType(IGLAccountMasters)
		.Relationship.MinOccurs = 0
		.Relationship.MaxOccurs = 1
		.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
		.Relationship.Add(New RelationshipPair("DebitAccount", "Account"))
		.Relationship.RelationshipType = RelationshipTypeEnum.Composition
		.AccessModifier = AccessModifiers.Public

            End With
            o.Add(debitAccountList)

            ' The schema is registered only after every property info has been added to it.
            Schemas.Add(o)
        End Sub
        
        ''' <summary>
        ''' Looks up a public shared PropertyDescriptors method on the concrete item type, including
        ''' one inherited through FlattenHierarchy, and calls it with no instance. If the type has
        ''' no such method, it falls back to TypeDescriptor.GetProperties, which applies no Bindable
        ''' filter or ordering.
        ''' </summary>
        Public Shared Overloads Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim meth As MethodInfo
            Dim typ1 As Type = App.GetAPITypeForInterface(GetType(IGLIntercompanyAccount))
            meth = typ1.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            If meth Is Nothing Then Return TypeDescriptor.GetProperties(typ1)
            Return CType(meth.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function
    End Class
End Namespace
