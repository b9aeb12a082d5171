' Maps customer GDPR activity records to the CUS_GDPR_ACTIVITY table as a typed collection over
' BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves
' their concrete types through App.GetAPITypeForInterface. InitializeSchema reads _ListInterface,
' which InitializeClass sets, and builds one schema of column mappings, a coded activity type, a
' read-only link to customers and one unmapped flag. The typed members cast to
' ICustomerGdprActivity and hand the work to the base collection, while Fill narrows the base
' filter to one activity id before loading.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo

'----------------------------------------------------------------------------------------------------------------------
''' <summary>
''' A collection of Customer Gdpr Activity objects
''' </summary>
<Serializable>
<Description("A collection of Customer Gdpr Activity objects"),
 ListBindable(True),
 Bindable(True)>
 Public Class CustomerGdprActivities
    Inherits BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerGdprActivities

#Region " Constructors "

    ''' <summary>
    ''' Each of the four constructors only forwards its arguments to the matching base constructor
    ''' and adds no state of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit ids straight to the base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Takes a collection name and a parent object; a non-empty name given here survives
    ''' InitializeClass, which only sets a default name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, needed so a &lt;Serializable&gt; type with custom serialization
    ''' can be rebuilt from SerializationInfo; the base class restores the state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Keeps any name already assigned and falls back to "CustomerGdprActivities" only when the
    ''' name has zero length.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then Me.Name = "CustomerGdprActivities"
        CALNENIXNamespace = NamespaceEnum.CustomerInfo
        _ListInterface = GetType(API.CustomerInfo.ICustomerGdprActivities)
        ' The concrete list and item types are looked up from their interfaces at runtime rather
        ' than named here, so App decides which class implements each interface.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.CustomerInfo.ICustomerGdprActivity)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Access method to get an item by index from this collection
    ''' </summary>
    ''' <param name="nIndex">The index of the item to fetch</param>
    ''' <returns>The requested CustomerGdprActivity item</returns>
    <Browsable(False)>
    Public Overloads ReadOnly Property Item(ByVal nIndex As System.Int32) As API.CustomerInfo.ICustomerGdprActivity Implements API.CustomerInfo.ICustomerGdprActivities.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0
            ' to 2 return items, while -1 or 3 return Nothing.
            If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                Return CType(MyBase.Item(nIndex), API.CustomerInfo.ICustomerGdprActivity)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reset runs first so criteria from earlier fills do not pile up; after it the filter holds
    ''' only the CustomerGdprActivityId criterion, and the parameterless Fill then loads using that
    ''' filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CustomerGdprActivityId As String) Implements API.CustomerInfo.ICustomerGdprActivities.Fill
        Me.Filter.Reset()
        Me.Filter.Add("CustomerGdprActivityId", CustomerGdprActivityId)
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds the specified instance to this collection
    ''' </summary>
    ''' <param name="Item">The CustomerGdprActivity to add to this collection</param>
    Public Overloads Function Add(ByVal Item As API.CustomerInfo.ICustomerGdprActivity) As Integer Implements API.CustomerInfo.ICustomerGdprActivities.Add
        MyBase.Add(Item)
        ' Reports Count - 1, the last position in the list after the add; if the collection holds
        ' four items afterwards, it returns 3.
        Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As API.CustomerInfo.ICustomerGdprActivity Implements API.CustomerInfo.ICustomerGdprActivities.AddNew
        ' Lets the base collection create the new item and only casts the result to the typed
        ' interface.
        Return CType(MyBase.AddNew(), API.CustomerInfo.ICustomerGdprActivity)
    End Function

    Public Function CreateNew() As API.CustomerInfo.ICustomerGdprActivity Implements API.CustomerInfo.ICustomerGdprActivities.CreateNew
        ' BaseCreateNew builds the object and this method marks it as new. Unlike Add and AddNew,
        ' nothing here puts the object into the collection.
        Dim o As IBusinessObject = BaseCreateNew()
        o.IsNewObjectFlag = True
        Return CType(o, API.CustomerInfo.ICustomerGdprActivity)
    End Function

    ''' <summary>
    ''' Removes the specified instance from this collection
    ''' </summary>
    ''' <param name="Item">The item to remove from this collection</param>
    Public Overloads Sub Remove(ByVal Item As API.CustomerInfo.ICustomerGdprActivity) Implements API.CustomerInfo.ICustomerGdprActivities.Remove
        ' Removal is left entirely to the base collection; this overload only narrows the
        ' parameter type.
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds a single schema and adds one property description per field in the order shown, then
    ''' registers the schema once all of them are in place.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim s As ISchema

        ' Default schema settings
        s = New Schema()
        ' The schema is named after the list interface's full name, so _ListInterface must already
        ' be set when this runs.
        s.Name = _ListInterface.FullName
        s.ItemCaption = "Customer Gdpr Activity"
        s.TableName = "CUS_GDPR_ACTIVITY"
        s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Customer Gdpr Activity Id
        Dim pCustomerGdprActivityId As New StringValuePropertyInfo()
        ' The primary key has key position 1, a maximum length of 9 and an automatic number that
        ' is generated upfront. Fill filters on this property.
        With pCustomerGdprActivityId
            .Name = "CustomerGdprActivityId"
            .ColumnName = "CUS_GDPR_ACTIVITY_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Customer Gdpr Activity Id"
            .Description = "Customer Gdpr Activity Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MaxLength = 9
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        s.Add(pCustomerGdprActivityId)

        ' Master Customer Id
        Dim pMasterCustomerId As New StringValuePropertyInfo()
        With pMasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' The maximum length is not fixed here but comes from the runtime setting
            ' CustomerIDLength. The value is uppercased and left-padded with the character 0, with
            ' an empty padding prefix.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        s.Add(pMasterCustomerId)

        ' Sub Customer Id
        Dim pSubCustomerId As New StringValuePropertyInfo()
        With pSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' Sub customer id is limited to 5 characters and, like MasterCustomerId, is required,
            ' because the pair identifies the customer in the relationship below.
            .MaxLength = 5
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        s.Add(pSubCustomerId)

        ' Comments
        Dim pComments As New StringValuePropertyInfo()
        With pComments
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = True
            ' The only free-text field, allowing up to 4000 characters, and it is not required.
            .MaxLength = 4000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "nvarchar"
        End With
        s.Add(pComments)

        ' Resolved Date
        Dim pResolvedDate As New DateValuePropertyInfo()
        With pResolvedDate
            .Name = "ResolvedDate"
            .ColumnName = "RESOLVED_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Resolved Date"
            .Description = "Resolved Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        s.Add(pResolvedDate)

        ' Resolved
        Dim pResolvedFlag As New BooleanValuePropertyInfo()
        ' ResolvedFlag, ResolvedDate and ResolvedBy are separate, optional fields; the schema sets
        ' no rule that ties them together.
        With pResolvedFlag
            .Name = "ResolvedFlag"
            .ColumnName = "RESOLVED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Resolved"
            .Description = "Resolved"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        s.Add(pResolvedFlag)

        ' Resolved By
        Dim pResolvedBy As New StringValuePropertyInfo()
        With pResolvedBy
            .Name = "ResolvedBy"
            .ColumnName = "RESOLVED_BY"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Resolved By"
            .Description = "Resolved By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        s.Add(pResolvedBy)

        ' Added By
        Dim pAddedBy As New StringValuePropertyInfo()
        With pAddedBy
            .Name = "AddedBy"
            ' Audit fields use property names that differ from their column names: AddedBy maps to
            ' ADDOPER, AddedOn to ADDDATE, ChangedBy to MODOPER and ChangedOn to MODDATE.
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        s.Add(pAddedBy)

        ' Added On
        Dim pAddedOn As New DateValuePropertyInfo()
        With pAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is evaluated once, when this line runs while the schema is built, so the
            ' default is the date of that run rather than the date each record is created.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        s.Add(pAddedOn)

        ' Changed By
        Dim pChangedBy As New StringValuePropertyInfo()
        With pChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        s.Add(pChangedBy)

        ' Changed On
        Dim pChangedOn As New DateValuePropertyInfo()
        With pChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        s.Add(pChangedOn)

        ' Concurrency Id
        Dim pConcurrencyId As New StringValuePropertyInfo()
        With pConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            ' Concurrency id is kept as a required string of at most 9 characters and starts at
            ' "0".
            .DefaultValue = "0"
            .MaxLength = 9
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        s.Add(pConcurrencyId)

        ' Last First Name
        Dim pLastFirstName As New StringValuePropertyInfo()
        With pLastFirstName
            .Name = "LastFirstName"
            .ColumnName = "LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Last First Name"
            ' Unlike the other fields, this one has an empty description and no maximum length.
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(pLastFirstName)

        ' Gdpr Activity
        Dim pGdprActivityCode As New CodePropertyInfo()
        ' A coded value whose list is chosen by the Type parameter "GDPR_ACTIVITY".
        ' IsReadOnly.OnUpdate lets it be set when a record is created but not changed when the
        ' record is updated.
        With pGdprActivityCode
            .Name = "GdprActivityCode"
            .ColumnName = "GDPR_ACTIVITY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Gdpr Activity"
            .Description = "Gdpr Activity"
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "GDPR_ACTIVITY", False))
        End With
        s.Add(pGdprActivityCode)

        ' CustomerInfo
        Dim pCustomerInfo As New ListPropertyInfo()
        ' Read-only list of related customers, joined on MasterCustomerId and SubCustomerId, with
        ' the values of both fields passed on through ValuePropogationFlags.AllValues. The
        ' relationship is an aggregation, and its MinOccurs and MaxOccurs are both set to 0.
        With pCustomerInfo
            .Name = "CustomerInfo"
            .Type = GetType(API.CustomerInfo.ICustomers)
            .PropertyType = PropertyTypeEnum.ReadOnlyList
            .Caption = "CustomerInfo"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.AllValues))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.AllValues))
            .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
            .AccessModifier = AccessModifiers.Public
        End With
        s.Add(pCustomerInfo)

        ' Is Customer Anonymized
        Dim pIsCustomerAnonymized As New BooleanValuePropertyInfo()
        ' No ColumnName is set, so unlike the fields above this flag is not mapped to a column of
        ' CUS_GDPR_ACTIVITY.
        With pIsCustomerAnonymized
            .Name = "IsCustomerAnonymized"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Is Customer Anonymized"
            .Description = "This propert will let us know if the customer has been marked as Anonymous"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
        End With
        s.Add(pIsCustomerAnonymized)
        ' The schema is registered only after every property has been added, so it is complete
        ' when registered.
        Me.Schemas.Add(s)
    End Sub

    ''' <summary>
    ''' Resolves the item type and looks for a public static PropertyDescriptors method on it,
    ''' including inherited ones through FlattenHierarchy. If one exists it is invoked with no
    ''' instance and no arguments; otherwise the descriptors come from TypeDescriptor.GetProperties
    ''' on the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim t As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerGdprActivity))
        Dim m As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            Return TypeDescriptor.GetProperties(t)
        Else
            Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

End Class

End Namespace
