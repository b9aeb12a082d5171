' Holds a typed list of fund-raising fund records on top of the shared BusinessObjectCollection
' base, which does the storing, loading, adding and removing. This class narrows those operations
' to the IFundRaisingFund interface. InitializeClass names the collection and resolves its
' concrete list and item classes from interfaces. InitializeSchema then describes the FND_FUND
' table column by column, including a three-part key and the related lists that hang off each
' fund, and reads the _ListInterface field that InitializeClass assigns. Fill(org, unit, fund)
' rebuilds the inherited Filter from the three key values before calling the base Fill, and the
' shared PropertyDescriptors reflects on the resolved item class.
Namespace FundRaisingInfo
'''<summary>
'''A collection of FundRaisingFund objects.
'''</summary>
<Serializable(), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.ListBindable(True),  _
 System.ComponentModel.Description("A collection of FundRaisingFund objects.")> _
Public Class FundRaisingFunds
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFunds

#Region "  Constructors  "
    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base class, so Name starts however the
    ''' base leaves it and InitializeClass supplies the default name when it is empty.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization-unit scope straight to the base constructor; this
    ''' class keeps no copy of either value.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a named collection that belongs to a parent business object. A non-empty Name given
    ''' here survives InitializeClass, which only substitutes "FundRaisingFunds" when the name has
    ''' length zero.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor in the standard SerializationInfo/StreamingContext shape, which
    ''' the Serializable attribute on the class relies on; the base restores the state and this
    ''' class adds nothing.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "  Class Initialization  "

    ''' <summary>
    ''' Overrides the base initialization hook to fix this collection's identity: default name,
    ''' namespace, and the interface and concrete types for both the list and its items.
    ''' InitializeSchema reads _ListInterface, so it depends on this method having run first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, e.g. a collection built with Name "Funds" keeps "Funds",
        ' while one built with the parameterless constructor ends up as "FundRaisingFunds" if the
        ' base leaves its name empty.
        If Name.Length = 0 Then Name = "FundRaisingFunds"
        CalnenixNameSpace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
        ' Only the interfaces are hard-coded; the concrete list class is whatever the
        ' application's interface lookup returns, so callers should depend on IFundRaisingFunds
        ' rather than on this class name.
        _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
        ' The item class is resolved the same way as the list class, from the IFundRaisingFund
        ' interface assigned on the line above.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "  Custom Methods  "

    ''' <summary>
    ''' Shadows the base Item by name, so the typed getter applies only when the variable is
    ''' declared as this class or as IFundRaisingFunds; code holding the base type still reaches the
    ''' base member. An out-of-range index yields Nothing instead of an exception.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingFund Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFunds.Item
        Get
            ' Bounds check against the underlying Items list, e.g. with 3 items, indexes 0 to 2
            ' return a fund while -1 or 3 fall through to Nothing. Callers must test for Nothing
            ' rather than catch an exception.
            If nIndex >= 0 And nIndex < Items.Count Then
                ' The base item is narrowed with CType; this succeeds for objects of the item
                ' class resolved in InitializeClass, which implements IFundRaisingFund.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the funds that match one organization, organization unit and fund code. The three
    ''' filter names are the property names that InitializeSchema gives key positions 1, 2 and 3, so
    ''' the filter covers the whole declared key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As System.String, ByVal OrganizationUnitId As System.String, ByVal Fund As System.String)
        ' Clears the inherited filter before the three criteria are added, so the query runs on
        ' these values only and not on criteria left over from an earlier fill on the same
        ' collection.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' The fund value goes into the filter as given; the uppercase rule and the one-to-24
        ' word-character pattern declared for Fund in the schema are not applied in this method.
        Filter.Add("Fund", Fund)
        ' The parameterless base Fill does the actual loading, using the filter built just above;
        ' this overload is only a convenience that prepares the criteria.
        Fill()
    End Sub
	
	''' <summary>
	''' Typed add that returns the new item's position as Count - 1, the last index after the add,
	''' e.g. adding to a collection of 4 funds returns 4 once the count has become 5.
	''' </summary>
	Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingFund) As Integer
		' DirectCast to IBusinessObject raises InvalidCastException at run time if the passed
		' object does not implement that interface, so only business objects can enter the list.
		MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
		Return Count - 1
	End Function
	
	''' <summary>
	''' Typed wrapper over the base AddNew; the base creates the object, and this method only
	''' narrows the result to IFundRaisingFund.
	''' </summary>
	Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
		Return CType(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
	End Function
	
	''' <summary>
	''' Unlike AddNew, this goes through BaseCreateNew and then explicitly sets IsNewObjectFlag
	''' before handing the object back, so the caller receives an object already marked as new.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
		Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
		' The flag is set here on the general IBusinessObject reference, before the cast to the
		' fund interface on the next line.
		obj.IsNewObjectFlag = True
		Return CType(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
	End Function
	
	''' <summary>
	''' Typed remove; like Add, it widens the fund to IBusinessObject with DirectCast and leaves the
	''' actual removal to the base class.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
		MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
	End Sub

#End Region

#Region "  Static Methods  "

    ''' <summary>
    ''' Builds one schema describing the FND_FUND table and registers it in Schemas as the last
    ''' step. Each property description is created with New, configured in a With block and added.
    ''' Reusing the same few local variables is harmless because every block starts with New, so an
    ''' object already passed to si.Add is never changed afterwards.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim stringInfo As CALNENIX.API.Core.StringValuePropertyInfo
        Dim booleanInfo As CALNENIX.API.Core.BooleanValuePropertyInfo
        Dim dateInfo As CALNENIX.API.Core.DateValuePropertyInfo
        Dim decimalInfo As CALNENIX.API.Core.DecimalValuePropertyInfo
        Dim longInfo As CALNENIX.API.Core.LongValuePropertyInfo
        Dim integerInfo As CALNENIX.API.Core.IntegerValuePropertyInfo
        Dim codeInfo As CALNENIX.API.Core.CodePropertyInfo
        Dim listInfo As CALNENIX.API.Core.ListPropertyInfo
        ' A fresh Schema object is built on every call to this method; nothing is cached in a
        ' field here.
        Dim si As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
        ' The schema is named after the list interface's full type name, taken from the
        ' _ListInterface field that InitializeClass assigns.
        si.Name = _ListInterface.FullName
        si.ItemCaption = "FundRaising Fund"
        ' The schema points at the FND_FUND table and declares it as a plain table through
        ' DatabaseObjectType.
        si.TableName = "FND_FUND"
        si.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' First key column. It is required, uppercased, limited to 8 characters and read-only on
        ' update, so an organization ID is set when a fund is created and cannot be changed on an
        ' existing record.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' KeyPosition 1 places OrganizationId first in the composite key, ahead of
            ' OrganizationUnitId (2) and Fund (3), the same order Fill uses for its filter.
            .KeyPosition = 1
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "ORG"
        End With
        si.Add(stringInfo)

        ' Second key column, declared with the same rules as OrganizationId: required, 8
        ' characters, uppercase, read-only on update, and the same "ORG" TypeRef.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "ORG"
        End With
        si.Add(stringInfo)

        ' Third and last key column, the fund code, allowed up to 24 characters and also locked
        ' once a record exists.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "Fund"
            .ColumnName = "FUND"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Fund"
            .Description = "This value property displays the fund."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MaxLength = 24
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            ' The pattern accepts 1 to 24 word characters (letters, digits, underscore) and
            ' nothing else, matching MaxLength 24, e.g. "GEN_FUND1" passes, while "GEN FUND" fails
            ' on the space and an empty value fails the one-character minimum.
            .ValidationExpression = "^([\w]{1,24})$"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "FUND_CODE"
        End With
        si.Add(stringInfo)

        ' Required description of up to 50 characters. It has no capitalization rule and no
        ' read-only flag, so unlike the key columns it keeps its case and can be edited on update.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        si.Add(stringInfo)

        ' Boolean flags such as this one are declared with the YES_NO TypeRef, unlike the key
        ' fields, which use ORG or FUND_CODE. None of the flags is marked required.
        booleanInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With booleanInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Active"
            .Description = "This value property shows Active flag of fund"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "YES_NO"
        End With
        si.Add(booleanInfo)

        booleanInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With booleanInfo
            .Name = "DateRestrictedFlag"
            .ColumnName = "DATE_RESTRICTED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Restricted Date"
            .Description = "This value property allows for the setting of the Date Restricted flag."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "YES_NO"
        End With
        si.Add(booleanInfo)

        ' Start of the fund's date range; it is the only date property in this schema that is
        ' given a default value.
        dateInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With dateInfo
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Begin Date"
            .Description = "This value property displays the begin date."
            .IsValueType = True
            ' DateTime.Today is evaluated when InitializeSchema runs, so the default is the date
            ' on which the schema was built, not the date each new record is created, e.g. a
            ' schema built on one day and used after midnight still carries the earlier date.
            .DefaultValue = System.DateTime.Today
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "datetime"
        End With
        si.Add(dateInfo)

        ' End date carries no default and no required flag, so a fund can be saved with an open
        ' end date.
        dateInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With dateInfo
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "End Date"
            .Description = "This value property displays the end date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "datetime"
        End With
        si.Add(dateInfo)

        ' Separate from DateRestrictedFlag above; this flag carries the caption "Restricted Fund"
        ' while the other is "Restricted Date".
        booleanInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With booleanInfo
            .Name = "RestrictedFlag"
            .ColumnName = "RESTRICTED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Restricted Fund"
            .Description = "This value property allows for the setting of the Restricted flag."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "YES_NO"
        End With
        si.Add(booleanInfo)

        ' Free-text restriction captioned "Purpose", up to 255 characters, optional, and stored
        ' under the LONG_DESCRIPTION TypeRef like InTributeToDescription.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "Restriction"
            .ColumnName = "RESTRICTION"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Purpose"
            .Description = "This value property displays the restriction."
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "LONG_DESCRIPTION"
        End With
        si.Add(stringInfo)

        ' Required goal amount held as Decimal and mapped to the AMOUNT TypeRef.
        decimalInfo = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With decimalInfo
            .Name = "GoalAmount"
            .ColumnName = "GOAL_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Goal Amount"
            .Description = "This value property displays the goal amount."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0D
            ' The range runs from 0 to 9999999999999.99, thirteen integer digits and two decimals,
            ' e.g. 2500000.50 is inside it while -1 or 10000000000000 fall outside.
            .MaxValue = 9999999999999.99D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "AMOUNT"
        End With
        si.Add(decimalInfo)

        ' Audit user columns use the USER_ID TypeRef, 20 characters and uppercase; AddedBy is
        ' required while ChangedBy further down is not, so a record that has never been modified
        ' can leave ChangedBy empty.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "USER_ID"
        End With
        si.Add(stringInfo)

        ' Added and modified dates carry no default here, unlike BeginDate.
        dateInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With dateInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "datetime"
        End With
        si.Add(dateInfo)

        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "USER_ID"
        End With
        si.Add(stringInfo)

        dateInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With dateInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "datetime"
        End With
        si.Add(dateInfo)

        ' Int64 value bounded from 0 to 999999999999, twelve digits, declared with the
        ' CONCURRENCY_ID TypeRef.
        longInfo = New CALNENIX.API.Core.LongValuePropertyInfo
        With longInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "CONCURRENCY_ID"
        End With
        si.Add(longInfo)

        ' Optional free text of up to 255 characters, stored in the IN_TRIBUTE_TO_DESCR column.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "InTributeToDescription"
            .ColumnName = "IN_TRIBUTE_TO_DESCR"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "In Tribute To Description"
            .Description = "This value property displays the description of the fund."
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "LONG_DESCRIPTION"
        End With
        si.Add(stringInfo)

        ' Master customer ID of the tribute customer. Together with InTributeToSubCustomer it is
        ' the parent side of the InTributeToCustomerInfo relationship declared near the end of
        ' this method.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "InTributeToMasterCustomer"
            .ColumnName = "IN_TRIBUTE_TO_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "In Tribute To"
            .Description = "This value property displays the master customer ID of the customer to which the fund is in tribute of."
            .IsValueType = True
            ' The maximum length comes from the application's runtime CustomerIDLength when the
            ' schema is built, not from a constant, and short values are padded on the left with
            ' zeros, e.g. with a length of 8, "123" would become "00000123".
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "CUSTOMER_ID"
        End With
        si.Add(stringInfo)

        ' Sub customer number of the tribute customer, required and defaulting to 0.
        integerInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With integerInfo
            .Name = "InTributeToSubCustomer"
            .ColumnName = "IN_TRIBUTE_TO_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "In Tribute To"
            .Description = "This value property displays the sub customer ID of the customer to which the fund is in tribute of."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            ' This range allows negative values down to -999, whereas
            ' TributePrimaryContactSubCustomer below runs only from 0 to 999.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "SUB_SEQUENCE"
        End With
        si.Add(integerInfo)

        ' Master customer ID of the tribute's primary contact, declared with the same length,
        ' padding and uppercase rules as InTributeToMasterCustomer.
        stringInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringInfo
            .Name = "TributePrimaryContactMasterCustomer"
            .ColumnName = "TRIBUTE_PRIMARY_CONT_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Tribute Primary Contact"
            .Description = "This value property displays the master customer ID of the primary contact customer."
            .IsValueType = True
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "CUSTOMER_ID"
        End With
        si.Add(stringInfo)

        ' Required sub customer number of the primary contact, defaulting to 0 and limited to 0
        ' through 999.
        integerInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With integerInfo
            .Name = "TributePrimaryContactSubCustomer"
            .ColumnName = "TRIBUTE_PRIMARY_CONT_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Tribute Primary Contact"
            .Description = "This value property displays the sub customer ID of the primary contact customer."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "SUB_SEQUENCE"
        End With
        si.Add(integerInfo)

        ' Address ID of the primary contact; it sets a twelve-digit MaxValue but no MinValue. It
        ' is one of the four parent values of TributePrimaryContactAddressInfo.
        longInfo = New CALNENIX.API.Core.LongValuePropertyInfo
        With longInfo
            .Name = "TributePrimaryContactAddressId"
            .ColumnName = "TRIBUTE_PRIMARY_CONT_ADDRESS_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Tribute Primary Contact Address Id"
            .Description = "This value property displays the address ID of the primary contact customer."
            .IsValueType = True
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .TypeRef = "NUMERIC_ID"
        End With
        si.Add(longInfo)

        ' Code properties are lookups rather than free values. This one is required and is the
        ' only property in the schema flagged for advanced search, and its code list is narrowed
        ' by the Subsystem "FND" and Type "FUND_CLASS" parameters.
        codeInfo = New CALNENIX.API.Core.CodePropertyInfo
        With codeInfo
            .Name = "FundClassCode"
            .ColumnName = "FUND_CLASS_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Classification"
            .Description = "This code property displays the Fund Classification code."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "FUND_CLASS", False))
        End With
        si.Add(codeInfo)

        codeInfo = New CALNENIX.API.Core.CodePropertyInfo
        With codeInfo
            .Name = "RecognitionStructure"
            .ColumnName = "RECOGNITION_STRUCTURE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.FndRecognitionStructure)
            .Caption = "Recognition Structure"
            .Description = "This code property displays the Recognition Structure."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            ' Unlike the application-code lookups, which pass literal Subsystem and Type values
            ' with False as the third argument, this lookup passes the ORG_ID and ORG_UNIT_ID
            ' names with True and uses the FndRecognitionStructure type.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        si.Add(codeInfo)

        ' Tribute type lookup from the FND subsystem's TRIBUTE_TYPE codes; optional, unlike
        ' FundClassCode.
        codeInfo = New CALNENIX.API.Core.CodePropertyInfo
        With codeInfo
            .Name = "TributeTypeCode"
            .ColumnName = "TRIBUTE_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Tribute Type"
            .Description = "This code property displays theTribute Type Code"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "TRIBUTE_TYPE", False))
        End With
        si.Add(codeInfo)

        ' Address type codes come from the CUS subsystem's ADDRESS_TYPE list rather than FND. This
        ' value is also the fourth key of TributePrimaryContactAddressInfo.
        codeInfo = New CALNENIX.API.Core.CodePropertyInfo
        With codeInfo
            .Name = "TributePrimaryContactAddressTypeCode"
            .ColumnName = "TRIBUTE_PRIMARY_CONT_ADDRESS_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Tribute Primary Contact Address Type"
            .Description = "This code property displays theTribute Primary Contact Address Type Code"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADDRESS_TYPE", False))
        End With
        si.Add(codeInfo)

        ' Soft-credit and hard-credit letter defaults share the FNDStandardLetterList type and
        ' differ only in the SoftCreditFlag parameter, "Y" here and "N" in the next block.
        codeInfo = New CALNENIX.API.Core.CodePropertyInfo
        With codeInfo
            .Name = "DefaultSoftCreditAckStandardLetterId"
            .ColumnName = "DEFAULT_SOFT_CREDIT_ACK_STANDARD_LETTER_ID"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.FNDStandardLetterList)
            .Caption = "Default Soft Credit Standard Letter"
            .Description = "This code property displays the default thank-you soft credit standard letter code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SoftCreditFlag", "Y", False))
        End With
        si.Add(codeInfo)

        codeInfo = New CALNENIX.API.Core.CodePropertyInfo
        With codeInfo
            .Name = "DefaultHardCreditAckStandardLetterId"
            .ColumnName = "DEFAULT_HARD_CREDIT_ACK_STANDARD_LETTER_ID"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.FNDStandardLetterList)
            .Caption = "Default Hard Credit Standard Letter"
            .Description = "This code property displays the default thank-you hard credit standard letter code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SoftCreditFlag", "N", False))
        End With
        si.Add(codeInfo)

        ' Salutation codes are taken from the CUS subsystem's CUS_SALUTATION list, while the
        ' signor code below comes back to the FND subsystem.
        codeInfo = New CALNENIX.API.Core.CodePropertyInfo
        With codeInfo
            .Name = "DefaultSalutationCode"
            .ColumnName = "DEFAULT_SALUTATION_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Default Salutation"
            .Description = "This code property displays the default salutation type code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CUS_SALUTATION", False))
        End With
        si.Add(codeInfo)

        codeInfo = New CALNENIX.API.Core.CodePropertyInfo
        With codeInfo
            .Name = "DefaultAckLetterSignorCode"
            .ColumnName = "DEFAULT_ACK_LETTER_SIGNOR_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Default Signor"
            .Description = "This code property displays the default letter signor code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ACK_LETTER_SIGNOR", False))
        End With
        si.Add(codeInfo)

        ' Child lists of a fund. Each links to its target collection by the three key values under
        ' the same property names on both sides, marked FromParentOnly and declared
        ' AggregateChild. MaxOccurs is 0 for this list, against 1 for the single-record
        ' relationships further down.
        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "CustomerRecognitions"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the customer recognitions."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Each RelationshipPair names the parent property first and the child property second;
            ' here the names are identical, so the fund's OrganizationId is matched to the child's
            ' OrganizationId.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Fund", "Fund", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "PlannedGivings"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the planned givings."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Fund", "Fund", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "Proposals"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the proposals."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Fund", "Fund", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        ' Mail masters come from the MarketingInfo namespace, yet are keyed to the fund by the
        ' same three pairs as the fund-raising child lists.
        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "MarketingMailMasters"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the marketing mail masters."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Fund", "Fund", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        ' Products also come from another namespace (ProductInfo) and follow the same three-key
        ' child pattern.
        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "Products"
            .Type = GetType(CALNENIX.API.ProductInfo.IProducts)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the products."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Fund", "Fund", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))

            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        ' Single-record link keyed by organization, unit and the RecognitionStructure code rather
        ' than by Fund. All three pairs use ValuePropogationFlags.None instead of FromParentOnly,
        ' and the declared Type is the item interface while the target is the collection
        ' interface.
        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "RecognitionStructureInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "RecognitionStructureInfo"
            .Description = "This list property displays the recognition structure information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RecognitionStructure", "RecognitionStructure", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateSingle
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        ' Declared AggregateChild like the lists above but limited to MaxOccurs 1, with the
        ' single-item interface as its Type, so it takes one account-default record per fund.
        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "AccountDefaults"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFundProductAccountDefault)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Account Defaults"
            .Description = "This list property displays the account defaults."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFundProductAccountDefaults)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Fund", "Fund", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        ' Links the tribute customer through differently named properties: the fund's
        ' InTributeToMasterCustomer and InTributeToSubCustomer map to the customer's
        ' MasterCustomerId and SubCustomerId.
        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "InTributeToCustomerInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "In Tribute To Customer Information"
            .Description = "This list property displays information about the customer for whom the fund is in tribute."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("InTributeToMasterCustomer", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("InTributeToSubCustomer", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateSingle
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        ' Same customer lookup as above, but driven by the primary contact's master and sub
        ' customer values instead of the tribute customer's.
        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "TributePrimaryContactCustomerInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Tribute Primary Contact Customer Information"
            .Description = "This list property displays contact information about the customer who is the primary contact for the fund."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactMasterCustomer", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactSubCustomer", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateSingle
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        ' The address is matched on four values: the contact's master and sub customer, the
        ' address ID and the address type code, each mapped to the differently named property on
        ' the address detail.
        listInfo = New CALNENIX.API.Core.ListPropertyInfo
        With listInfo
            .Name = "TributePrimaryContactAddressInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Tribute Primary Contact Address Information"
            .Description = "This list property displays address information about the customer who is the primary contact for the fund."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactMasterCustomer", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactSubCustomer", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactAddressId", "CustomerAddressId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TributePrimaryContactAddressTypeCode", "AddressTypeCode", True, CALNENIX.Enumerations.ValuePropogationFlags.FromParentOnly))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AggregateSingle
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Required
        End With
        si.Add(listInfo)

        ' The schema is registered only after every property has been added to it.
        Schemas.Add(si)

    End Sub

    ''' <summary>
    ''' Shared helper that returns property descriptors for the fund item without needing an
    ''' instance. It resolves the item class through the same interface lookup used in
    ''' InitializeClass, then prefers a public static PropertyDescriptors method on that class,
    ''' including one inherited from a base class because of FlattenHierarchy.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim typ As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund))
        Dim mi As System.Reflection.MethodInfo = typ.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' When the item class exposes no such static method, the standard
            ' TypeDescriptor.GetProperties description of the class is returned instead.
            Return System.ComponentModel.TypeDescriptor.GetProperties(typ)
        Else
            ' Invoke gets Nothing as the target because the method is static and Nothing as the
            ' argument list because it takes no parameters. DirectCast raises InvalidCastException
            ' if the result is not a PropertyDescriptorCollection.
            Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
End Namespace
