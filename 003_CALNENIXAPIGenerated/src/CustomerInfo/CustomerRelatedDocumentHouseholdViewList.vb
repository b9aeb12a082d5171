' Holds household view rows for customer related documents and describes how they map onto the
' database view CUS_RELATED_DOC_HH_VW, where every property is marked read-only. InitializeClass
' sets the list name, namespace, and the list and item interfaces, resolving concrete types
' through App. InitializeSchema then uses the stored list interface to name a schema that maps
' each view column to a typed property. Fill narrows the collection's Filter to one related
' document before loading. The typed Item, Add, AddNew, CreateNew and Remove wrap base members
' with the item interface. PropertyDescriptors forwards to the item type's own descriptor method
' when one exists.
Namespace CustomerInfo
    <Serializable>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of Customer Related Document Household View objects")> _
    Public Class CustomerRelatedDocumentHouseholdViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, _
                       ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Keeps a name that is already set, such as one passed to the (Name, ParentObject)
            ' constructor. The default is applied only when the name is empty.
            If Name.Length = 0 Then Name = "CustomerRelatedDocumentHouseholdViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList)
            ' The concrete types are looked up from the interfaces rather than fixed here, so
            ' App's interface-to-type mapping decides which classes stand behind the list and its
            ' items.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0
                ' to 2 return items, while 3 and -1 return Nothing.
                If (nIndex >= 0 And nIndex < Items.Count) Then
                    Return MyBase.Item(nIndex)
                End If
                Return Nothing
            End Get
        End Property

        Public Overloads Overridable Sub Fill(ByVal CustomerRelatedDocumentId As Long)
            ' Reset comes before Add, so each call starts from an empty filter holding only the
            ' document id. Calling Fill(42) and then Fill(57) leaves only 57 as the criterion.
            Filter.Reset()
            Filter.Add("CustomerRelatedDocumentId", CustomerRelatedDocumentId)
            ' Runs the parameterless Fill with that single criterion in place.
            Fill()
        End Sub

        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView) As Integer
            MyBase.Add(Item)
            ' Reports the new item's position as Count - 1. With 2 items before the call, Count
            ' becomes 3 and 2 is returned.
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList.AddNew
            ' Returns the base AddNew result unchanged, typed as the item interface.
            Return MyBase.AddNew
        End Function

        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList.CreateNew
            Dim Obj As CALNENIX.API.Core.IBusinessObject

            ' Unlike AddNew, the object comes from BaseCreateNew and is then explicitly flagged as
            ' new.
            Obj = BaseCreateNew()
            Obj.IsNewObjectFlag = True
            Return Obj
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView)
            MyBase.Remove(Item)
        End Sub

        Protected Overrides Sub InitializeSchema()
            Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' Reads _ListInterface, which InitializeClass assigns, so this method depends on
            ' InitializeClass having run first.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Customer Related Document Household View"
            Schema.TableName = "CUS_RELATED_DOC_HH_VW"
            Schema.UsePrimarySearchGroup = False
            ' Marks the source as a database view rather than a table. Together with the ReadOnly
            ' access modifier on every entry below, this makes the collection a lookup of existing
            ' rows.
            Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

            Dim PropertyInfo As CALNENIX.API.Core.LongValuePropertyInfo
            ' Each entry is created with New before its With block and added only once filled.
            ' Reusing a variable without New would overwrite an entry already in PropertyInfoList.
            PropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With PropertyInfo
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.PropertyInfoList.Add(PropertyInfo)

            Dim StringPropertyInfo As CALNENIX.API.Core.StringValuePropertyInfo
            StringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With StringPropertyInfo
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length comes from the runtime parameter CustomerIDLength, so it
                ' follows configuration. Values are capitalised alphanumerically and padded on the
                ' left with "0", with no prefix.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AlphaAndNumeric
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.PropertyInfoList.Add(StringPropertyInfo)

            StringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With StringPropertyInfo
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Household Member"
                .Description = "Last First Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "FULL_NAME"
            End With
            Schema.PropertyInfoList.Add(StringPropertyInfo)

            PropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With PropertyInfo
                .Name = "CustomerRelatedDocumentId"
                .ColumnName = "CUS_RELATED_DOC_ID"
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Customer Related Document Id"
                .Description = "Customer Related Document Id"
                .IsValueType = True
                .IsRequired = True
                ' This is the only entry in the schema given a KeyPosition, making the related
                ' document id the key. It is the same column Fill filters on.
                .KeyPosition = 1
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.PropertyInfoList.Add(PropertyInfo)

            StringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With StringPropertyInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' MasterCustomerId follows the same length, capitalisation and zero-padding rules
                ' as CustomerHouseholdId above.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AlphaAndNumeric
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.PropertyInfoList.Add(StringPropertyInfo)

            Dim IntegerPropertyInfo As CALNENIX.API.Core.IntegerValuePropertyInfo
            IntegerPropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With IntegerPropertyInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.PropertyInfoList.Add(IntegerPropertyInfo)

            StringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With StringPropertyInfo
                .Name = "RelatedDocumentDescription"
                .ColumnName = "RELATED_DOC_DESCR"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Related Document"
                .Description = "Related Document Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.PropertyInfoList.Add(StringPropertyInfo)

            StringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With StringPropertyInfo
                .Name = "RelatedDocumentPath"
                .ColumnName = "RELATED_DOC_PATH"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Related Document Path"
                .Description = "Related Document Path"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.PropertyInfoList.Add(StringPropertyInfo)

            Dim DatePropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo
            ' The document date is not marked required, unlike the id, customer and document
            ' description entries.
            DatePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
            With DatePropertyInfo
                .Name = "RelatedDocumentDate"
                .ColumnName = "RELATED_DOC_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Related Document Date"
                .Description = "Related Document Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.PropertyInfoList.Add(DatePropertyInfo)

            StringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With StringPropertyInfo
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Related Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.PropertyInfoList.Add(StringPropertyInfo)

            IntegerPropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With IntegerPropertyInfo
                .Name = "RelatedDocumentYear"
                .ColumnName = "RELATED_DOC_YEAR"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Related Document Year"
                .Description = ""
                .IsValueType = True
                ' Bounds the year values between 1900 and 2100.
                .MinValue = 1900
                .MaxValue = 2100
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.PropertyInfoList.Add(IntegerPropertyInfo)

            Dim CodePropertyInfo As CALNENIX.API.Core.CodePropertyInfo
            ' A code entry typed as AppCode. Its Type and Subsystem parameters are fixed values,
            ' each passed with False.
            CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            With CodePropertyInfo
                .Name = "RelatedDocumentCode"
                .ColumnName = "RELATED_DOC_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Related Document"
                .Description = "Related Doc"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CUSTOMER_DOCS", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
            End With
            Schema.PropertyInfoList.Add(CodePropertyInfo)

            CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            With CodePropertyInfo
                .Name = "RelatedDocumentSubcode"
                .ColumnName = "RELATED_DOC_SUBCODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' The subcode entry uses AppSubcode and repeats the Type and Subsystem parameters
                ' of the code entry.
                .Type = GetType(CALNENIX.API.Core.AppSubcode)
                .Caption = "Sub-Document"
                .Description = "Related Document Subcode"
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CUSTOMER_DOCS", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
                ' This parameter names RELATED_DOC_CODE, the column mapped to RelatedDocumentCode
                ' above, rather than a fixed value. It is the only parameter passed with True.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Code", "RELATED_DOC_CODE", True))
            End With
            Schema.PropertyInfoList.Add(CodePropertyInfo)

            ' The schema is added to Schemas only after every property entry is in place.
            Schemas.Add(Schema)

        End Sub

        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared and Overloads: resolves the registered item type and asks it for descriptors,
            ' instead of describing the list itself.
            Dim Type As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView))
            ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors
            ' declared on a base class of the item type.
            Dim mi As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static + System.Reflection.BindingFlags.Public + System.Reflection.BindingFlags.FlattenHierarchy)

            If mi Is Nothing Then
                ' Fallback when the item type has no such method: TypeDescriptor returns its
                ' properties with no Bindable filter and no custom order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
            End If

            ' Invoked with a Nothing target because the method is static, and with no arguments.
            ' Its result is returned as the descriptor collection.
            Return mi.Invoke(Nothing, Nothing)
        End Function

    End Class

End Namespace
