' Holds a list of customer activity subject objects and describes how they map to the
' CUS_ACTIVITY_SUBJECT table. InitializeClass records the list and item interfaces together with
' the concrete types App resolves for them. InitializeSchema then builds one schema whose property
' names match the accessors in CustomerActivitySubject and maps each name to a column with its
' limits. Typed wrappers over the base collection's indexing, adding and removing return the item
' interface. Fill narrows loading to one subject id before calling the base Fill.
Imports CALNENIX.Global

Namespace CustomerInfo
<Serializable(), System.ComponentModel.Description("A collection of Customer Activity Subject objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class CustomerActivitySubjects
    Inherits Core.BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerActivitySubjects

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Keeps any name already set, for example through the (Name, ParentObject) constructor;
        ' only an empty name is replaced with the class name.
        If Name.Length = 0 Then Name = "CustomerActivitySubjects"
        CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(API.CustomerInfo.ICustomerActivitySubjects)
        ' The concrete list and item types are looked up from the interfaces rather than named
        ' directly, so they follow whatever App resolves.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.CustomerInfo.ICustomerActivitySubject)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerActivitySubject Implements API.CustomerInfo.ICustomerActivitySubjects.Item
        Get
            ' Out-of-range indexes, including negatives and Count itself, return Nothing instead
            ' of raising; with 3 items, Item(2) is the last one and Item(3) is Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), API.CustomerInfo.ICustomerActivitySubject)
            End If
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(CustomerActivitySubjectId As Long)
        ' Clears earlier criteria first, so the subject id is the only condition; the id is passed
        ' as text, so 42 becomes "42".
        Filter.Reset()
        Filter.Add("CustomerActivitySubjectId", CStr(CustomerActivitySubjectId))
        ' Loads through the base Fill using the filter just set.
        Fill()
    End Sub

    Public Function Add(Item As API.CustomerInfo.ICustomerActivitySubject) As Integer
        MyBase.Add(Item)
        ' Reports Count - 1, the last position, as the index of the item just added; with 4 items
        ' after the add, this is 3.
        Return Count - 1
    End Function

    Public Function AddNew() As API.CustomerInfo.ICustomerActivitySubject
        ' The base AddNew result is returned as the item interface without an explicit cast.
        Return MyBase.AddNew()
    End Function

    Public Function CreateNew() As API.CustomerInfo.ICustomerActivitySubject
        Dim Item As API.Core.IBusinessObject = BaseCreateNew()
        ' Marks the created object as new before returning it.
        Item.IsNewObjectFlag = True
        Return Item
    End Function

    Public Sub Remove(Item As API.CustomerInfo.ICustomerActivitySubject)
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the schema for CUS_ACTIVITY_SUBJECT. Each PropertyInfo ties a property name used by
    ''' CustomerActivitySubject's Getter and Setter to a column, along with its type, caption,
    ''' required flag and limits. The schema is added to Schemas only after every property has been
    ''' added to it.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim sch As API.Core.ISchema = New API.Core.Schema()
        sch.Name = _ListInterface.FullName
        sch.ItemCaption = "Customer Activity Subject"
        sch.TableName = "CUS_ACTIVITY_SUBJECT"
        sch.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

        Dim pi As API.Core.LongValuePropertyInfo

        pi = New API.Core.LongValuePropertyInfo
        With pi
            .Name = "CustomerActivityId"
            .ColumnName = "CUS_ACTIVITY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Customer Activity Id"
            .Description = "Customer Activity Id"
            .IsValueType = True
            ' CustomerActivityId is auto-numbered, with the number generated upfront, and cannot
            ' change on update; its range is 1 to 999999999999 (twelve nines), which is well
            ' inside Long.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 1
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        sch.Add(pi)

        Dim spvpi As API.Core.StringValuePropertyInfo

        spvpi = New API.Core.StringValuePropertyInfo
        With spvpi
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Smart
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        sch.Add(spvpi)

        Dim dvpi As API.Core.DateValuePropertyInfo

        dvpi = New API.Core.DateValuePropertyInfo
        With dvpi
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today().Date is evaluated once, when this schema is built, so the default is
            ' that day's date rather than the day a record is created.
            .DefaultValue = Date.Today().Date
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        sch.Add(dvpi)

        spvpi = New API.Core.StringValuePropertyInfo
        With spvpi
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            ' Unlike AddedBy and AddedOn, ChangedBy and ChangedOn are not marked required, so they
            ' may be left empty.
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Smart
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        sch.Add(spvpi)

        dvpi = New API.Core.DateValuePropertyInfo
        With dvpi
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        sch.Add(dvpi)

        pi = New API.Core.LongValuePropertyInfo
        With pi
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId starts at 0, and its range allows negatives: -999999999999 to
            ' 999999999999.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        sch.Add(pi)

        pi = New API.Core.LongValuePropertyInfo
        With pi
            .Name = "CustomerActivitySubjectId"
            .ColumnName = "CUS_ACTIVITY_SUBJECT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Customer Activity Subject Id"
            .Description = ""
            .IsValueType = True
            .IsAutoNumbered = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' KeyPosition 1 makes CustomerActivitySubjectId the only key column in this schema. It
            ' is auto-numbered but, unlike CustomerActivityId, not flagged as generated upfront,
            ' and its range starts at 0.
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        sch.Add(pi)

        Dim cpi As API.Core.CodePropertyInfo
        cpi = New API.Core.CodePropertyInfo
        With cpi
            .Name = "CallTopicCode"
            .ColumnName = "CALL_TOPIC_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(API.Core.AppCode)
            .Caption = "Call Topic"
            .Description = "Call Topic"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            ' CallTopicCode is required and stored in CALL_TOPIC_CODE as an AppCode; its
            ' parameters pass the fixed values CALL_TOPIC and MRM.
            .Parameters.Add(New API.Core.CodeParameter("Type", "CALL_TOPIC", False))
            .Parameters.Add(New API.Core.CodeParameter("Subsystem", "MRM", False))
        End With
        sch.Add(cpi)

        Dim csbcpi As API.Core.CodePropertyInfo
        csbcpi = New API.Core.CodePropertyInfo
        With csbcpi
            .Name = "CallTopicSubcode"
            .ColumnName = "CALL_TOPIC_SUBCODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(API.Core.AppSubcode)
            .Caption = "Call Topic Subcode"
            .Description = "Call Topic Subcode"
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New API.Core.CodeParameter("Type", "CALL_TOPIC", False))
            ' The subcode adds a Code parameter that names the CALL_TOPIC_CODE column, and it is
            ' the only parameter passed with True; the subcode itself is not required.
            .Parameters.Add(New API.Core.CodeParameter("Code", "CALL_TOPIC_CODE", True))
            .Parameters.Add(New API.Core.CodeParameter("Subsystem", "MRM", False))
        End With
        sch.Add(csbcpi)

        Me.Schemas.Add(sch)

    End Sub

    ''' <summary>
    ''' Returns the item type's own descriptor list when it has one. Reflection looks for a public
    ''' Shared PropertyDescriptors on the resolved item type, including inherited ones through
    ''' FlattenHierarchy, and invokes it with no target and no arguments. Without such a method, it
    ''' falls back to the properties TypeDescriptor reports, with no Bindable filter or ordering.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim itemType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerActivitySubject))
        Dim mi As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        If mi Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        Else
            Return mi.Invoke(Nothing, Nothing)
        End If
    End Function

End Class
End Namespace
