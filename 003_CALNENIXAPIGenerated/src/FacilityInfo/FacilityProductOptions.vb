' Defines a bindable, serializable collection of facility product option records that are read
' from and written to the FAC_PRODUCT_OPTION table. InitializeClass records the list and item
' interfaces and resolves their concrete types through Global.App. InitializeSchema then reads the
' list interface to build a schema that maps each property to a column, with a three-part key of
' ProductId, RequirementCode and RequirementSubcode. The Fill overload loads by that same key
' through the Filter, and the typed Item, Add, AddNew, CreateNew and Remove members cast between
' the option interface and the base business object. The shared PropertyDescriptors function
' passes the descriptor request on to whatever item type the mapping returns.
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.Enumerations

Imports System.ComponentModel

Namespace FacilityInfo

    ''' <summary>
    ''' A collection of FacilityProductOption objects. 
    ''' </summary>

    <Serializable()> _
    <ComponentModel.Description("A collection of FacilityProductOption objects.")> _
    <ComponentModel.Bindable(True)> _
    <ComponentModel.ListBindable(True)> _
    Public Class FacilityProductOptions
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.FacilityInfo.IFacilityProductOptions

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductOptions.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a new instance of an FacilityProductOptions collection.
        ''' </summary>
        ''' <param name="OrgId">An Organization identifier.</param>
        ''' <param name="OrgUnitId">An organization unit identifier.</param>
        Public Sub New(OrgId As String, OrgUnitId As String)
            ' Both identifiers are passed straight to the base collection; nothing here checks or
            ' stores them.
            MyBase.New(OrgId, OrgUnitId)
        End Sub


        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductOptions with the specified
        ''' name and parent object.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' The name given here is used by InitializeClass, which only supplies a default name
            ' when the current one is empty.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Creates a new instance of this collection to reconstruct it from a serialization.
        ''' </summary>
        ''' <remarks>
        ''' When this collection is serialized, the .NET Framework will call
        ''' this constructor to reinitialize the object from it's serialized form.
        ''' </remarks>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' Used by .NET serialization to rebuild the collection; it has to stay public with
            ' this signature for deserialization to find it.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Initializes an instance of the class.
        ''' </summary>
        ''' <remarks>Called from a constructor when a new instance of this class is created.</remarks>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced with "FacilityProductOptions", so a non-empty name
            ' that is already assigned is kept.
            If Me.Name.Length = 0 Then
                Me.Name = "FacilityProductOptions"
            End If


            ' Tags the collection with the FacilityInfo namespace value from the shared
            ' enumeration.
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FacilityInfo

            ' InitializeSchema reads _ListInterface.FullName, so this field must be set before the
            ' schema is built, or that call would fail on Nothing.
            Me._ListInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityProductOptions)
            ' The concrete list and item types come from the Global.App mapping rather than being
            ' fixed here; PropertyDescriptors uses the same lookup for the item type.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityProductOption)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary>
        ''' Returns the item at the specified index.
        ''' </summary>
        ''' <returns>
        ''' A IFacilityProductOption object.
        ''' </returns>
        Default Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityProductOption Implements CALNENIX.API.FacilityInfo.IFacilityProductOptions.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. For example, with 3
                ' items, indexes 0 to 2 return an item, while 3 or -1 return Nothing. And
                ' evaluates both comparisons, which is harmless here.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is cast to the option interface; this cast succeeds only when
                    ' the stored object implements IFacilityProductOption.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FacilityInfo.IFacilityProductOption)
                End If

                Return Nothing
            End Get
        End Property


#Region "Fill"

        ''' <summary>
        ''' Object Fill Parameters
        ''' </summary>
        ''' <param name="ProductId">
        ''' A long value.
        ''' </param>
        ''' <param name="RequirementCode">
        ''' A string value up to maximum length of 20 characters.
        ''' </param>
        ''' <param name="RequirementSubcode">
        ''' A string value up to maximum length of 5 characters.
        ''' </param>
        Public Overridable Overloads Sub Fill(ProductId As Long, RequirementCode As String, RequirementSubcode As String)
            ' The filter is reset first so that criteria from an earlier Fill do not combine with
            ' the three key values added below.
            Me.Filter.Reset()
            ' Filter values are strings, so the numeric id is converted; a ProductId of 42 becomes
            ' "42".
            Me.Filter.Add("ProductId", CStr(ProductId))
            ' The two code filters are passed as plain strings. The schema limits them to 20 and 5
            ' characters, but this method does not check either length.
            Me.Filter.Add("RequirementCode", RequirementCode)
            Me.Filter.Add("RequirementSubcode", RequirementSubcode)

            ' The parameterless base Fill runs the actual load using the filter built above, which
            ' matches the three key positions defined in InitializeSchema.
            Me.Fill()
        End Sub

#End Region
#Region "Collection Functions"


        ''' <summary>
        ''' Adds an item to this collection.
        ''' </summary>
        ''' <param name="Item">An existing instance of a FacilityProductOption object.</param>
        ''' <returns>
        ''' The index of the newly added item.
        ''' </returns>
        Public Overloads Function Add(Item As CALNENIX.API.FacilityInfo.IFacilityProductOption) As Integer Implements CALNENIX.API.FacilityInfo.IFacilityProductOptions.Add
            ' The typed item is widened to IBusinessObject so that the base Add accepts it.
            MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
            ' The index is worked out from the count after the add rather than returned by the
            ' base call. With two items before the call, Count becomes 3 and 2 is returned.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Creates a new instance of a FacilityProductOption object, 
        ''' adds it to this collection, and returns the reference.
        ''' </summary>
        ''' <returns>A reference to a new FacilityProductOption.</returns>
        Public Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityProductOption Implements CALNENIX.API.FacilityInfo.IFacilityProductOptions.AddNew
            ' The base AddNew both creates and adds the item; only the cast to the option
            ' interface happens here.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.FacilityInfo.IFacilityProductOption)
        End Function

        ''' <summary>
        ''' Creates a new instance of a FacilityProductOption object and returns the reference.
        ''' </summary>
        ''' <returns>A reference to a new FacilityProductOption.</returns>
        Public Overloads Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityProductOption Implements CALNENIX.API.FacilityInfo.IFacilityProductOptions.CreateNew
            ' Unlike AddNew, this creates an item without adding it to the collection, so the
            ' caller has to call Add to include it.
            Dim item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The new-object flag is set here because BaseCreateNew is called directly rather than
            ' through AddNew.
            item.IsNewObjectFlag = True
            Return DirectCast(item, CALNENIX.API.FacilityInfo.IFacilityProductOption)
        End Function

        ''' <summary>
        ''' Removes a item from this collection.
        ''' </summary>
        ''' <param name="Item">The item to remove from the collection</param>
        Public Shadows Sub Remove(Item As CALNENIX.API.FacilityInfo.IFacilityProductOption) Implements CALNENIX.API.FacilityInfo.IFacilityProductOptions.Remove
            ' Shadows the base Remove with a typed version and casts to IBusinessObject for the
            ' base call.
            MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub


#End Region
#Region "InitializeSchema"

        ''' <summary>
        ''' Initializes the schema for the class.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' A fresh schema is built on each call and added to Schemas at the end.
            Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
            ' The schema is named after the list interface's full name, which depends on
            ' InitializeClass having already run.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "Facility Product Option"

            ' The table name and table object type say where the property-to-column mappings below
            ' are read and written.
            schema.TableName = "FAC_PRODUCT_OPTION"
            schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            Dim productIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
            With productIdInfo
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 to 3 across ProductId, RequirementCode and RequirementSubcode
                ' forms the composite key that Fill filters on.
                .KeyPosition = 1

                ' The allowed range is 0 through 999999999999; the same range is used for
                ' ConcurrencyId.
                .MinValue = 0
                .MaxValue = 999999999999

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(productIdInfo)


            Dim addedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With addedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is marked required, whereas ChangedBy below is not, so only a missing
                ' added-by name counts as required.
                .IsRequired = True

                .MaxLength = 20
                ' Both user-name columns have their capitalization rule set to Uppercase and are
                ' capped at 20 characters.
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(addedByInfo)

            Dim addedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With addedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(addedOnInfo)

            Dim changedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With changedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True

                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(changedByInfo)

            Dim changedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With changedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(changedOnInfo)

            ' ConcurrencyId is defined as a long with a fixed range; the item class exposes it
            ' read-only.
            Dim concurrencyIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True

                .MinValue = 0
                .MaxValue = 999999999999

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(concurrencyIdInfo)

            ' The flag uses the YES_NO type reference and is the one Boolean property in the
            ' schema.
            Dim defaultIntoOrdersFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With defaultIntoOrdersFlagInfo
                .Name = "DefaultIntoOrdersFlag"
                .ColumnName = "DEFAULT_INTO_ORDERS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
                .Caption = "Default into Orders"
                .Description = "This value property allows for the setting of the Default Into Orders flag."
                .IsValueType = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schema.Add(defaultIntoOrdersFlagInfo)

            Dim commentsInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With commentsInfo
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True

                ' Comments is the longest string here at 255 characters and is not required.
                .MaxLength = 255

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            schema.Add(commentsInfo)

            ' Code properties are typed as AppCode and AppSubcode, while the item class exposes
            ' them as ICode with matching string forms.
            Dim requirementCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
            With requirementCodeInfo
                .Name = "RequirementCode"
                .ColumnName = "REQUIREMENT_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Requirement"
                .Description = "Requirement"
                ' Both code properties are required key members in positions 2 and 3, after
                ' ProductId.
                .KeyPosition = 2
                .IsRequired = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

                ' The Subsystem and Type parameters are fixed values flagged False; the subcode
                ' property below repeats both.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MTG", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "REQUIREMENT", False))
            End With
            schema.Add(requirementCodeInfo)

            Dim requirementSubcodeInfo As New CALNENIX.API.Core.CodePropertyInfo
            With requirementSubcodeInfo
                .Name = "RequirementSubcode"
                .ColumnName = "REQUIREMENT_SUBCODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                ' The subcode is typed AppSubcode, unlike the AppCode used for the requirement
                ' code.
                .Type = GetType(CALNENIX.API.Core.AppSubcode)
                .Caption = "Sub-Requirement"
                .Description = "Sub-Requirement"
                .KeyPosition = 3
                .IsRequired = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MTG", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "REQUIREMENT", False))
                ' This third parameter, flagged True, unlike the fixed ones, names
                ' REQUIREMENT_CODE, the column of the requirement code property defined just
                ' above.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Code", "REQUIREMENT_CODE", True))
            End With
            schema.Add(requirementSubcodeInfo)

            ' The schema is registered only after all nine property infos have been added.
            Me.Schemas.Add(schema)

        End Sub

#End Region
#Region "Property Descriptors"

        ''' <summary>
        ''' Generates the property descriptors for the properties 
        ''' of the item type.
        ''' </summary>
        ''' <returns>
        ''' A System.ComponentModel.PropertyDescriptorCollection object.
        ''' </returns>
        ''' <remarks>
        ''' Property descriptors are cached after the first
        ''' time they are requested.
        ''' </remarks>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1720", MessageId:="bool")> _
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The item type is found through the same Global.App mapping as _ItemType, so the
            ' descriptors match the registered concrete class.
            Dim itemType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityProductOption))
            ' FlattenHierarchy with Static and Public also finds a shared PropertyDescriptors
            ' declared on a public base class of the mapped type.
            Dim methodInfo As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            ' When the mapped type has no such method, the standard TypeDescriptor properties are
            ' returned, without the Bindable filter or the fixed sort order.
            If methodInfo Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            ' Invoked with no instance and no arguments because the method is shared. If the
            ' mapping returns FacilityProductOption, its method supplies the Bindable properties
            ' sorted in its ten-name order.
            Return DirectCast(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace
