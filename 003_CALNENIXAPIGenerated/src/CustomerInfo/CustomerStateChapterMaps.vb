' Holds a list of customer state chapter maps and defines how they are stored. InitializeClass
' names the list and resolves its concrete list and item types through App. InitializeSchema reads
' the list interface set there, maps each property to a column of CUS_STATE_CHAPTER_MAP, and
' declares an owned list of details joined on country and state. Fill loads one country and state
' by building a filter before calling the base Fill. The typed members cast between
' IBusinessObject and ICustomerStateChapterMap around the base collection calls. The shared
' PropertyDescriptors forwards by reflection to the item type's ordered descriptors.
Namespace CustomerInfo
<Serializable()> _
<System.ComponentModel.Description("A collection of Customer State Chapter Map objects")> _
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.ListBindable(True)> _
Public Class CustomerStateChapterMaps
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMaps

#Region "Constructors"

    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region
#Region "Protected Overrides"

    ''' <summary>
    ''' Sets the state that InitializeSchema depends on: it reads _ListInterface.FullName, so this
    ''' must already have run. The concrete list and item types are looked up from their interfaces
    ''' through App.GetApiTypeForInterface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept; only an empty one becomes
        ' "CustomerStateChapterMaps".
        If Me.Name.Length = 0 Then Me.Name = "CustomerStateChapterMaps"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerStateChapterMaps)
        Me._ListType = App.GetApiTypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerStateChapterMap)
        Me._ItemType = App.GetApiTypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region "Public Default"


    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMaps.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing. With 3 items, index 3 or
            ' -1 gives Nothing, while 0 to 2 return the stored map cast to the item interface.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerStateChapterMap)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region
#Region "Public Methods"

    ''' <summary>
    ''' Prefetch items with matching Code
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CountryCode As String, ByVal StateCode As String) Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMaps.Fill
        ' The filter is reset, then given exactly these two criteria, keyed by the schema property
        ' names StateCode and CountryCode.
        Me.Filter.Reset()
        Me.Filter.Add("StateCode", StateCode)
        Me.Filter.Add("CountryCode", CountryCode)
        ' Calls the parameterless base Fill, which runs with the filter just built.
        Me.Fill()
    End Sub


    ''' <summary>
    ''' Adds the passed item as a new object.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMaps.Add
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        ' Reports the new item's index as Count - 1, the last position: with 2 items before the
        ' call, Count becomes 3 and 2 is returned.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Creates an addes a new Customer State Chapter Map object to the list
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMaps.AddNew

        Return CType(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerStateChapterMap)
    End Function

    ''' <summary>
    ''' Creates a new Customer State Chapter Map
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMaps.CreateNew
        ' BaseCreateNew builds the object, and IsNewObjectFlag marks it as new. Unlike AddNew,
        ' nothing here puts the object into this collection.
        Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return CType(obj, CALNENIX.API.CustomerInfo.ICustomerStateChapterMap)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap) Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMaps.Remove
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub
#End Region

#Region "Private"

    ''' <summary>
    ''' Builds one schema for the item shape and its storage, named after the list interface that
    ''' InitializeClass set, and registers it in Schemas only after every property info has been
    ''' added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' One variable per property info, typed to match the kind of value each describes: string,
        ' date, long, code or list.
        Dim pCol As CALNENIX.API.Core.StringValuePropertyInfo, pCol0 As CALNENIX.API.Core.StringValuePropertyInfo, pCol1 As CALNENIX.API.Core.DateValuePropertyInfo, pCol2 As CALNENIX.API.Core.StringValuePropertyInfo, pCol3 As CALNENIX.API.Core.DateValuePropertyInfo, pCol4 As CALNENIX.API.Core.LongValuePropertyInfo, pCol5 As CALNENIX.API.Core.CodePropertyInfo, pCol6 As CALNENIX.API.Core.ListPropertyInfo

        Dim pSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
        pSchema.Name = Me._ListInterface.FullName
        pSchema.ItemCaption = "Customer State Chapter Map"
        ' Items map to the table CUS_STATE_CHAPTER_MAP, and each property info below ties a
        ' property Name to a ColumnName in it.
        pSchema.TableName = "CUS_STATE_CHAPTER_MAP"
        pSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        pCol = New CALNENIX.API.Core.StringValuePropertyInfo
        With pCol
            .Name = "StateCode"
            .ColumnName = "STATE_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "State"
            .Description = "This value property displays the State Code."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 2, after CountryCode's 1, orders state second in the key. The state is
            ' required, capped at 40 characters and uppercased.
            .KeyPosition = 2
            .MaxLength = 40
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "STATE_CODE"
        End With
        pSchema.Add(pCol)

        pCol0 = New CALNENIX.API.Core.StringValuePropertyInfo
        With pCol0
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record. "
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            ' AddedBy and ChangedBy share the USER_ID TypeRef, the 20-character cap and
            ' uppercasing.
            .TypeRef = "USER_ID"
        End With
        pSchema.Add(pCol0)

        pCol1 = New CALNENIX.API.Core.DateValuePropertyInfo
        With pCol1
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created. "
            .IsValueType = True
            .IsRequired = True
            ' Today.Date is read once, when this schema is built, so the default is that day's
            ' date rather than the day each record is created.
            .DefaultValue = System.DateTime.Today.Date
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        pSchema.Add(pCol1)

        pCol2 = New CALNENIX.API.Core.StringValuePropertyInfo
        With pCol2
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record. "
            .IsValueType = True
            ' Unlike AddedBy and AddedOn, the two change fields are not marked IsRequired.
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        pSchema.Add(pCol2)

        pCol3 = New CALNENIX.API.Core.DateValuePropertyInfo
        With pCol3
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified. "
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        pSchema.Add(pCol3)

        pCol4 = New CALNENIX.API.Core.LongValuePropertyInfo
        With pCol4
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID. "
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            ' Bounds the concurrency id to plus or minus 999,999,999,999 with a default of 0; both
            ' bounds fit the Long that ConcurrencyId is read as.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        pSchema.Add(pCol4)

        pCol5 = New CALNENIX.API.Core.CodePropertyInfo
        With pCol5
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.CountryCode)
            .Caption = "Country"
            .Description = "This code property displays the Country Code."
            ' KeyPosition 1 puts country ahead of state in the key. Type is the CountryCode code
            ' class, matching the ICode the item exposes.
            .KeyPosition = 1
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        End With
        pSchema.Add(pCol5)


        pCol6 = New CALNENIX.API.Core.ListPropertyInfo
        With pCol6
            .Name = "CustomerStateChapterMapDetails"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetails)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Customer State Chapter Map Details"
            .Description = "This list property displays the Customer State Chapter Map Details."
            .IsValueType = False
            ' Declares the owned detail list. Each RelationshipPair joins a map property to the
            ' detail property of the same name, CountryCode to CountryCode and StateCode to
            ' StateCode, both with ValuePropogationFlags.All. Unlike the value properties above,
            ' it sets no ColumnName.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CountryCode", "CountryCode", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("StateCode", "StateCode", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OwnedObject
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        End With
        pSchema.Add(pCol6)

        Schemas.Add(pSchema)

    End Sub

#End Region


    ''' <summary>
    ''' Overloads rather than Shadows. It looks up a public static PropertyDescriptors on the item's
    ''' API type, with FlattenHierarchy letting an inherited one be found.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim itemType As System.Type = App.GetApiTypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerStateChapterMap))
        Dim mi As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

        ' If the item type has no such method, it falls back to TypeDescriptor.GetProperties,
        ' which applies neither the item's Bindable filter nor its pOrder sort.
        If mi Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)

        ' Invoke is given no target because the method is static, and no arguments.
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

End Class
End Namespace
