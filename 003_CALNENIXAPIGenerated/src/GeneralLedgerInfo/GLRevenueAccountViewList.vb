' Holds a bindable list of GL revenue account view items read from the database view
' FGL_REVENUE_ACCOUNT_VW. InitializeClass ties the list to its list and item interfaces and
' resolves the concrete types through App, and InitializeSchema describes each view column and
' registers that schema. Fill sets a filter on the five key fields, then runs the base load. The
' typed Item, Add, AddNew, CreateNew and Remove members wrap the base collection with casts to
' IGLRevenueAccountView. The shared PropertyDescriptors function gets binding descriptors from the
' item type when it offers them.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.DataProperty

Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Enumerations

Namespace GeneralLedgerInfo
    <Serializable()> _
    <Description("A collection of GL Revenue Account View objects")> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class GLRevenueAccountViewList
        Inherits BusinessObjectCollection
        Implements IGLRevenueAccountViewList

#Region "Public Properties and Constructors go here...."

        ''' <summary>
        ''' Public Constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Public Constructor that takes an organization and an organization unit.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Passes the organization and organization unit to the base collection.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Public Constructor that takes a parent object.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Creates the list as a named child of a parent business object.
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Deserialization constructor needed for the Serializable list; the base class
            ' restores the state.
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Protected and Private Methods go here..."

        Protected Overrides Sub InitializeClass()

            ' A name already set, for example by the Name and ParentObject constructor, is kept;
            ' only an empty name is replaced by the default.
            If (Name.Length = 0) Then Name = "GLRevenueAccountViewList"
            CALNENIXNamespace = NamespaceEnum.GeneralLedgerInfo
            _ListInterface = GetType(IGLRevenueAccountViewList)
            ' The concrete list and item types are resolved from the interfaces at run time, so
            ' both interfaces must have registered API types.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IGLRevenueAccountView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "Public Methods and Functions go here...."

        ''' <summary>
        ''' Returns the item specified by the index.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IGLRevenueAccountView Implements IGLRevenueAccountViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with 3 items, index 3
                ' or -1 returns Nothing and index 2 returns the last item. And evaluates both
                ' comparisons, which is harmless here.
                If (nIndex >= 0 And nIndex < Items.Count) Then Return DirectCast(MyBase.Item(nIndex), IGLRevenueAccountView)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Fills the list with data from the data store.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Subsystem As String, ByVal RevenueAccount As String, ByVal DeferredAccount As String) Implements IGLRevenueAccountViewList.Fill
            ' The filter is reset before the five conditions are added, so the load uses only the
            ' values passed to this call.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("Subsystem", Subsystem)
            Filter.Add("RevenueAccount", RevenueAccount)
            ' These five fields are the same ones given KeyPositions 1 to 5 in InitializeSchema,
            ' so a full set of values names a single view row.
            Filter.Add("DeferredAccount", DeferredAccount)

            ' The parameterless Fill does the load using the filter state built above.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds an item to the list.
        ''' </summary>
        ''' <param name="Item"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function Add(ByVal Item As IGLRevenueAccountView) As Integer Implements IGLRevenueAccountViewList.Add
            MyBase.Add(Item)
            ' Returns Count - 1 as the new item's index, which relies on the base Add appending at
            ' the end; a list with 2 items returns 2 after the add.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creates a new instance of the item, adds it to the list and returns a reference
        ''' to the new item.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function AddNew() As IGLRevenueAccountView Implements IGLRevenueAccountViewList.AddNew
            ' The base AddNew creates and adds the item; the cast gives callers the typed view
            ' interface.
            Return DirectCast(MyBase.AddNew(), IGLRevenueAccountView)
        End Function

        ''' <summary>
        ''' This routine provides a method of creating a new instance of the item type.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function CreateNew() As IGLRevenueAccountView Implements IGLRevenueAccountViewList.CreateNew
            Dim item As IBusinessObject
            item = MyBase.BaseCreateNew()
            ' The item is marked as new before it is returned; this method calls no Add, so the
            ' caller must add it to the list if it should be a member.
            item.IsNewObjectFlag = True
            Return DirectCast(item, IGLRevenueAccountView)
        End Function

        ''' <summary>
        ''' Removes an item from the list.
        ''' </summary>
        ''' <param name="Item"></param>
        ''' <remarks></remarks>
        Public Overloads Sub Remove(ByVal Item As IGLRevenueAccountView) Implements IGLRevenueAccountViewList.Remove
            ' Delegates to the base Remove with the typed item.
            MyBase.Remove(Item)
        End Sub

        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema
            Schema = New Schema()
            ' The schema name is the list interface's full name, so _ListInterface must already be
            ' set by InitializeClass before this runs.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "GL Revenue Account View" ' // Defaults to Interface Name
            ' Data comes from a database view, matched by DatabaseObjectType below.
            Schema.TableName = "FGL_REVENUE_ACCOUNT_VW"
            ' CBool("False") evaluates to False, so the primary search by group name is off.
            Schema.UsePrimarySearchGroup = CBool("False") ' // Primary Search By Group Name
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View ' // Default

            ' // +++ Begin Property Definitions Here...

            Dim tempOrganizationId As StringValuePropertyInfo
            tempOrganizationId = New StringValuePropertyInfo()
            With tempOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 to 5 across OrganizationId, OrganizationUnitId, Subsystem,
                ' RevenueAccount and DeferredAccount defines the composite key in that order.
                .KeyPosition = 1
                .MaxLength = 8
                ' Organization ids are limited to 8 characters and set to uppercase; the account
                ' fields below set no capitalization rule.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "ORG"
            End With
            Schema.Add(tempOrganizationId)

            Dim tempOrganizationUnitId As StringValuePropertyInfo
            tempOrganizationUnitId = New StringValuePropertyInfo()
            With tempOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "ORG"
            End With
            Schema.Add(tempOrganizationUnitId)

            Dim tempSubsystem As StringValuePropertyInfo
            tempSubsystem = New StringValuePropertyInfo()
            With tempSubsystem
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                ' Subsystem codes are limited to 4 characters, uppercase.
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Schema.Add(tempSubsystem)

            Dim tempRevenueAccount As StringValuePropertyInfo
            tempRevenueAccount = New StringValuePropertyInfo()
            With tempRevenueAccount
                .Name = "RevenueAccount"
                .ColumnName = "REVENUE_ACCOUNT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Revenue Account"
                .Description = "This value property displays the revenue account."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                ' Account numbers allow up to 32 characters with no capitalization rule, unlike
                ' the organization and subsystem fields.
                .MaxLength = 32
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "ACCOUNT_NO"
            End With
            Schema.Add(tempRevenueAccount)

            Dim tempRevAccountDescription As StringValuePropertyInfo
            tempRevAccountDescription = New StringValuePropertyInfo()
            With tempRevAccountDescription
                ' The description and company number columns are neither required nor keys, and
                ' each allows up to 8000 characters.
                .Name = "RevAccountDescription"
                .ColumnName = "REV_ACCOUNT_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Rev Account Description"
                .Description = "This value property displays the revenue account description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "varchar"
            End With
            Schema.Add(tempRevAccountDescription)

            Dim tempRevCompanyNumber As StringValuePropertyInfo
            tempRevCompanyNumber = New StringValuePropertyInfo()
            With tempRevCompanyNumber
                .Name = "RevCompanyNumber"
                .ColumnName = "REV_COMPANY_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Rev Company Number"
                .Description = "This value property displays the revenue company number."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "varchar"
            End With
            Schema.Add(tempRevCompanyNumber)

            Dim tempDeferredAccount As StringValuePropertyInfo
            tempDeferredAccount = New StringValuePropertyInfo()
            With tempDeferredAccount
                .Name = "DeferredAccount"
                .ColumnName = "DEFERRED_ACCOUNT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Deferred Account"
                .Description = "This value property displays the deferred account."
                .IsValueType = True
                .IsRequired = True
                ' DeferredAccount is the fifth and last key part and shares the ACCOUNT_NO type
                ' reference with RevenueAccount.
                .KeyPosition = 5
                .MaxLength = 32
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "ACCOUNT_NO"
            End With
            Schema.Add(tempDeferredAccount)

            Dim tempDefinitionAccountDescription As StringValuePropertyInfo
            tempDefinitionAccountDescription = New StringValuePropertyInfo()
            With tempDefinitionAccountDescription
                .Name = "DefinitionAccountDescription"
                .ColumnName = "DEF_ACCOUNT_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Definition Account Description"
                .Description = "This value property displays the definition account description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "varchar"
            End With
            Schema.Add(tempDefinitionAccountDescription)

            Dim tempDefinitionCompanyNumber As StringValuePropertyInfo
            tempDefinitionCompanyNumber = New StringValuePropertyInfo()
            With tempDefinitionCompanyNumber
                .Name = "DefinitionCompanyNumber"
                .ColumnName = "DEF_COMPANY_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Definition Company Number"
                .Description = "This value property displays the definition company number."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "varchar"
            End With
            Schema.Add(tempDefinitionCompanyNumber)

            Dim tempActiveFlag As BooleanValuePropertyInfo
            tempActiveFlag = New BooleanValuePropertyInfo()
            With tempActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Active Flag"
                .Description = ""
                .IsValueType = True
                ' ActiveFlag is the only property here with a default value, True, and it is not
                ' required.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Private ' // Default
                .TypeRef = "YES_NO"
            End With
            Schema.Add(tempActiveFlag)

            ' The finished schema is added to the Schemas collection only after all eleven
            ' property definitions are in place.
            Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Returns a collection of properties descriptors suitable for the grid.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim nType As Type
            Dim mi As System.Reflection.MethodInfo
            ' Descriptors are looked up on the concrete item type, not on this list type.
            nType = App.GetAPITypeForInterface(GetType(IGLRevenueAccountView))
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
            ' of the item type be found too.
            mi = nType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If (mi Is Nothing) Then
                ' // The Interface does not implement this function, so go to the default properties.
                Return TypeDescriptor.GetProperties(nType)
            Else
                ' The method is shared and is called with no instance and no arguments, so it must
                ' take no parameters, and it must return a PropertyDescriptorCollection for the
                ' CType to succeed.
                Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class
End Namespace
