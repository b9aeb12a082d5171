' Defines the collection class for fundraising appeal records and declares the schema that maps
' each appeal onto the FND_APPEAL table. InitializeClass records the list and item interfaces and
' resolves their concrete types through [Global].App. InitializeSchema then builds one Schema
' object holding key, value, code, child-list and reference properties, and adds it to Schemas.
' The public members are thin typed wrappers over BusinessObjectCollection: Fill loads rows
' through a three-part key filter, and Item, Add, AddNew, CreateNew and Remove cast between
' IFundRaisingAppeal and the untyped base members.
#Region " Imports "
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
#End Region

Namespace FundRaisingInfo

    ''' <summary>
    ''' Strongly typed collection of IFundRaisingAppeal items. It is marked Serializable and
    ''' list-bindable so it can be serialized and bound to data-bound UI. The base class supplies
    ''' storage, filtering and loading, while this class supplies the appeal-specific schema and
    ''' typed access.
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.Description("A collection of FundRaisingAppeal objects."), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True)> _
    Public Class FundRaisingAppeals
        Inherits BusinessObjectCollection
        Implements IFundRaisingAppeals

#Region " Business Methods "

#Region " Constructors "


        ''' <summary>
        ''' Creates a new list object.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and org unit context to the base collection unchanged. This
        ''' constructor applies no Filter itself; Fill sets the key filter separately.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds the collection under a name and a parent business object, both handed to the base
        ''' constructor as given.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; because the class is marked Serializable, the serializer
        ''' calls this signature with the stored state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' This constructor is required to handle deserialization
            MyBase.new(info, context)
        End Sub

#End Region

#Region "Class Level Variables"

        ''' <summary>
        ''' Supplies the class-level type information the base collection works from, overriding the
        ''' base hook. The list and item fields hold interfaces, and the concrete API types are
        ''' looked up from them, so this class never names an implementation type directly.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            'Name of the collection class
            If Me.Name.Length = 0 Then Name = "FundRaisingAppeals"

            'Set namespace and use to get list and item type objects
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            ' Mapping the interface to a concrete type at runtime means whatever [Global].App
            ' registers for IFundRaisingAppeals becomes _ListType; the schema name in
            ' InitializeSchema is also taken from this interface.
            _ListInterface = GetType(IFundRaisingAppeals)
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            ' The item type is resolved the same way from IFundRaisingAppeal. Item, AddNew and
            ' CreateNew all cast to this interface, so a registered type must implement it or
            ' those casts throw InvalidCastException.
            _ItemInterface = GetType(IFundRaisingAppeal)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#End Region

#Region " Shared Methods "


#Region " PropertyDescriptors "

        ''' <summary>
        ''' Returns the property descriptors of the appeal item type without needing an instance,
        ''' for use by designers and binding code. It first looks for a public static
        ''' PropertyDescriptors method on the resolved item type and invokes it. If that type has
        ''' none, it falls back to the standard TypeDescriptor reflection over the type's public
        ''' properties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim mi As System.Reflection.MethodInfo
            ' The item type is resolved here again from the interface rather than read from
            ' _ItemType, because this method is Shared and has no instance whose InitializeClass
            ' has run.
            Dim itemType As System.Type = [Global].App.GetAPITypeForInterface(GetType(IFundRaisingAppeal))
            ' FlattenHierarchy together with Static lets GetMethod find a public shared
            ' PropertyDescriptors declared on a base class of the item type, not only on the item
            ' type itself.
            mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' A null MethodInfo means no such static method exists anywhere in the hierarchy, so
            ' the generic descriptors are returned instead.
            If mi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If
            ' Nothing is passed as the target because the method is static, and Nothing as the
            ' argument list because the method takes no parameters.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

#Region "Schema"


        ''' <summary>
        ''' Typed indexer that hides the base indexer. An index outside the list returns Nothing
        ''' instead of throwing; with three items, indexes 0 to 2 return appeals, while -1 or 3
        ''' return Nothing. Callers must therefore check for Nothing rather than catch an exception.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingAppeal Implements IFundRaisingAppeals.Item
            Get
                ' Both bounds are tested with And, so both comparisons are always evaluated; that
                ' is harmless here because neither has side effects.
                If (nIndex >= 0) And (nIndex < Items.Count) Then
                    Return (CType(MyBase.Item(nIndex), IFundRaisingAppeal))
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the appeals that match one organization, org unit and appeal code. The three names
        ''' added to Filter are the property names given key positions 1 to 3 in InitializeSchema,
        ''' so this is a lookup by full key.
        ''' </summary>
        Public Overridable Shadows Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Appeal As String) Implements IFundRaisingAppeals.Fill

            ' Reset must come first: without it, the criteria from an earlier Fill would remain in
            ' Filter alongside the new ones, and the load could return the wrong rows.
            Me.Filter.Reset()
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("Appeal", Appeal)
            ' With the filter set, the base Fill does the actual retrieval; this override only
            ' shapes the criteria.
            MyBase.Fill()

        End Sub


        ''' <summary>
        ''' Adds an existing appeal and reports its position as Count - 1, which is the last index
        ''' after the base Add. For example, a list of 4 items grows to 5 and the method returns 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IFundRaisingAppeal) As Integer Implements IFundRaisingAppeals.Add

            MyBase.Add(Item)
            Return Me.Count - 1

        End Function


        ''' <summary>
        ''' Has the base collection create and add a new item, then narrows the untyped result to
        ''' IFundRaisingAppeal for callers of the interface.
        ''' </summary>
        Public Shadows Function AddNew() As IFundRaisingAppeal Implements IFundRaisingAppeals.AddNew

            Return CType(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)

        End Function

        ''' <summary>
        ''' Obtains a fresh object from BaseCreateNew and sets its IsNewObjectFlag explicitly before
        ''' returning it, so the object is marked as new. The IBusinessObject result is converted
        ''' implicitly to IFundRaisingAppeal on return, which relies on the resolved item type
        ''' implementing that interface.
        ''' </summary>
        Public Function CreateNew() As IFundRaisingAppeal Implements IFundRaisingAppeals.CreateNew
            Dim obj As IBusinessObject
            obj = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return obj
        End Function


        ''' <summary>
        ''' Typed removal that passes the item straight through to the base Remove; it adds no
        ''' checks of its own.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IFundRaisingAppeal) Implements IFundRaisingAppeals.Remove

            MyBase.Remove(Item)

        End Sub

#Region " InitializeSchema "

        ''' <summary>
        ''' Declares the full mapping of an appeal: its table, its three-part key, its value columns
        ''' with lengths, ranges and defaults, its code lookups, its child lists and its references
        ''' to related records. Each property is configured inside a With block and added to pi in
        ''' turn; the finished schema is then registered on the collection. Property names here must
        ''' match those used elsewhere, such as the three names Fill puts into Filter.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' One set of typed property-info variables is declared up front. Each variable is
            ' reassigned to a new instance before it is configured, so no settings carry over from
            ' one property to the next.
            Dim pi As ISchema
            Dim objPI As ListPropertyInfo
            pi = New Schema()

            'Schema definition
            pi.Name = _ListInterface.FullName
            ' ItemCaption is the display label for a single item, while Name holds the list
            ' interface's full type name.
            pi.ItemCaption = "FundRaising Appeal"
            ' All ColumnName values that follow are columns of this table, which is declared as a
            ' plain table rather than another kind of database object.
            pi.TableName = "FND_APPEAL"
            pi.DatabaseObjectType = DatabaseObjectTypeEnum.Table


#Region " Property Declarations "


            Dim propString As StringValuePropertyInfo
            Dim propBoolean As BooleanValuePropertyInfo
            Dim propDate As DateValuePropertyInfo
            Dim propCode As CodePropertyInfo
            Dim propParm As Core.ICodeParameter
            Dim propLong As LongValuePropertyInfo
            Dim propDecimal As DecimalValuePropertyInfo
            Dim propInteger As IntegerValuePropertyInfo
#Region " Keyfields "


            'Organization Id
            propString = New StringValuePropertyInfo()
            ' First key part: KeyPosition 1 puts the organization first in the composite key
            ' (OrganizationId, OrganizationUnitId, Appeal), matching the order Fill adds its
            ' filters. IsReadOnly.OnUpdate keeps key values fixed once the record exists, so an
            ' update cannot move it to another key.
            With propString
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                ' Uppercase capitalization is applied to each of the three key strings; Campaign
                ' and the audit user ids use the same rule.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "ORG"
            End With
            pi.Add(propString)
            'OrgUnit Id
            propString = New StringValuePropertyInfo()
            ' Second key part, configured like the organization id with the same 8-character limit
            ' and the same ORG type reference.
            With propString
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "ORG"
            End With

            pi.Add(propString)


            propString = New StringValuePropertyInfo()
            ' Third key part, the appeal code itself, and the only key part offered for advanced
            ' search.
            With propString
                .Name = "Appeal"
                .ColumnName = "APPEAL"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Appeal"
                .Description = "This value property displays the appeal."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' The pattern allows 1 to 24 word characters (letters, digits, underscore) and
                ' nothing else, which agrees with MaxLength 24. For example "SPRING_2" passes,
                ' while "SPRING 2" fails because of the space, and an empty value fails because at
                ' least one character is needed.
                .ValidationExpression = "^([\w]{1,24})$"
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "APPEAL_CODE"
                .IsAvailableforAdvancedSearch = True
            End With
            pi.Add(propString)


#End Region

#End Region

#Region " Add value properties "


            'Description
            propString = New StringValuePropertyInfo()
            ' Required description column of at most 50 characters, searchable in advanced search.
            With propString
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            pi.Add(propString)


            'ActiveFlag
            propBoolean = New BooleanValuePropertyInfo()
            ' Defaults to True, so a newly built appeal is active unless the flag is cleared.
            With propBoolean
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With

            pi.Add(propBoolean)


            'BeginDate
            propDate = New DateValuePropertyInfo()
            With propDate
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                ' DateTime.Today is read once, when InitializeSchema runs, so the default stored
                ' in the schema is the date the schema was built and not the date each appeal is
                ' later created.
                .DefaultValue = System.DateTime.Today
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With

            pi.Add(propDate)


            'EndDate
            propDate = New DateValuePropertyInfo()
            ' Unlike BeginDate, the end date has no default and is not required, so it may be left
            ' empty.
            With propDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            pi.Add(propDate)


            'GoalAmount
            propDecimal = New DecimalValuePropertyInfo()
            ' Required goal amount that defaults to 0. The range runs from 0 to 9999999999999.99,
            ' that is 13 whole digits and 2 decimal places, so negative goals are out of range.
            With propDecimal
                .Name = "GoalAmount"
                .ColumnName = "GOAL_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Goal Amount"
                .Description = "This value property displays the goal amount."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "AMOUNT"
            End With

            pi.Add(propDecimal)


            'SuggestedAmount
            propDecimal = New DecimalValuePropertyInfo()
            ' Suggested amount with the same required flag, default and range as the goal amount.
            With propDecimal
                .Name = "SuggestedAmount"
                .ColumnName = "SUGGESTED_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Suggested"
                .Description = "This value property displays the suggested amount."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "AMOUNT"
            End With

            pi.Add(propDecimal)


            'Notes
            propString = New StringValuePropertyInfo()
            ' Optional free-text notes of up to 2000 characters.
            With propString
                .Name = "Notes"
                .ColumnName = "NOTES"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Notes"
                .Description = "This value property displays any notes."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "COMMENTS_LONG"
            End With
            pi.Add(propString)

#Region " Auditing "

            'Added By
            propString = New StringValuePropertyInfo()
            ' Audit fields record who added or changed the record and when. AddedBy is the only
            ' one marked required; ChangedBy, AddedOn and ChangedOn are optional.
            With propString
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "USER_ID"
            End With

            pi.Add(propString)

            'Added On
            propDate = New DateValuePropertyInfo()
            With propDate
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "datetime"
            End With

            pi.Add(propDate)

            'Changed By
            propString = New StringValuePropertyInfo()
            ' ChangedBy follows the AddedBy rules (20 characters, uppercase) but is not required.
            With propString
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "USER_ID"
            End With

            pi.Add(propString)

            'Changed On
            propDate = New DateValuePropertyInfo()
            With propDate
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "datetime"
            End With

            pi.Add(propDate)

#End Region

#Region " ConcurrencyControl "

            propLong = New LongValuePropertyInfo()
            ' Concurrency id stored as Int64, limited to 0 through 999999999999, a 12-digit range.
            With propLong
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "CONCURRENCY_ID"
            End With

            pi.Add(propLong)

#End Region


            'InTributeToDescription
            propString = New StringValuePropertyInfo()
            ' Optional free text of at most 255 characters.
            With propString
                .Name = "InTributeToDescription"
                .ColumnName = "IN_TRIBUTE_TO_DESCR"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "In Tribute To Description"
                .Description = "This value property displays a description of the appeal."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "LONG_DESCRIPTION"
            End With
            pi.Add(propString)


            'InTributeToMasterCustomer
            propString = New StringValuePropertyInfo()
            ' The maximum length is not fixed: it is read from the application runtime parameter
            ' CustomerIDLength and converted with CInt when the schema is built, so a later change
            ' to that parameter does not alter an already built schema. The value is uppercased
            ' and set for left padding with the character '0' and an empty prefix.
            With propString
                .Name = "InTributeToMasterCustomer"
                .ColumnName = "IN_TRIBUTE_TO_MAST_CUST"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "In Tribute To"
                .Description = "This value property displays the master customer ID of the customer to whom the appeal is in intribute of."
                .IsValueType = True
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            pi.Add(propString)


            'InTributeToSubCustomer
            propInteger = New IntegerValuePropertyInfo()
            ' Sub customer number that goes with InTributeToMasterCustomer; together the two
            ' locate the customer loaded by InTributeToCustomerInfo. It is required with default
            ' 0, and its range of -999 to 999 admits negative values.
            With propInteger
                .Name = "InTributeToSubCustomer"
                .ColumnName = "IN_TRIBUTE_TO_SUB_CUST"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "In Tribute To"
                .Description = "This value property displays the sub customer ID of the customer to whom the appeal is in tribute of."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "SUB_SEQUENCE"
            End With

            pi.Add(propInteger)


            'TributePrimaryContactMasterCustomer
            propString = New StringValuePropertyInfo()
            ' Master customer id of the tribute's primary contact, configured with the same
            ' runtime length, uppercase rule and zero padding as InTributeToMasterCustomer.
            With propString
                .Name = "TributePrimaryContactMasterCustomer"
                .ColumnName = "TRIBUTE_PRIMARY_CONT_MAST_CUST"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Tribute Primary Contact"
                .Description = "This value property displays the master customer ID of the primary contact of the appeal."
                .IsValueType = True
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            pi.Add(propString)


            'TributePrimaryContactSubCustomer
            propInteger = New IntegerValuePropertyInfo()
            ' Sub customer number of the primary contact. Its range is 0 to 999, so unlike
            ' InTributeToSubCustomer it does not accept negative values.
            With propInteger
                .Name = "TributePrimaryContactSubCustomer"
                .ColumnName = "TRIBUTE_PRIMARY_CONT_SUB_CUST"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Tribute Primary Contact"
                .Description = "This value property displays the sub customer ID of the primary contact of the appeal."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "SUB_SEQUENCE"
            End With

            pi.Add(propInteger)


            'TributePrimaryContactAddressId
            propLong = New LongValuePropertyInfo()
            ' Address id of the primary contact. It sets only a maximum of 999999999999 and no
            ' minimum, and it forms part of the four-part match used by
            ' TributePrimaryContactAddressInfo.
            With propLong
                .Name = "TributePrimaryContactAddressId"
                .ColumnName = "TRIBUTE_PRIMARY_CONT_ADDRESS_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Tribute Primary Contact Address Id"
                .Description = "This value property displays the address ID of the primary contact for the appeal."
                .IsValueType = True
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "NUMERIC_ID"
            End With

            pi.Add(propLong)

            'Campaign
            propString = New StringValuePropertyInfo()
            ' Campaign code, up to 24 uppercase characters. It is the third match field of
            ' CampaignInfo, which finds the related campaign record.
            With propString
                .Name = "Campaign"
                .ColumnName = "CAMPAIGN"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Campaign"
                .Description = "This value property displays the campaign."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ContextOnly
                .TypeRef = "CAMPAIGN_CODE"
                .IsAvailableforAdvancedSearch = True
            End With

            pi.Add(propString)

#End Region

#Region " Add code properties "


            'AppealClassCode
            propCode = New CodePropertyInfo()
            ' Code properties hold an AppCode, and their parameters narrow which codes are valid.
            ' Here Subsystem FND and Type APPEAL_CLASS select the appeal class list. This is the
            ' only code property marked required.
            With propCode
                .Name = "AppealClassCode"
                .ColumnName = "APPEAL_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Appeal Class"
                .Description = "This code property displays the Appeal Class codes."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ContextOnly

                propParm = New CodeParameter("Subsystem", "FND", False)
                .Parameters.Add(propParm)
                propParm = New CodeParameter("Type", "APPEAL_CLASS", False)
                .Parameters.Add(propParm)

            End With
            pi.Add(propCode)

            'TributeTypeCode
            propCode = New CodePropertyInfo()
            ' Optional tribute type code taken from the FND subsystem's TRIBUTE_TYPE codes.
            With propCode
                .Name = "TributeTypeCode"
                .ColumnName = "TRIBUTE_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Tribute Type"
                .Description = "This code property displays the Tribute Type codes."
                .AccessModifier = AccessModifiers.ContextOnly

                propParm = New CodeParameter("Subsystem", "FND", False)
                .Parameters.Add(propParm)
                propParm = New CodeParameter("Type", "TRIBUTE_TYPE", False)
                .Parameters.Add(propParm)

            End With
            pi.Add(propCode)

            'TributePrimaryContactAddressTypeCode
            propCode = New CodePropertyInfo()
            ' Address type codes come from the CUS subsystem, not FND, because they describe
            ' customer addresses. This value is also the fourth match field of
            ' TributePrimaryContactAddressInfo.
            With propCode
                .Name = "TributePrimaryContactAddressTypeCode"
                .ColumnName = "TRIBUTE_PRIMARY_CONT_ADDRESS_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Tribute Primary Contact Address Type"
                .Description = "This code property displays the Tribute Primary Contact Address Type codes."
                .AccessModifier = AccessModifiers.ContextOnly

                propParm = New CodeParameter("Subsystem", "CUS", False)
                .Parameters.Add(propParm)
                propParm = New CodeParameter("Type", "ADDRESS_TYPE", False)
                .Parameters.Add(propParm)

            End With
            pi.Add(propCode)

            'DefaultSoftCreditAckStandardLetterId
            propCode = New CodePropertyInfo()
            ' This property and the next both draw from FNDStandardLetterList rather than AppCode.
            ' Only the SoftCreditFlag parameter separates them: "Y" selects the soft-credit
            ' letters here, and "N" selects the hard-credit letters below.
            With propCode
                .Name = "DefaultSoftCreditAckStandardLetterId"
                .ColumnName = "DEFAULT_SOFT_CREDIT_ACK_STANDARD_LETTER_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(FNDStandardLetterList)
                .Caption = "Default Soft Credit Standard Letter"
                .Description = "This code property displays the default thank-you soft credit standard letter code."
                .AccessModifier = AccessModifiers.ContextOnly
                propParm = New CodeParameter("SoftCreditFlag", "Y", False)
                .Parameters.Add(propParm)
            End With
            pi.Add(propCode)

            'DefaultHardCreditAckStandardLetterId
            propCode = New CodePropertyInfo()
            With propCode
                .Name = "DefaultHardCreditAckStandardLetterId"
                .ColumnName = "DEFAULT_HARD_CREDIT_ACK_STANDARD_LETTER_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(FNDStandardLetterList)
                .Caption = "Default Hard Credit Standard Letter"
                .Description = "This code property displays the default thank-you hard credit standard letter code."
                .AccessModifier = AccessModifiers.ContextOnly
                propParm = New CodeParameter("SoftCreditFlag", "N", False)
                .Parameters.Add(propParm)
            End With
            pi.Add(propCode)

            'DefaultSalutationCode
            propCode = New CodePropertyInfo()
            ' Default salutation drawn from the CUS subsystem's CUS_SALUTATION codes.
            With propCode
                .Name = "DefaultSalutationCode"
                .ColumnName = "DEFAULT_SALUTATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Default Salutation"
                .Description = "This code property displays the default salutation type code."
                .AccessModifier = AccessModifiers.ContextOnly

                propParm = New CodeParameter("Subsystem", "CUS", False)
                .Parameters.Add(propParm)
                propParm = New CodeParameter("Type", "CUS_SALUTATION", False)
                .Parameters.Add(propParm)

            End With
            pi.Add(propCode)

            'DefaultAckLetterSignorCode
            propCode = New CodePropertyInfo()
            ' Default letter signor drawn from the FND subsystem's ACK_LETTER_SIGNOR codes.
            With propCode
                .Name = "DefaultAckLetterSignorCode"
                .ColumnName = "DEFAULT_ACK_LETTER_SIGNOR_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Default Signor"
                .Description = "This code property displays the default letter signor code."
                .AccessModifier = AccessModifiers.ContextOnly

                propParm = New CodeParameter("Subsystem", "FND", False)
                .Parameters.Add(propParm)
                propParm = New CodeParameter("Type", "ACK_LETTER_SIGNOR", False)
                .Parameters.Add(propParm)

            End With
            pi.Add(propCode)
#End Region

#Region " AddList Properties "

            'Activities
            objPI = New ListPropertyInfo()
            ' Child list declared as an aggregation owned by the appeal. The three relationship
            ' pairs match each child's OrganizationId, OrganizationUnitId and Appeal to the
            ' appeal's key of the same names, and they are flagged OnCreate for value propagation.
            ' MinOccurs and MaxOccurs are both 0 on every child list, while each single reference
            ' below uses a MaxOccurs of 1.
            With objPI
                .Name = "Activities"
                .Type = GetType(IFundRaisingAppealActivities)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = ""
                .Description = "This list property displays the activities."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingAppealActivities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)
            'Premiums
            objPI = New ListPropertyInfo()
            ' Premiums use the same three-field key match and OnCreate flag as Activities.
            With objPI
                .Name = "Premiums"
                .Type = GetType(IFundRaisingAppealPremiums)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = ""
                .Description = "This list property displays the premiums."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingAppealPremiums)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)

            'PlannedGivings
            objPI = New ListPropertyInfo()
            ' Planned givings are linked by the same key triple with OnCreate propagation.
            With objPI
                .Name = "PlannedGivings"
                .Type = GetType(IFundRaisingPlannedGivings)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = ""
                .Description = "This list property displays the planned givings."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingPlannedGivings)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)

            'Proposals
            objPI = New ListPropertyInfo()
            ' Proposals are linked by the same key triple with OnCreate propagation.
            With objPI
                .Name = "Proposals"
                .Type = GetType(IFundRaisingProposals)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = ""
                .Description = "This list property displays the proposals."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingProposals)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)

            'MarkettingMailMasters
            objPI = New ListPropertyInfo()
            ' This child list uses an interface from the marketing namespace, yet it is still
            ' keyed by the appeal's three key fields.
            With objPI
                .Name = "MarketingMailMasters"
                .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = ""
                .Description = "This list property displays the marketing mail masters."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)
            'Products
            objPI = New ListPropertyInfo()
            ' The product list comes from the product namespace and is likewise matched through
            ' OrganizationId, OrganizationUnitId and Appeal.
            With objPI
                .Name = "Products"
                .Type = GetType(CALNENIX.API.ProductInfo.IProducts)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = ""
                .Description = "This list property displays the products."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)

#End Region


#Region " AddObject Properties "

            'InTributeToCustomerInfo
            objPI = New ListPropertyInfo()
            ' A single related record declared as a reference, not owned by the appeal. Type is
            ' the single customer interface and TargetCollectionInterface is the customer
            ' collection, and at most one match is allowed (MaxOccurs 1). The appeal's master and
            ' sub customer fields are matched to the customer's MasterCustomerId and
            ' SubCustomerId.
            With objPI
                .Name = "InTributeToCustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = "In Tribute To Customer Information"
                .Description = "This list property displays the customer information about the customer to which the fund is in tribute to."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("InTributeToMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("InTributeToSubCustomer", "SubCustomerId", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)

            'TributePrimaryContactCustomerInfo
            objPI = New ListPropertyInfo()
            ' Same pattern as InTributeToCustomerInfo, but matched through the primary contact's
            ' master and sub customer fields.
            With objPI
                .Name = "TributePrimaryContactCustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = "Tribute Primary Contact Customer Info"
                .Description = "This list property displays the contact information of the customer who is tribute fund's primary contact."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("TributePrimaryContactMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("TributePrimaryContactSubCustomer", "SubCustomerId", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)

            'TributePrimaryContactAddressInfo
            objPI = New ListPropertyInfo()
            ' The address is found by four pairs: the contact's master and sub customer ids plus
            ' the address id and address type code. An appeal whose address fields are empty
            ' therefore has nothing to match.
            With objPI
                .Name = "TributePrimaryContactAddressInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = "Tribute Primary Contact Address Information"
                .Description = "This list property displays the address information of the customer who is tribute fund's primary contact."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("TributePrimaryContactMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("TributePrimaryContactSubCustomer", "SubCustomerId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("TributePrimaryContactAddressId", "CustomerAddressId", True, ValuePropogationFlags.OnCreate))
                .Relationship.Add(New RelationshipPair("TributePrimaryContactAddressTypeCode", "AddressTypeCode", True, ValuePropogationFlags.OnCreate))
                .Relationship.RelationshipType = RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)

            'CampaignInfo
            objPI = New ListPropertyInfo()
            ' Unlike every other relationship here, the campaign pairs use
            ' ValuePropogationFlags.None. The campaign is an independent record looked up by
            ' organization, org unit and Campaign, so no values are flagged for propagation to it.
            With objPI
                .Name = "CampaignInfo"
                .Type = GetType(IFundRaisingCampaign)
                .PropertyType = PropertyTypeEnum.FullListProperty
                .Caption = ""
                .Description = "This list property displays information about the fundraising campaign."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingCampaigns)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.Reference
                .AccessModifier = AccessModifiers.ContextOnly
            End With
            pi.Add(objPI)

#End Region

            'push the schema into the collection
            Schemas.Add(pi)

        End Sub

#End Region
#End Region
#End Region

    End Class 'FundRaisingAppeals
End Namespace
