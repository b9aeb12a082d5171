' Exposes rows of the ADV_CONTRACT_VW database view as a typed, bindable list of
' IAdvertisingContractView items on top of BusinessObjectCollection. InitializeClass names the
' list, sets its namespace and resolves the list and item interfaces to concrete types through
' CALNENIX.Global.App.GetAPITypeForInterface, and InitializeSchema then maps every item property
' to a view column, all of them declared ReadOnly. Fill(ContractId) replaces the base filter with
' a single ContractId condition before calling the base Fill. The typed Item, Add, AddNew,
' CreateNew and Remove members only cast between the view interface and IBusinessObject around the
' matching base calls. The shared PropertyDescriptors resolves the item type without an instance
' and asks it for its descriptors.
Imports System.ComponentModel
Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Linq
Imports System.Runtime.Serialization

Namespace AdvertisingInfo

    ''' <summary> 
    ''' Advertising Contract View
    ''' </summary> 
    ''' <CodeParameters>
    ''' <CodeParameter Required="False" Type="" TypeRef="CONTRACT_STATUS"/>
    ''' </CodeParameters>
    <Serializable(), Description("A collection of Advertising Contract View objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class AdvertisingContractViewList
        Inherits BusinessObjectCollection
        Implements API.AdvertisingInfo.IAdvertisingContractViewList

        ''' <summary>
        ''' Default Constructor for the AdvertisingContractViewList
        ''' </summary>
        Public Sub New()
            ' Adds no state of its own; every field this class relies on is set later in
            ' InitializeClass.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor for the AdvertisingContractViewList including Organization Id and Organization Unit Id
        ''' </summary>
        ''' <param name="OrgId"></param>
        ''' <param name="OrgUnitId"></param>
        ''' <remarks></remarks>
        Public Sub New(OrgId As String, OrgUnitId As String)
            ' Forwards the organization scope to the base; the schema separately exposes the
            ' ORG_ID and ORG_UNIT_ID columns as OrganizationId and OrganizationUnitId.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Form used when the list belongs to a parent business object; InitializeClass only
            ' supplies a default name when Name is empty, so a name already held at that point is
            ' kept.
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' Deserialization constructor, needed because the class is marked Serializable; the
            ' stored state is handed straight to the base.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Records the list and item interfaces together with the concrete types the application
        ''' maps them to, so the base collection can work with implementation types while callers
        ''' see only the interfaces.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Name.Length is read directly, so Name is expected to be an empty string rather than
            ' Nothing when no name was given.
            If Me.Name.Length() = 0 Then
                Me.Name = "AdvertisingContractViewList"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AdvertisingInfo
            ' _ListInterface must be assigned before the lookup on the next statement, which reads
            ' it; InitializeSchema also uses its FullName as the schema name.
            _ListInterface = GetType(API.AdvertisingInfo.IAdvertisingContractViewList)
            ' Get the implementation type based on the list interface - this should be in the class factory defined in CALNENIXApp
            _ListType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ListInterface)
            ' As with the list, the item interface is stored first and then resolved to the
            ' implementation type the application registers for it.
            _ItemInterface = GetType(API.AdvertisingInfo.IAdvertisingContractView)
            ' Get the implementation type based on the object interface - this should be in the class factory defined in CALNENIXApp
            _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary> 
        ''' """A collection of Advertising Contract View objects"""
        ''' </summary> 
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.AdvertisingInfo.IAdvertisingContractView
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with three items,
                ' indexes 0 to 2 return items and 3 or -1 return Nothing. Because the property is
                ' Shadows, code holding a base-class reference still reaches the untyped base
                ' Item.
                If (((nIndex >= 0) _
                            And (nIndex < Me.Items.Count))) Then
                    Return CType(MyBase.Item(nIndex), API.AdvertisingInfo.IAdvertisingContractView)
                Else
                    Return Nothing
                End If

            End Get

        End Property

        ''' <summary> 
        ''' Populates the list of Item Item objects
        ''' </summary> 
        Overridable Overloads Sub Fill(ByVal ContractId As Long)

            ' Clears earlier criteria first, so calling Fill again with a different id does not
            ' combine with conditions left by the previous call.
            Me.Filter.Reset()

            ' Filter values are passed as strings, so ContractId 12345 becomes "12345" and is
            ' matched against the ContractId property, which the schema maps to CONTRACT_ID.
            Me.Filter.Add("ContractId", CStr(ContractId))

            ' The parameterless base Fill does the actual load using the filter just built.
            Me.Fill()

        End Sub

        ''' <summary> 
        ''' Adds the specified object to the list
        ''' </summary> 
        ''' <param name="Item">Item to be added</param> 
        Public Function Add(ByVal Item As API.AdvertisingInfo.IAdvertisingContractView) As Integer Implements API.AdvertisingInfo.IAdvertisingContractViewList.Add

            ' Casting to IBusinessObject selects the base Add overload rather than calling this
            ' method again.
            MyBase.Add(CType(Item, API.Core.IBusinessObject))
            ' Treats the last position as the new item's index; with four items already present,
            ' the added item is reported at index 4, which holds when the base appends to the end.
            Return Me.Count() - 1

        End Function

        ''' <summary> 
        ''' Adds a new object to the list
        ''' </summary> 
        ''' <returns>New Item Item</returns> 
        Shadows Function AddNew() As API.AdvertisingInfo.IAdvertisingContractView

            ' The base result is cast to the view interface, so it must be an instance of the
            ' implementation type resolved in InitializeClass or the cast throws
            ' InvalidCastException.
            Return CType(MyBase.AddNew, API.AdvertisingInfo.IAdvertisingContractView)

        End Function

        ''' <summary> 
        ''' Creates a new object which is not added to the list
        ''' </summary> 
        ''' <returns>New Item Item</returns> 
        Function CreateNew() As API.AdvertisingInfo.IAdvertisingContractView

            ' Unlike AddNew, the object is created by the base but never placed in this list.
            Dim Item As API.Core.IBusinessObject = MyBase.BaseCreateNew
            ' The new-object flag is set explicitly here before the object is handed back to the
            ' caller.
            Item.IsNewObjectFlag = True
            Return CType(Item, API.AdvertisingInfo.IAdvertisingContractView)

        End Function

        ''' <summary> 
        ''' Removes the specified object from the list
        ''' </summary> 
        ''' <param name="Item">Item to be removed</param> 
        Public Overloads Sub Remove(ByVal Item As API.AdvertisingInfo.IAdvertisingContractView)

            ' The cast selects the base Remove overload that takes IBusinessObject.
            MyBase.Remove(CType(Item, API.Core.IBusinessObject))

        End Sub

        ''' <summary>
        ''' Builds the single schema describing how item properties map onto the view's columns,
        ''' along with their types, ranges, formatting and lookup references.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema = New Schema

            ' Depends on InitializeClass having already set _ListInterface, otherwise FullName
            ' cannot be read.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Advertising Contract View"
            oSchema.TableName = "ADV_CONTRACT_VW"
            ' Marked as a view, matching the read-only access set on each property below.
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim l As New LongValuePropertyInfo
            With l
                .Name = "ContractId"
                .ColumnName = "CONTRACT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Contract Id"
                .Description = "Contract Id"
                .IsValueType = True
                .IsRequired = True
                ' ContractId is the only property given a key position, so it alone identifies a
                ' row in this schema.
                .KeyPosition = 1
                .MinValue = 0
                ' Allowed range is 0 to 999999999999, which fits within a Long.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(l)

            Dim s1 As New StringValuePropertyInfo
            With s1
                .Name = "AdvertiserMasterCustomerId"
                .ColumnName = "ADVERTISER_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Advertiser Master Customer Id"
                .Description = "Advertiser Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The length comes from the application's runtime parameters rather than a fixed
                ' number, so customer ids follow the configured size.
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                ' Chr(48) is the character "0", so ids are configured for left zero padding; with
                ' a configured length of 8, "1234" becomes "00001234", and upper-case
                ' capitalization is also set.
                .PaddingCharacter = Chr(48)
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(s1)

            Dim i1 As New IntegerValuePropertyInfo
            With i1
                .Name = "AdvertiserSubCustomerId"
                .ColumnName = "ADVERTISER_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Advertiser Sub Customer Id"
                .Description = "Advertiser Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' Sub customer ids default to 0 and are limited to 0 through 999.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(i1)

            Dim s2 As New StringValuePropertyInfo
            With s2
                .Name = "Advertiserlastfirstname"
                ' Name and ColumnName are written with different casing here, unlike the
                ' upper-case column names used for most other properties.
                .ColumnName = "AdvertiserLastFirstName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Advertiserlastfirstname"
                .Description = "Advertiserlastfirstname"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(s2)

            Dim s3 As New StringValuePropertyInfo
            With s3
                .Name = "Advertisername"
                .ColumnName = "AdvertiserName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Advertiser Name"
                .Description = "Advertisername"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "FULL_NAME"
                ' Only the properties with IsAvailableforAdvancedSearch set are offered for
                ' advanced search: the advertiser, agency and bill-to names, the bill-to master
                ' id, the current and linked contract ids, and the primary group flag.
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(s3)

            Dim s4 As New StringValuePropertyInfo
            With s4
                .Name = "AgencyMasterCustomerId"
                .ColumnName = "AGENCY_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Agency Master Customer Id"
                .Description = "Agency Master Customer Id"
                .IsValueType = True
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = Chr(48)
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(s4)

            ' Agency fields repeat the advertiser customer-id settings but are not required, and
            ' this sub id has a range but no default value.
            Dim i2 As New IntegerValuePropertyInfo
            With i2
                .Name = "AgencySubCustomerId"
                .ColumnName = "AGENCY_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Agency Sub Customer Id"
                .Description = "Agency Sub Customer Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(i2)

            Dim s5 As New StringValuePropertyInfo
            With s5
                .Name = "Agencyname"
                .ColumnName = "AgencyName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Agency Name"
                .Description = "Agencyname"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(s5)

            ' Both the effective and expiration dates are required, and neither is given a range
            ' or a default.
            Dim d As New DateValuePropertyInfo
            With d
                .Name = "EffectiveDate"
                .ColumnName = "EFFECTIVE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Effective Date"
                .Description = "Effective Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            oSchema.Add(d)

            Dim d1 As New DateValuePropertyInfo
            With d1
                .Name = "ExpirationDate"
                .ColumnName = "EXPIRATION_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Expiration Date"
                .Description = "Expiration Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            oSchema.Add(d1)

            Dim s6 As New StringValuePropertyInfo
            With s6
                .Name = "BillToMasterCustomerID"
                .ColumnName = "BILLTO_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Bill To Master Customer ID"
                .Description = "Bill To Master Customer ID"
                .IsValueType = True
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = Chr(48)
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(s6)

            Dim i3 As New IntegerValuePropertyInfo
            With i3
                .Name = "BillToSubCustomerId"
                .ColumnName = "BILLTO_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "BillTo Sub Customer Id"
                .Description = "Bill To Sub Customer ID"
                .IsValueType = True
                ' BillToSubCustomerId has a default of 0 but, unlike the other sub customer ids,
                ' no minimum or maximum.
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(i3)

            Dim s7 As New StringValuePropertyInfo
            With s7
                ' No MaxLength is set for the bill-to name, unlike the advertiser and agency
                ' names, which allow 80.
                .Name = "BillToCustomerName"
                .ColumnName = "BILLTONAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Bill To Customer Name"
                .Description = "Bill To Customer Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(s7)

            Dim l1 As New LongValuePropertyInfo
            With l1
                .Name = "CurrentContractId"
                .ColumnName = "CURRENT_CONTRACT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Current Contract Id"
                ' Described as holding the same value as ContractId, this column exists so
                ' searches can return the contracts that may be linked to the current one.
                .Description = "CurrentContractId is the same as Contract Id but this is used in search to fetch all Contarcts which can be linked ot the cuirrent contract."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(l1)

            Dim l2 As New LongValuePropertyInfo
            With l2
                .Name = "LinkedContractId"
                ' Maps to LINKED_TO_CONTRACT_ID, which the description calls the parent contract
                ' id.
                .ColumnName = "LINKED_TO_CONTRACT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Linked Contract Id"
                .Description = "Linked to contract Id indactes the parent contract id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(l2)

            ' Typed as Boolean, with TypeRef YES_NO, even though the description refers to a 'Y'
            ' value for primary group contracts.
            Dim b As New BooleanValuePropertyInfo
            With b
                .Name = "PrimaryGroupContractFlag"
                .ColumnName = "PRIMARY_CONTRACT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Primary Group Contract Flag"
                .Description = "PrimaryGroupContractFlag when set 'Y'  cna have other Contracts poinitng to this contract"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(b)

            Dim s8 As New StringValuePropertyInfo
            With s8
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "OrganizationId"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                ' Organization ids are forced to upper case and have no MaxLength or padding.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            oSchema.Add(s8)

            Dim s9 As New StringValuePropertyInfo
            With s9
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "OrganizationUnitId"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            oSchema.Add(s9)

            ' A code property rather than a data property; its type is AppCode and its values are
            ' resolved through the parameters added below.
            Dim c1 As New CodePropertyInfo
            With c1
                .Name = "ContractStatusCode"
                .ColumnName = "CONTRACT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Contract Status"
                .Description = "Contract Status"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly

                ' The "Type" parameter set to CONTRACT_STATUS with False matches the CodeParameter
                ' declared in the class documentation, which has Required="False" and TypeRef
                ' CONTRACT_STATUS.
                .Parameters.Add(New CodeParameter("Type", "CONTRACT_STATUS", False))
            End With
            oSchema.Add(c1)
            ' The schema is registered only after all properties have been added.
            Schemas.Add(oSchema)

        End Sub

        '''	<summary>
        ''' Returns the property descriptors
        '''	</summary>
        '''	<returns>The collection of propery descriptors for the predicate types for this object</returns>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Repeats the item-type lookup from InitializeClass because a Shared method cannot
            ' read the instance field _ItemType.
            Dim t As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(API.AdvertisingInfo.IAdvertisingContractView))
            ' FlattenHierarchy lets a public static PropertyDescriptors method declared on a base
            ' class of the implementation type be found as well.
            Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                ' If no such method exists, the public properties of the implementation type are
                ' reflected through TypeDescriptor instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Invoked with Nothing as the target because the method is static, and with no
                ' arguments.
                Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

    End Class

End Namespace
