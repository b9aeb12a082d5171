' Holds APP_SF_MAP_OBJECT_DEFAULT records as a typed collection on top of the core business-object
' collection, with each item typed as IApplicationSfMapObjectDefault. InitializeClass sets the
' collection name and resolves the list and item interfaces to concrete types through
' [Global].App. InitializeSchema describes the table's columns, key and audit fields so the base
' class can map rows to items. Callers load rows with Fill, which narrows the shared Filter to one
' id before handing off to the base load. Add, AddNew, CreateNew and Remove only cast or forward
' to the base, and PropertyDescriptors gives binding code the item's property list without needing
' an instance.
Namespace ApplicationInfo

    ''' <summary>
    ''' Marked serializable and list-bindable so a whole set of defaults can be bound to list
    ''' controls. The members below only set up type and schema information, or cast and forward to
    ''' the base collection.
    ''' </summary>
    <Serializable(), ComponentModel.Description("A collection of Application Sf Map Object Default objects"), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)> _
    Public Class ApplicationSfMapObjectDefaults
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults

#Region " Constructors "
        ''' <summary>
        ''' None of the constructors sets fields itself; each passes its arguments unchanged to the
        ''' matching base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A non-empty Name given here survives InitializeClass, because that method only fills
        ''' Name when it is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, forwarded so the base can restore its own state from info
        ''' and context.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        Protected Overrides Sub InitializeClass()
            ' Only a zero-length Name is replaced, so a name given to the constructor wins. Name
            ' must not be Nothing here, because reading .Length on Nothing would throw.
            If Me.Name.Length = 0 Then Name = "ApplicationSfMapObjectDefaults"
            CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo

            _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults)
            ' _ListType and _ItemType are looked up from the interfaces rather than fixed to this
            ' class, so whatever concrete type [Global].App maps to each interface is the one
            ' used.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#Region " Public Properties "
        ''' <summary>
        ''' Shadows the base indexer, so only references typed as this class get the typed result; a
        ''' base-typed reference still reaches the base Item.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault
            Get
                ' Out-of-range indexes, including negatives, return Nothing instead of throwing;
                ' with 3 items, both index 3 and index -1 give Nothing.
                If (nIndex >= 0) And (nIndex < Items.Count) Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault)
                End If
                Return Nothing
            End Get
        End Property
#End Region


#Region " Fill "

        Public Overridable Overloads Sub Fill(ByVal ApplicationSfMapObjectDefaultId As Long) Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults.Fill
            ' Reset clears earlier criteria on the shared Filter, so the load matches only this id
            ' instead of combining with leftover filters; the filter stays set after the call
            ' returns.
            Filter.Reset()
            ' The id is passed as text under the property name, not the column name, so 42 becomes
            ' "42" for ApplicationSfMapObjectDefaultId.
            Filter.Add("ApplicationSfMapObjectDefaultId", CStr(ApplicationSfMapObjectDefaultId))
            ' The parameterless Fill does the actual load, using the filter set just above.
            Fill()
        End Sub
#End Region




#Region " Collection Methods"

#Region " Add "
        Public Shadows Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults.Add
            MyBase.Add(Item)
            ' The index returned is Count - 1, which is the new item's position when the base
            ' appends it; adding to a list of 4 makes Count 5 and returns 4.
            Return Me.Count - 1

        End Function
#End Region

#Region " AddNew "
        Public Shadows Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults.AddNew
            ' DirectCast never converts, so this throws if the base returns an object that does
            ' not implement the item interface.
            Return DirectCast(MyBase.AddNew, CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault)

        End Function

#End Region


#Region " CreateNew "

        Public Shadows Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults.CreateNew
            Dim NewObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The object comes from BaseCreateNew and is then marked new here, so the caller
            ' always receives it already flagged.
            NewObject.IsNewObjectFlag = True
            Return DirectCast(NewObject, CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault)

        End Function
#End Region

        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault) Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds a single schema for the collection. Each property info maps a property name to a
        ''' column, a type and its rules, and is added to sch in order; sch is registered in Schemas
        ''' only at the end, so an exception partway through leaves nothing registered.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim sch As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass or this line throws.
            sch.Name = Me._ListInterface.FullName
            sch.ItemCaption = "Application Sf Map Object Default"
            sch.TableName = "APP_SF_MAP_OBJECT_DEFAULT"
            ' CBool("False") parses the text to False, so primary search groups are turned off for
            ' this schema.
            sch.UsePrimarySearchGroup = CBool("False")
            sch.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            Dim ApplicationSfMapObjectDefaultId As New CALNENIX.API.Core.LongValuePropertyInfo
            With ApplicationSfMapObjectDefaultId
                .Name = "ApplicationSfMapObjectDefaultId"
                .ColumnName = "APP_SF_MAP_OBJECT_DEFAULT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Application Sf Map Object Default Id"
                .Description = "Application Sf Map Object Default Id"
                .IsValueType = True
                ' The id is the only key column (KeyPosition 1) and is auto-numbered, so new
                ' records need not set it. Its range of 0 to 999999999999 is twelve digits and
                ' fits easily in a Long.
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(ApplicationSfMapObjectDefaultId)

            ' Ties each default to a map object by id. It is required but not auto-numbered, so
            ' callers must set it; it shares the key's range.
            Dim ApplicationSfMapObjectId As New CALNENIX.API.Core.LongValuePropertyInfo
            With ApplicationSfMapObjectId
                .Name = "ApplicationSfMapObjectId"
                .ColumnName = "APP_SF_MAP_OBJECT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Application Sf Map Object Id"
                .Description = "Application Sf Map Object Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(ApplicationSfMapObjectId)

            Dim ObjectFieldName As New CALNENIX.API.Core.StringValuePropertyInfo
            With ObjectFieldName
                .Name = "ObjectFieldName"
                .ColumnName = "OBJECT_FIELD_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Default Field Name"
                .Description = "Object Field Name"
                .IsValueType = True
                .IsRequired = True
                ' Both the field name and the field value allow 50 characters, but only the name
                ' is required, so the value may be left empty.
                .MaxLength = 50
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            sch.Add(ObjectFieldName)

            Dim ObjectFieldValue As New CALNENIX.API.Core.StringValuePropertyInfo
            With ObjectFieldValue
                .Name = "ObjectFieldValue"
                .ColumnName = "OBJECT_FIELD_VALUE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Default Field Value"
                .Description = "Object Field Value"
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            sch.Add(ObjectFieldValue)

            ' Audit
            Dim AddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                ' The default is the literal text user_name, held to 20 characters and given an
                ' upper-case capitalization rule.
                .DefaultValue = "user_name"
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            sch.Add(AddedBy)

            Dim AddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is evaluated once, when this schema is built, so the default is
                ' that day rather than the day of each later insert. The extra .Date only drops a
                ' time part that is already zero.
                .DefaultValue = Date.Today.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            sch.Add(AddedOn)

            Dim ChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Unlike the Added pair, both Changed fields are optional and have no default, so a
            ' new record can leave them empty.
            With ChangedBy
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
            sch.Add(ChangedBy)

            Dim ChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With ChangedOn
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
            sch.Add(ChangedOn)

            Dim ConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                ' Required and defaulting to 0, so a new record starts with a concurrency value
                ' inside the 0 to 999999999999 range.
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            sch.Add(ConcurrencyId)

            Dim DisplayOrder As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With DisplayOrder
                .Name = "DisplayOrder"
                .ColumnName = "DISPLAY_ORDER"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Display Order"
                .Description = "This value indicates the order in which records are to be displayed."
                .IsValueType = True
                ' Uses Integer rather than Long, is required and defaults to 0, so records left at
                ' the default all share order 0.
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            sch.Add(DisplayOrder)

            Dim SystemFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With SystemFlag
                .Name = "SystemFlag"
                .ColumnName = "SYSTEM_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "System"
                .Description = "This property indicates if the default value is a system value or not."
                .IsValueType = True
                ' Not required and defaults to False, so records are non-system unless set
                ' otherwise.
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            sch.Add(SystemFlag)

            ' Unlike the value properties, the two code properties use PropertyTypeEnum.Code and
            ' the AppCode type, and each carries Type and Subsystem parameters. The location type
            ' is required but has no default, so callers must supply it.
            Dim ObjectLocationTypeCode As New CALNENIX.API.Core.CodePropertyInfo
            With ObjectLocationTypeCode
                .Name = "ObjectLocationTypeCode"
                .ColumnName = "OBJECT_LOCATION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Default For"
                .Description = "Object Location Type"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "OBJECT_LOCATION_TYPE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "APP", False))
            End With
            sch.Add(ObjectLocationTypeCode)

            Dim ObjectFieldTypeCode As New CALNENIX.API.Core.CodePropertyInfo
            With ObjectFieldTypeCode
                .Name = "ObjectFieldTypeCode"
                .ColumnName = "OBJECT_FIELD_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Field Type"
                .Description = "This code property determines what type this field is."
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "APP", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "OBJECT_FIELD_TYPE", False))
                ' Of the two code properties, only the field type has a default, the text
                ' DEFAULT_VALUE.
                .DefaultValue = "DEFAULT_VALUE"
            End With
            sch.Add(ObjectFieldTypeCode)

            ' Registering the schema is the last step, after every property has been added.
            Schemas.Add(sch)
        End Sub
#End Region

#Region " Compact API Layout "

        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim m As Reflection.MethodInfo
            ' Descriptors come from the concrete type mapped to the item interface, so a
            ' replacement item type supplies its own list.
            Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault))
            ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors that the
            ' item type inherits, not only one it declares itself.
            m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' When no such method exists, reflection over the item type's properties is the
            ' fallback. Otherwise the method is invoked with no instance and no arguments, and its
            ' result is cast.
            If m Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(t) Else Return DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function
#End Region

    End Class

End Namespace
