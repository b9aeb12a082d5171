' Maps two database tables to bindable business objects, each table getting a collection class
' paired with an item class. Each collection's InitializeClass resolves the list and item types
' through [Global].App.GetAPITypeForInterface. Its InitializeSchema then builds a Schema that ties
' property names to table columns. Item properties read and write values with Getter and Setter,
' keyed by the same names the schema declares, so the two must be changed together. Each
' collection's shared PropertyDescriptors finds the resolved item type's own static
' PropertyDescriptors by reflection. That method returns the bindable properties in a fixed order.
Namespace ApplicationInfo

''' <summary>
''' Collection of consent opt-in/opt-out history items backed by the
''' APP_GDPR_CONSENT_OPT_IN_OPT_OUT_HISTORY table, with list binding enabled for data-bound
''' controls.
''' </summary>
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Application Gdpr Consent Opt In Opt Out History objects"), System.ComponentModel.ListBindable(True)> _
Public Class ApplicationGdprConsentOptInOptOutHistories
    Inherits API.Core.BusinessObjectCollection
    Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Name is only defaulted when empty, so a name supplied through the (Name, ParentObject)
        ' constructor is kept.
        If Name.Length = 0 Then Name = "ApplicationGdprConsentOptInOptOutHistories"
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
        _ListInterface = GetType(API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories)
        ' The concrete list and item types are looked up from the interfaces at run time rather
        ' than fixed here, so they are whatever [Global].App maps each interface to.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing; with 3 items, indexes -1
            ' and 3 both give Nothing, while 0 to 2 return the cast item.
            If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory) Else Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal ApplicationGdprConsentOptInOptOutHistoryId As Integer)
        ' Reset clears any earlier filter conditions, so the load is restricted to this one id;
        ' the id is passed as text, for example 42 becomes "42", and the parameterless Fill then
        ' loads using the filter.
        Filter.Reset()
        Filter.Add("ApplicationGdprConsentOptInOptOutHistoryId", CStr(ApplicationGdprConsentOptInOptOutHistoryId))
        Fill()
    End Sub


    '''<summary>Add a ApplicationGdprConsentOptInOptOutHistory</summary>
    ''' <returns>The index number of the new ApplicationGdprConsentOptInOptOutHistory </returns>
    ''' <param name="Item">A ApplicationGdprConsentOptInOptOutHistory Object</param>
    Public Shadows Function Add(ByVal Item As API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory) As Integer Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories.Add
        MyBase.Add(Item)
        ' The index is computed as Count - 1 after the base add; when the base appends at the end,
        ' a collection that held 2 items returns 2, the new item's position.
        Return Count - 1
    End Function

    Public Shadows Function AddNew() As API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories.AddNew
        ' Delegates creation to the base AddNew and only narrows the result to the history item
        ' interface.
        Return DirectCast(MyBase.AddNew, API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory)
    End Function

    ''' <summary>
    ''' Creates a new ApplicationGdprConsentOptInOptOutHistory and returns it to the caller.
    ''' </summary>
    ''' <returns>A new ApplicationGdprConsentOptInOptOutHistory</returns>
    Public Function CreateNew() As API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories.CreateNew
        ' The object comes from BaseCreateNew and is flagged as new; unlike Add, this method does
        ' not call the collection's Add itself.
        Dim o As API.Core.IBusinessObject = MyBase.BaseCreateNew()
        o.IsNewObjectFlag = True
        Return DirectCast(o, API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory)
    End Function

    Public Shadows Sub Remove(ByVal Item As API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory) Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories.Remove
        MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
        ' The schema name comes from _ListInterface, which is assigned only in InitializeClass, so
        ' that method must run before this one.
        Dim nSch As API.Core.ISchema = New API.Core.Schema
        nSch.Name = _ListInterface.FullName
        nSch.ItemCaption = "Application Gdpr Consent Opt In Opt Out History"
        nSch.TableName = "APP_GDPR_CONSENT_OPT_IN_OPT_OUT_HISTORY"
        nSch.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

        ' The primary key, at key position 1 and auto-numbered, is why the item class exposes this
        ' value read-only.
        Dim appGdprConsentOptInOptOutHistoryId As New API.Core.IntegerValuePropertyInfo
        With appGdprConsentOptInOptOutHistoryId
            .Name = "ApplicationGdprConsentOptInOptOutHistoryId"
            .ColumnName = "APP_GDPR_CONSENT_OPT_IN_OPT_OUT_HISTORY_ID"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Application Gdpr Consent Opt In Opt Out History Id"
            .Description = "Application Gdpr Consent Opt In Opt Out History Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsRequired = True
            .KeyPosition = 1
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(appGdprConsentOptInOptOutHistoryId)

        ' Required but not part of the key, so the item class gives it both a getter and a setter.
        Dim applicationGdprMasterConsentOptInOptOutIdPi As New API.Core.IntegerValuePropertyInfo
        With applicationGdprMasterConsentOptInOptOutIdPi
            .Name = "ApplicationGdprMasterConsentOptInOptOutId"
            .ColumnName = "APP_GDPR_MASTER_CONSENT_OPT_IN_OPT_OUT_ID"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Application Gdpr Master Consent Opt In Opt Out Id"
            .Description = "Application Gdpr Master Consent Opt In Opt Out Id"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(applicationGdprMasterConsentOptInOptOutIdPi)

        ' PreviousData and UpdatedData set no MaxLength, IsRequired or default, unlike the audit
        ' columns below.
        Dim previousDataPi As New API.Core.StringValuePropertyInfo
        With previousDataPi
            .Name = "PreviousData"
            .ColumnName = "PREVIOUS_DATA"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Previous Data"
            .Description = "Previous Data"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(previousDataPi)

        Dim updatedDataPi As New API.Core.StringValuePropertyInfo
        With updatedDataPi
            .Name = "UpdatedData"
            .ColumnName = "UPDATED_DATA"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Updated Data"
            .Description = "Updated Data"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(updatedDataPi)

        ' AddedBy is required, limited to 20 characters and upper-cased, and it takes the literal
        ' default text "user_name" when no value is given.
        Dim addopers As New API.Core.StringValuePropertyInfo
        With addopers
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "user_name"
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(addopers)

        Dim addDates As New API.Core.DateValuePropertyInfo
        With addDates
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            ' The default date is taken once, when this schema is built, not when a row is added;
            ' the time part is midnight, so a schema built one day keeps that day's date for rows
            ' added later.
            .DefaultValue = Date.Today.Date
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(addDates)

        ' ChangedBy has the same length and case rules as AddedBy but is neither required nor
        ' defaulted.
        Dim modopers As New API.Core.StringValuePropertyInfo
        With modopers
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(modopers)

        Dim modDates As New API.Core.DateValuePropertyInfo
        With modDates
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(modDates)

        ' The concurrency value is stored as a string of at most 9 characters, is required, and
        ' starts as "0".
        Dim concurrencyIds As New API.Core.StringValuePropertyInfo
        With concurrencyIds
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "0"
            .MaxLength = 9
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        DirectCast(nSch, API.Core.IPropertyInfoList).Add(concurrencyIds)

        ' The schema is registered only after all nine properties are added, in the same order the
        ' item's PropertyDescriptors lists them.
        Schemas.Add(nSch)
    End Sub

    ''' <summary>
    ''' Finds the item type mapped to the item interface and looks for a public static
    ''' PropertyDescriptors on it, including inherited ones through FlattenHierarchy. If one exists,
    ''' it is invoked with no instance and no arguments. When the interface maps to the item class
    ''' below, this yields its bindable, ordered list. Otherwise the list falls back to
    ''' TypeDescriptor.GetProperties on the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim mi As Reflection.MethodInfo
        Dim ty As Type
        ty = [Global].App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory))
        mi = ty.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
           Return ComponentModel.TypeDescriptor.GetProperties(ty)
        Else
           Return DirectCast(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class

''' <summary>
''' One history row; each property reads or writes the field of the same name declared in the
''' collection's schema.
''' </summary>
<Serializable(), Global.System.ComponentModel.Description("Application Gdpr Consent Opt In Opt Out History")> _
Public Class ApplicationGdprConsentOptInOptOutHistory
    Inherits API.Core.BusinessObject
    Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        ' Passes Nothing for the row, so the item starts without a DataRow behind it.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Links the item back to its collection class, the one that defines its schema.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(ApplicationInfo.ApplicationGdprConsentOptInOptOutHistories)
        End Get
    End Property

    ''' <summary>
    ''' Read-only because the key is auto-numbered in the schema; the stored value is converted with
    ''' CInt.
    ''' </summary>
    Public Overridable Overloads ReadOnly Property ApplicationGdprConsentOptInOptOutHistoryId As Integer Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.ApplicationGdprConsentOptInOptOutHistoryId
        Get
            Return CInt(Getter("ApplicationGdprConsentOptInOptOutHistoryId"))
        End Get
    End Property


    ''' <summary>
    ''' Writes go through Setter under the schema name, so the value lands in the
    ''' APP_GDPR_MASTER_CONSENT_OPT_IN_OPT_OUT_ID column mapping.
    ''' </summary>
    Public Overridable Overloads Property ApplicationGdprMasterConsentOptInOptOutId As Integer Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.ApplicationGdprMasterConsentOptInOptOutId
        Get
            Return CInt(Getter("ApplicationGdprMasterConsentOptInOptOutId"))
        End Get
        Set(ByVal Value As Integer)
            Setter("ApplicationGdprMasterConsentOptInOptOutId", Value)
        End Set
    End Property

    Public Overridable Overloads Property PreviousData As String Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.PreviousData
        Get
            Return CStr(Getter("PreviousData"))
        End Get
        Set(ByVal Value As String)
            Setter("PreviousData", Value)
        End Set
    End Property

    Public Overridable Overloads Property UpdatedData As String Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.UpdatedData
        Get
            Return CStr(Getter("UpdatedData"))
        End Get
        Set(ByVal Value As String)
            Setter("UpdatedData", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have getters only, so their
    ''' values come from schema defaults or loaded data, never from callers of this class.
    ''' </summary>
    Public Overridable Overloads ReadOnly Property AddedBy As String Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property AddedOn As Date Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property ChangedBy As String Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property ChangedOn As Date Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' ConcurrencyId is exposed read-only as a string, matching its string schema type with default
    ''' "0".
    ''' </summary>
    Public Overridable Overloads ReadOnly Property ConcurrencyId As String Implements API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory.ConcurrencyId
        Get
            Return CStr(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' names(8) declares nine slots, indexes 0 to 8, one for each schema property.
        Dim names(8) As String
        Dim attribs(0) As Attribute
        names(0) = "ApplicationGdprConsentOptInOptOutHistoryId"
        names(1) = "ApplicationGdprMasterConsentOptInOptOutId"
        names(2) = "PreviousData"
        names(3) = "UpdatedData"
        names(4) = "AddedBy"
        names(5) = "AddedOn"
        names(6) = "ChangedBy"
        names(7) = "ChangedOn"
        names(8) = "ConcurrencyId"
        ' Only properties marked Bindable(True) are returned by the type cache lookup below.
        attribs(0) = New System.ComponentModel.BindableAttribute(True)
        Dim pdc As ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory)), attribs)
        ' PropertyDescriptorCollection.Sort places the listed names first, in array order, so the
        ' id comes first and ConcurrencyId ninth; any other bindable properties follow in default
        ' order.
        Return pdc.Sort(names)
    End Function

End Class

''' <summary>
''' Collection for the APP_GDPR_DATA_COLUMNS table, set up the same way as the history collection
''' above.
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Application Gdpr Data Columns objects")> _
Public Class ApplicationGdprDataColumnes
    Inherits API.Core.BusinessObjectCollection
    Implements API.ApplicationInfo.IApplicationGdprDataColumnes

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Same defaulting rule as the history collection: a name already set is left alone.
        If Name.Length = 0 Then Name = "ApplicationGdprDataColumnes"
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
        _ListInterface = GetType(API.ApplicationInfo.IApplicationGdprDataColumnes)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.ApplicationInfo.IApplicationGdprDataColumns)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationGdprDataColumns Implements API.ApplicationInfo.IApplicationGdprDataColumnes.Item
        Get
            ' Same bounds check: an index outside 0 to Count - 1 returns Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationGdprDataColumns) Else Return Nothing
        End Get
    End Property


    '''<summary>Add a ApplicationGdprDataColumns</summary>
    ''' <returns>The index number of the new ApplicationGdprDataColumns </returns>
    ''' <param name="Item">A ApplicationGdprDataColumns Object</param>
    Public Shadows Function Add(ByVal Item As API.ApplicationInfo.IApplicationGdprDataColumns) As Integer Implements API.ApplicationInfo.IApplicationGdprDataColumnes.Add
        MyBase.Add(Item)
        ' Returns Count - 1 after the base add, the same index rule as the history collection.
        Return Count - 1
    End Function

    Public Shadows Function AddNew() As API.ApplicationInfo.IApplicationGdprDataColumns Implements API.ApplicationInfo.IApplicationGdprDataColumnes.AddNew
        Return DirectCast(MyBase.AddNew, API.ApplicationInfo.IApplicationGdprDataColumns)
    End Function

    ''' <summary>
    ''' Creates a new ApplicationGdprDataColumns and returns it to the caller.
    ''' </summary>
    ''' <returns>A new ApplicationGdprDataColumns</returns>
    Public Function CreateNew() As API.ApplicationInfo.IApplicationGdprDataColumns Implements API.ApplicationInfo.IApplicationGdprDataColumnes.CreateNew
        ' Creates the item via BaseCreateNew and flags it new without adding it through this
        ' collection's Add.
        Dim o As API.Core.IBusinessObject = MyBase.BaseCreateNew()
        o.IsNewObjectFlag = True
        Return DirectCast(o, API.ApplicationInfo.IApplicationGdprDataColumns)
    End Function

    Public Shadows Sub Remove(ByVal Item As API.ApplicationInfo.IApplicationGdprDataColumns) Implements API.ApplicationInfo.IApplicationGdprDataColumnes.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' This schema sets only the name, caption and table and declares no properties, so the item
    ''' class has no named fields to read or write.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim nSch As API.Core.ISchema = New API.Core.Schema
        nSch.Name = _ListInterface.FullName
        nSch.ItemCaption = "Application Gdpr Data Columns"
        nSch.TableName = "APP_GDPR_DATA_COLUMNS"
        nSch.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table
        Schemas.Add(nSch)
    End Sub

    ''' <summary>
    ''' Same reflection lookup as the history collection, here against the type mapped to
    ''' IApplicationGdprDataColumns, falling back to TypeDescriptor.GetProperties when no static
    ''' method is found.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim mi As Reflection.MethodInfo
        Dim ty As Type
        ty = [Global].App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationGdprDataColumns))
        mi = ty.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
           Return ComponentModel.TypeDescriptor.GetProperties(ty)
        Else
           Return DirectCast(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class

''' <summary>
''' Item for the data columns table; it adds no properties of its own beyond what the base business
''' object provides.
''' </summary>
<Serializable(), Global.System.ComponentModel.Description("Application Gdpr Data Columns")> _
Public Class ApplicationGdprDataColumns
    Inherits API.Core.BusinessObject
    Implements API.ApplicationInfo.IApplicationGdprDataColumns

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Points the item back to ApplicationGdprDataColumnes, whose schema declares no
            ' properties.
            Return GetType(ApplicationInfo.ApplicationGdprDataColumnes)
        End Get
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' names(-1) declares an empty array, so Sort applies no fixed order and the bindable
        ' properties come back in default order.
        Dim names(-1) As String
        Dim attribs(0) As Attribute
        attribs(0) = New System.ComponentModel.BindableAttribute(True)
        Dim pdc As ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationGdprDataColumns)), attribs)
        Return pdc.Sort(names)
    End Function

End Class

End Namespace
