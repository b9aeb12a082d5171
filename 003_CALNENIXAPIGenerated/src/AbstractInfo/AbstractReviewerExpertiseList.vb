' Defines a typed, bindable collection of abstract reviewer expertise records on top of
' BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves
' their concrete classes through App.GetAPITypeForInterface. InitializeSchema then maps each
' property to a column of the ABS_REVIEWER_EXPERTISE table and adds code lookups, a customer
' relationship and a unique key, and registers the schema with the base. The public typed members
' delegate to the base collection and hand results back as the expertise item interface. The
' shared PropertyDescriptors lets binding tools read the item's properties without needing a list
' instance.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo

''' <summary>
''' Serializable works with the serialization constructor below, and Bindable/ListBindable mark the
''' collection as a data-binding source for designers and grids.
''' </summary>
<Global.System.Serializable(), _
Global.System.ComponentModel.Description("A collection of Abstract Reviewer Expertise objects"), _
Global.System.ComponentModel.Bindable(True), _
Global.System.ComponentModel.ListBindable(True)> _
Public Class AbstractReviewerExpertiseList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertiseList


#Region " Publically Exposed Methods "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit ids straight to the base constructor, adding
    ''' no checks here.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, _
                   ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' InitializeClass assigns the default name only when Name is still empty, so a name stored in
    ''' Name from this constructor is kept rather than overwritten.
    ''' </summary>
    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor needed by the Serializable attribute; the base rebuilds the
    ''' collection's state from the SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    Protected Overrides Sub InitializeClass()

        ' Keeps any name already given and otherwise falls back to the class name.
        If Me.Name.Length = 0 Then Me.Name = "AbstractReviewerExpertiseList"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
        '
        ' Set the Interface and Type of this List object
        '
        Me._ListInterface = GetType(API.AbstractInfo.IAbstractReviewerExpertiseList)
        ' The concrete list class is found at runtime from the interface, so whatever mapping App
        ' holds decides which class backs the list.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        '
        ' Set the Interface and Type of the Item
        '
        Me._ItemInterface = GetType(API.AbstractInfo.IAbstractReviewerExpertise)
        ' The item type is resolved the same way, and PropertyDescriptors below repeats this
        ' lookup for the same interface, so both agree on the item class.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0 to 2
    ''' return items, while -1 or 3 return Nothing. Callers must check for Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractReviewerExpertise Implements API.AbstractInfo.IAbstractReviewerExpertiseList.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return MyBase.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Loads the list filtered on the key column AbstractReviewerExpertiseId, reusing the
    ''' parameterless Fill for the actual query.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractReviewerExpertiseId As Long) Implements API.AbstractInfo.IAbstractReviewerExpertiseList.Fill

        ' Clearing the filter first matters, because conditions left from an earlier Fill would
        ' otherwise be combined with the id condition and narrow the result.
        Filter.Reset()
        Filter.Add("AbstractReviewerExpertiseId", AbstractReviewerExpertiseId)
        Fill()

    End Sub


    ''' <summary>
    ''' Returns Count - 1 as the new item's index; for example, adding to a list of two items gives
    ''' Count 3 and returns 2. This matches the item's position only while the base appends to the
    ''' end.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As API.AbstractInfo.IAbstractReviewerExpertise) As Integer Implements API.AbstractInfo.IAbstractReviewerExpertiseList.Add
        MyBase.Add(Item)
        Add = Me.Count - 1
    End Function


    Public Shadows Function AddNew() As API.AbstractInfo.IAbstractReviewerExpertise Implements API.AbstractInfo.IAbstractReviewerExpertiseList.AddNew
        Return MyBase.AddNew()
    End Function


    Public Function CreateNew() As API.AbstractInfo.IAbstractReviewerExpertise Implements API.AbstractInfo.IAbstractReviewerExpertiseList.CreateNew
        ' The object comes from the base factory and is flagged as new, so later saves treat it as
        ' a record to insert rather than update.
        Dim BusObj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        BusObj.IsNewObjectFlag = True
        Return BusObj
    End Function


    Public Shadows Sub [Remove](ByVal Item As API.AbstractInfo.IAbstractReviewerExpertise) Implements API.AbstractInfo.IAbstractReviewerExpertiseList.Remove
        MyBase.Remove(Item)
    End Sub


    ''' <summary>
    ''' Builds the single schema that maps item properties to ABS_REVIEWER_EXPERTISE columns. Each
    ''' property info pairs a property Name with a ColumnName and carries validation rules such as
    ''' required, read-only, length, range and capitalization.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oSchema As ISchema
        Dim pRAE_ID As LongValuePropertyInfo
        Dim pCategoryCode, pExpertiseCode, pExpertiseSubcode As CodePropertyInfo
        Dim pAddDate, pModDate As DateValuePropertyInfo
        Dim pAddOper, pModOper, pComments, pOrgId, pOrgUnitId As StringValuePropertyInfo
        Dim pMasterCustomerId As StringValuePropertyInfo
        Dim pSubCustomerId As IntegerValuePropertyInfo
        Dim pConcurrencyId As LongValuePropertyInfo
        Dim pActiveFlag As BooleanValuePropertyInfo
        Dim pListRef As ListPropertyInfo

        oSchema = New Schema()
        ' The schema is named after _ListInterface, which InitializeClass sets, so InitializeClass
        ' must run before this method.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Abstract Reviewer Expertise"
        oSchema.TableName = "ABS_REVIEWER_EXPERTISE"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' The primary key (KeyPosition 1) is auto-numbered with the number generated upfront. It
        ' is required, read-only on update, and limited to 0 through 999999999999.
        pRAE_ID = New LongValuePropertyInfo()
        With pRAE_ID
            .Name = "AbstractReviewerExpertiseId"
            .ColumnName = "ABS_REVIEWER_EXPERTISE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Abstract Reviewer Expertise Id"
            .Description = "This value property displays the system generated unique Abstract Reviewer Expertise ID."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(pRAE_ID)

        ' The organization id is read-only on both insert and update, is uppercased and holds at
        ' most 8 characters. It also forms part of the unique constraint at the end.
        pOrgId = New StringValuePropertyInfo
        With pOrgId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "This value property identifies the organization of the reviewer for whom the expertise record is being created.  "
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(pOrgId)

        ' The organization unit id follows the same rules as the organization id: read-only on
        ' insert and update, uppercased, at most 8 characters.
        pOrgUnitId = New StringValuePropertyInfo
        With pOrgUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property identifies the organization unit of the reviewer for whom the expertise record is being created.  "
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
            .IsAvailableforAdvancedSearch = True

        End With

        oSchema.Add(pOrgUnitId)

        ' The customer id is required and read-only on update. It is uppercased and padded on the
        ' left with '0' with no prefix.
        pMasterCustomerId = New StringValuePropertyInfo()

        With pMasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Master Customer Id"
            .Description = "This value property displays the Master Customer ID of the reviewer for whom the expertise record is being created.  "
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' The maximum length comes from runtime application parameters rather than a constant,
            ' so the limit follows the installation's configured customer id length.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = String.Empty
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True

        End With

        oSchema.Add(pMasterCustomerId)

        ' The sub customer id defaults to 0 and must lie between 0 and 999. Together with
        ' MasterCustomerId it identifies the customer.
        pSubCustomerId = New IntegerValuePropertyInfo
        With pSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the Sub Customer ID of the reviewer for whom the expertise record is being created."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
            .IsAvailableforAdvancedSearch = True

        End With
        oSchema.Add(pSubCustomerId)

        ' Comments is the only free-text field here; it is not required and is capped at 255
        ' characters.
        pComments = New StringValuePropertyInfo()
        With pComments
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "This value property displays any comments about the reviewer's expertise level."
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        oSchema.Add(pComments)

        ' New records default to active.
        pActiveFlag = New BooleanValuePropertyInfo()
        With pActiveFlag
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Active"
            .Description = "This value property identifies whether the expertise level is active for use."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(pActiveFlag)

        ' AddedOn and AddedBy are marked required, while ChangedOn and ChangedBy further down are
        ' not.
        pAddDate = New DateValuePropertyInfo()
        With pAddDate
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(pAddDate)

        pAddOper = New StringValuePropertyInfo()
        With pAddOper
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "This value property displays the user ID of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(pAddOper)

        pModDate = New DateValuePropertyInfo()
        With pModDate
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(pModDate)

        pModOper = New StringValuePropertyInfo()
        With pModOper
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "This value property displays the user ID of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(pModOper)

        ' The concurrency id is required and uses the same 0 through 999999999999 range as the
        ' key.
        pConcurrencyId = New LongValuePropertyInfo()
        With pConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(pConcurrencyId)

        ' A code property typed AppCode, whose lookup is selected by the fixed parameters
        ' Type=EXPERTISE and Subsystem=ABS.
        pExpertiseCode = New CodePropertyInfo()
        With pExpertiseCode
            .Name = "ExpertiseCode"
            .ColumnName = "EXPERTISE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Expertise"
            .Description = "This code property identifies the reviewerï¿½s area of expertise."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "EXPERTISE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With
        oSchema.Add(pExpertiseCode)

        ' The sub-expertise code is optional, unlike the expertise and level codes, and is typed
        ' AppSubcode.
        pExpertiseSubcode = New CodePropertyInfo
        With pExpertiseSubcode
            .Name = "ExpertiseSubcode"
            .ColumnName = "EXPERTISE_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppSubcode)
            .Caption = "Sub-Expertise"
            .Description = "This code property identifies the reviewerï¿½s area of expertise."
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            .Parameters.Add(New CodeParameter("Type", "EXPERTISE", False))
            ' This is the only code parameter whose third argument is True, and its value names
            ' the EXPERTISE_CODE column above, which ties the subcode lookup to the row's
            ' expertise code.
            .Parameters.Add(New CodeParameter("Code", "EXPERTISE_CODE", True))
        End With
        oSchema.Add(pExpertiseSubcode)

        ' pCategoryCode holds the expertise level code, which draws on the EXPERTISE_LEVEL code
        ' type in the ABS subsystem and is required.
        pCategoryCode = New CodePropertyInfo()
        With pCategoryCode
            .Name = "ExpertiseLevelCode"
            .ColumnName = "EXPERTISE_LEVEL_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Expertise Level"
            .Description = "This code property identifies the reviewerï¿½s level of expertise in the expertise area.  "
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "EXPERTISE_LEVEL", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With
        oSchema.Add(pCategoryCode)

        '
        ' Add Mapping for Customer ID
        '
        pListRef = New ListPropertyInfo()
        ' CustomerInfo has no ColumnName; it links the record to zero or one customer in the
        ' customers collection. The link joins on MasterCustomerId and SubCustomerId, with values
        ' propagated from the parent, as an IsA relationship.
        With pListRef
            .Name = "CustomerInfo"
            .Type = GetType(API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Customer Info"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.FromParent))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.FromParent))
            .Relationship.RelationshipType = RelationshipTypeEnum.IsA
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(pListRef)

        '
        ' Define Unique Constraints on the Schema 
        '
        oSchema.UniqueConstraints.Add(New PropertyInfoList())
        ' The newly appended constraint is the last entry, hence Count - 1. Its six properties
        ' must be unique together, so one customer in one organization unit can repeat an
        ' expertise code only with a different subcode. Lookups by name rely on those properties
        ' having been added above.
        With oSchema.UniqueConstraints(oSchema.UniqueConstraints.Count - 1)
            .Add(oSchema("OrganizationId"))
            .Add(oSchema("OrganizationUnitId"))
            .Add(oSchema("MasterCustomerId"))
            .Add(oSchema("SubCustomerId"))
            .Add(oSchema("ExpertiseCode"))
            .Add(oSchema("ExpertiseSubcode"))
        End With

        ' Registers the finished schema with the base, after every property and constraint has
        ' been added.
        Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Reports the item type's property descriptors without needing a list instance. It first looks
    ''' for a public static PropertyDescriptors method on the item class, including inherited ones
    ''' through FlattenHierarchy. If none exists, it falls back to the TypeDescriptor properties of
    ''' that type.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim ItemType As Type
        Dim met As System.Reflection.MethodInfo
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection

        ItemType = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise))
        met = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
        '
        ' We need to return our ItemType's property descriptors
        '
        If met Is Nothing Then
            '
            ' Define a PDC based on the item type's properties
            '
            pdc = System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
        Else
            ' The method is static and takes no parameters, so it is invoked with no target and no
            ' arguments, and its result is used as the descriptor collection.
            pdc = met.Invoke(Nothing, Nothing)
        End If

        Return pdc

    End Function

End Class

End Namespace
