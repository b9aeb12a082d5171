' Holds a list of customer special need records read from the CUS_SPECIAL_NEED view, and defines
' the schema that maps view columns to item properties. InitializeClass names the collection and
' resolves the concrete list and item types from their interfaces. InitializeSchema then names the
' schema from _ListInterface, so it depends on InitializeClass having set that field. Fill sets a
' filter on all five key columns before calling the base Fill. The typed Add, AddNew, CreateNew,
' Remove and Item members cast between ICustomerSpecialNeed and IBusinessObject around the base
' collection, and the shared PropertyDescriptors delegates property discovery to the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.Data
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    <Serializable()>
    <System.ComponentModel.Description("A collection of CustomerSpecialNeed objects.")>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)> _
    Public Class CustomerSpecialNeeds
        Inherits BusinessObjectCollection
        Implements API.CustomerInfo.ICustomerSpecialNeeds

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub


        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub


        ''' <summary>
        ''' Used when a parent object owns the collection under a given name; InitializeClass keeps
        ''' a non-empty name and only falls back to CustomerSpecialNeeds when the name is empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Class-wide Housekeeping"

        ''' <summary>
        ''' Sets up the types the rest of the class relies on. _ListInterface feeds the schema name,
        ''' and _ListType and _ItemType are the concrete types resolved through the application's
        ''' interface-to-type lookup.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            If Name.Length = 0 Then Name = "CustomerSpecialNeeds"
            CALNENIXNamespace = NamespaceEnum.CustomerInfo
            _ListInterface = GetType(API.CustomerInfo.ICustomerSpecialNeeds)
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.CustomerInfo.ICustomerSpecialNeed)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub


        ''' <summary>
        ''' Bounds-checked typed indexer that returns Nothing instead of throwing. With 3 items,
        ''' indexes 0 to 2 return items, while 3 or -1 return Nothing; VB's And evaluates both
        ''' comparisons, which is harmless here.
        ''' </summary>
        Public Overloads ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerSpecialNeed
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), API.CustomerInfo.ICustomerSpecialNeed)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Loads records matching a full key. Reset first clears criteria left by an earlier Fill
        ''' so they are not combined with these. The five filter names match the schema properties
        ''' at key positions 1 to 5.
        ''' </summary>
        Public Overridable Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer, Subsystem As String, NeedCode As String, NeedTypeCode As String)
            Filter.Reset()
            Filter.Add("MasterCustomerId", MasterCustomerId)
            Filter.Add("SubCustomerId", SubCustomerId)
            Filter.Add("Subsystem", Subsystem)
            Filter.Add("NeedCode", NeedCode)
            Filter.Add("NeedTypeCode", NeedTypeCode)
            ' The parameterless base Fill runs with the filter just built.
            Fill()
        End Sub


        ''' <summary>
        ''' Returns Count - 1 after the base Add, the last index; adding to a collection that held 2
        ''' items returns 2.
        ''' </summary>
        Public Overloads Function Add(Item As API.CustomerInfo.ICustomerSpecialNeed) As Integer _
          Implements API.CustomerInfo.ICustomerSpecialNeeds.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function


        ''' <summary>
        ''' Shadows the untyped base AddNew only to return the item interface; creating the item is
        ''' left to the base.
        ''' </summary>
        Public Shadows Function AddNew() As API.CustomerInfo.ICustomerSpecialNeed _
          Implements API.CustomerInfo.ICustomerSpecialNeeds.AddNew
            Return CType(MyBase.AddNew, API.CustomerInfo.ICustomerSpecialNeed)
        End Function


        ''' <summary>
        ''' Builds the item through BaseCreateNew and sets IsNewObjectFlag itself, rather than going
        ''' through the base AddNew as AddNew does.
        ''' </summary>
        Public Shadows Function CreateNew() As API.CustomerInfo.ICustomerSpecialNeed _
          Implements API.CustomerInfo.ICustomerSpecialNeeds.CreateNew
            Dim obj As IBusinessObject = BaseCreateNew()
            obj.IsNewObjectFlag = True

            Return CType(obj, API.CustomerInfo.ICustomerSpecialNeed)
        End Function


        Public Overloads Sub Remove(Item As API.CustomerInfo.ICustomerSpecialNeed) _
           Implements API.CustomerInfo.ICustomerSpecialNeeds.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region "Schema Definition"

        ''' <summary>
        ''' Describes how each item property maps onto a column of CUS_SPECIAL_NEED. The schema is
        ''' named after _ListInterface.FullName, so InitializeClass must already have set that
        ''' field.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim objSchema As ISchema

            objSchema = New Schema()
            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "Customer Special Need"
            objSchema.TableName = "CUS_SPECIAL_NEED"
            ' TableName holds the name of a view here, since DatabaseObjectType is View.
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim valueProp As StringValuePropertyInfo

            ' master_customer_id
            valueProp = New StringValuePropertyInfo
            With valueProp
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                ' Customer IDs take their maximum length from the runtime parameters, are
                ' upper-cased, and are set for left padding with '0' and no prefix; KeyPosition 1
                ' makes this the first key column.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.LeftPadding
                .PaddingCharacter = "0"c
                .PaddingPrefix = String.Empty
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CUSTOMER_ID"
            End With

            objSchema.Add(valueProp)

            ' sub_customer_id
            Dim integerProp As IntegerValuePropertyInfo

            integerProp = New IntegerValuePropertyInfo
            With integerProp
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the sub customer ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Sub customer IDs are limited to 0 through 999 and form the second key column.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "SUB_SEQUENCE"
            End With

            objSchema.Add(integerProp)

            'SUBSYSTEM
            Dim strProp As StringValuePropertyInfo

            strProp = New StringValuePropertyInfo
            With strProp
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystems."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                ' Subsystem defaults to CUS, holds at most 4 characters, is upper-cased and is the
                ' third key column.
                .DefaultValue = "CUS"
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "SUBSYSTEM_CODE"
            End With

            objSchema.Add(strProp)

            'DESCR
            strProp = New StringValuePropertyInfo
            With strProp
                .Name = "Description"
                .ColumnName = "DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                ' Description is required with at most 50 characters, while Comments below is
                ' optional and allows up to 2000.
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With

            objSchema.Add(strProp)

            'COMMENTS
            strProp = New StringValuePropertyInfo
            With strProp
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Comments"
                .Description = "This value property displays the comments."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "COMMENTS_LONG"
            End With

            objSchema.Add(strProp)

            'ADDOPER
            Dim valueStringProp As StringValuePropertyInfo
            valueStringProp = New StringValuePropertyInfo
            With valueStringProp
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' The adding user is required, but the modifying user below is not, and neither
                ' date field is marked required.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "USER_ID"
            End With

            objSchema.Add(valueStringProp)

            'ADDDATE
            Dim valueDateProp As DateValuePropertyInfo
            valueDateProp = New DateValuePropertyInfo
            With valueDateProp
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "datetime"
            End With

            objSchema.Add(valueDateProp)

            'MODOPER
            valueStringProp = New StringValuePropertyInfo
            With valueStringProp
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "USER_ID"
            End With

            objSchema.Add(valueStringProp)


            'MODDATE
            valueDateProp = New DateValuePropertyInfo
            With valueDateProp
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "datetime"
            End With

            objSchema.Add(valueDateProp)

            'CONCURRENCY_ID
            Dim longProp As LongValuePropertyInfo
            longProp = New LongValuePropertyInfo
            With longProp
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' Long is needed because MaxValue 999999999999 exceeds the Integer maximum of
                ' 2147483647; the value starts at 0.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CONCURRENCY_ID"
            End With

            objSchema.Add(longProp)

            'NEED_CODE
            Dim CodeProp As CodePropertyInfo
            CodeProp = New CodePropertyInfo
            With CodeProp
                .Name = "NeedCode"
                .ColumnName = "NEED_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' NeedCode is a subcode. Its lookup takes the fixed CUS subsystem and
                ' SPECIAL_NEEDS type, plus a Code parameter naming the NEED_TYPE_CODE column, the
                ' only parameter passed True.
                .Type = GetType(AppSubcode)
                .Caption = "Need"
                .Description = "This code property displays the Need code."
                .KeyPosition = 4
                ' PropertySequenceNumber 2 orders this after NeedTypeCode, which has 1, even
                ' though its key position 4 comes before that column's 5.
                .PropertySequenceNumber = 2
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read_Write

                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "SPECIAL_NEEDS", False))
                .Parameters.Add(New CodeParameter("Code", "NEED_TYPE_CODE", True))
            End With

            objSchema.Add(CodeProp)

            'NEED_TYPE_CODE
            CodeProp = New CodePropertyInfo
            With CodeProp
                .Name = "NeedTypeCode"
                .ColumnName = "NEED_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' NeedTypeCode is a plain code over the same CUS and SPECIAL_NEEDS parameters,
                ' without the Code parameter that NeedCode adds.
                .Type = GetType(AppCode)
                .Caption = "Need Type"
                .Description = "This code property displays the Need Type code."
                .KeyPosition = 5
                .PropertySequenceNumber = 1
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read_Write
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "SPECIAL_NEEDS", False))
            End With

            objSchema.Add(CodeProp)

            ' Registers the finished schema, with properties in the order they were added above.
            Schemas.Add(objSchema)

        End Sub

#End Region

#Region "Static Functions"

        ''' <summary>
        ''' Finds the concrete item type and prefers its public static PropertyDescriptors, so the
        ''' item's own ordering is used; FlattenHierarchy also finds one declared on a base class.
        ''' If no such method exists, TypeDescriptor.GetProperties returns the type's default
        ''' property set.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerSpecialNeed))
            Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            If mi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Invoke with Nothing as target and arguments calls the static parameterless
                ' method, and DirectCast throws InvalidCastException if the result is not a
                ' PropertyDescriptorCollection.
                Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
