' Holds rows of the FND_MATCHING_GIFT_ORDER_VW database view as a bindable, typed list of
' IFundRaisingMatchingGiftOrderView items. Two overrides of base hooks set it up. InitializeClass
' records the list and item interfaces and the concrete types registered for them, and
' InitializeSchema describes the view's eleven columns. Fill with an order number and line number
' replaces the filter with those two key columns, then runs the inherited Fill. The typed Item,
' Add, AddNew, CreateNew and Remove members cast or forward to the untyped base members. The
' shared PropertyDescriptors lets binding tools ask the item type for its column list.
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    ''' <summary>
    ''' ListBindable and Bindable mark the collection as usable as a data source by component-model
    ''' designers.
    ''' </summary>
    <Serializable, System.ComponentModel.Description("A collection of Fund Raising Matching Gift Order View objects")> _
    <System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
    Public Class FundRaisingMatchingGiftOrderViewList
        Inherits Core.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderViewList

#Region " Constructors and Factory Methods "

        Public Sub New()
        End Sub
        ''' <summary>
        ''' These constructors forward organisation ids, a name with a parent object, or
        ''' serialization data to the base class. None of them sets the list or item types, which
        ''' InitializeClass does.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Base Property Overrides "
        Protected Overrides Sub InitializeClass()
            ' Keeps any non-empty Name already set and only otherwise defaults to the class name.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingMatchingGiftOrderViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingMatchingGiftOrderViewList)
            ' Concrete list and item types come from the App interface registry, so objects are
            ' created as whatever classes are registered for these interfaces.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingMatchingGiftOrderView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region " Business Methods and Properties "

        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingMatchingGiftOrderView Implements IFundRaisingMatchingGiftOrderViewList.Item
            Get
                ' An index outside 0 to Count-1 returns Nothing instead of throwing. With 3 items,
                ' indexes -1 and 3 both give Nothing, so callers must test the result.
                If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
                    Return CType(MyBase.Item(nIndex), IFundRaisingMatchingGiftOrderView)
                Else
                    Return Nothing
                End If
            End Get
        End Property
#End Region

#Region " Public Methods "

        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal) Implements IFundRaisingMatchingGiftOrderViewList.Fill
            ' Reset clears earlier criteria first, so repeated calls do not pile up conditions.
            ' The two filters match the schema's key columns, KeyPosition 1 and 2.
            Me.Filter.Reset()
            Me.Filter.Add("OrderNumber", OrderNumber)
            ' CStr formats the decimal with the current culture, so 2D becomes "2"; the filter
            ' receives text, not a number.
            Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            ' The parameterless Fill inherited from the base class runs with the filter just
            ' built.
            Fill()
        End Sub

        Public Overloads Function Add(ByVal Item As IFundRaisingMatchingGiftOrderView) As Integer Implements IFundRaisingMatchingGiftOrderViewList.Add
            MyBase.Add(Item)
            ' Returns the new item's index on the basis that MyBase.Add appends at the end. With 4
            ' items before the call, Count becomes 5 and 4 is returned.
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As IFundRaisingMatchingGiftOrderView Implements IFundRaisingMatchingGiftOrderViewList.AddNew
            Return CType(MyBase.AddNew, IFundRaisingMatchingGiftOrderView)
        End Function

        Public Shadows Function CreateNew() As IFundRaisingMatchingGiftOrderView Implements IFundRaisingMatchingGiftOrderViewList.CreateNew
            Dim businessObject As Core.IBusinessObject
            ' Builds the item through BaseCreateNew rather than the base AddNew, then sets
            ' IsNewObjectFlag explicitly, so the object reports itself as new before it is cast to
            ' the item interface.
            businessObject = Me.BaseCreateNew()
            businessObject.IsNewObjectFlag = True
            Return CType(businessObject, IFundRaisingMatchingGiftOrderView)
        End Function

        Public Overloads Sub Remove(ByVal Item As IFundRaisingMatchingGiftOrderView) Implements IFundRaisingMatchingGiftOrderViewList.Remove
            MyBase.Remove(Item)
        End Sub
#End Region

#Region " Schema and Business Rules "

        ''' <summary>
        ''' Each PropertyInfo maps a property name to a column, a .NET type, a caption and
        ''' validation limits. Every property gets Read access, consistent with DatabaseObjectType
        ''' View below.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim PropertyInfo As Core.DecimalValuePropertyInfo
            Dim propertyInfo1 As Core.DecimalValuePropertyInfo
            Dim PropertyInfo2 As Core.StringValuePropertyInfo
            Dim propertyInfo3 As Core.IntegerValuePropertyInfo
            Dim propertyInfo4 As Core.CodePropertyInfo
            Dim PropertyInfo5 As Core.DateValuePropertyInfo
            Dim propertyInfo6 As Core.DecimalValuePropertyInfo
            Dim propertyInfo7 As Core.StringValuePropertyInfo
            Dim propertyInfo8 As Core.StringValuePropertyInfo
            Dim propertyInfo9 As Core.StringValuePropertyInfo

            'Define the Schema
            Dim schema As Core.ISchema = New Core.Schema()
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Fund Raising Matching Gift Order View"
            schema.TableName = "FND_MATCHING_GIFT_ORDER_VW"
            ' Marks the source as a view, and the schema is named after the list interface's full
            ' type name rather than the table.
            schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

            'Define the ValuePropertyInfo objects and add them to the Property Collection
            propertyInfo8 = New Core.StringValuePropertyInfo()
            Dim propertyInfo10 As Core.CodePropertyInfo
            With propertyInfo8
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Both organisation ids are limited to 8 characters and set to upper case.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            schema.Add(propertyInfo8)

            propertyInfo9 = New Core.StringValuePropertyInfo()
            With propertyInfo9
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            schema.Add(propertyInfo9)

            PropertyInfo2 = New Core.StringValuePropertyInfo()
            With PropertyInfo2
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Bill Master Customer Id"
                .Description = "Bill Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length is read from runtime parameters when the schema is built, not
                ' fixed here. The id is configured for left padding with "0" and an empty prefix.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(PropertyInfo2)

            propertyInfo3 = New Core.IntegerValuePropertyInfo()
            With propertyInfo3
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Bill Sub Customer Id"
                .Description = "Bill Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' Sub customer ids are bounded to -999 through 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(propertyInfo3)

            propertyInfo7 = New Core.StringValuePropertyInfo()
            With propertyInfo7
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Number"
                .Description = "Order Number"
                .IsValueType = True
                .IsRequired = True
                ' Order number and order line number form the key at positions 1 and 2, the same
                ' pair Fill filters on. The order number is configured for 10 characters, left
                ' padding with "0" and a prefix of "1".
                .KeyPosition = 1
                .MaxLength = 10
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "ORDER_NO"
            End With
            schema.Add(propertyInfo7)

            propertyInfo6 = New Core.DecimalValuePropertyInfo()

            With propertyInfo6
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Line Number"
                .Description = "Order Line Number"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Line numbers are decimals bounded to -999 through 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "numeric"
            End With
            schema.Add(propertyInfo6)

            PropertyInfo5 = New Core.DateValuePropertyInfo()
            With PropertyInfo5
                .Name = "OrderDate"
                .ColumnName = "ORDER_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Date"
                .Description = "Order Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            schema.Add(PropertyInfo5)

            propertyInfo1 = New Core.DecimalValuePropertyInfo()

            With propertyInfo1
                .Name = "BaseTotalAmount"
                .ColumnName = "BASE_TOTAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Base Total Amount"
                .Description = "Base Total Amount"
                .IsValueType = True
                .IsRequired = True
                ' Both amounts default to 0 and are bounded to plus or minus 9999999999999.99,
                ' which is 13 digits before the point and 2 after.
                .DefaultValue = 0
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            schema.Add(propertyInfo1)

            PropertyInfo = New Core.DecimalValuePropertyInfo()

            With PropertyInfo
                .Name = "ActualTotalAmount"
                .ColumnName = "ACTUAL_TOTAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Actual Total Amount"
                .Description = "Actual Total Amount"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            schema.Add(PropertyInfo)

            propertyInfo4 = New Core.CodePropertyInfo()

            With propertyInfo4
                .Name = "LineStatusCode"
                .ColumnName = "LINE_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AppCode)
                .Caption = "Line Status"
                .Description = "Line Status"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                ' Each code property carries a Type parameter naming its code list: LINE_STATUS
                ' here and PRODUCT_TYPE for ProductTypeCode, with False as the third argument in
                ' both.
                .Parameters.Add(New Core.CodeParameter("Type", "LINE_STATUS", False))
            End With
            schema.Add(propertyInfo4)

            propertyInfo10 = New Core.CodePropertyInfo()

            With propertyInfo10
                .Name = "ProductTypeCode"
                .ColumnName = "PRODUCT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AppCode)
                .Caption = "Product Type"
                .Description = "Product Type"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .Parameters.Add(New Core.CodeParameter("Type", "PRODUCT_TYPE", False))
            End With
            schema.Add(propertyInfo10)

            ' Registers the finished schema, now holding eleven properties, with the inherited
            ' Schemas collection.
            Schemas.Add(schema)
        End Sub
        ''' <summary>
        ''' Asks the concrete item type for its own descriptors rather than describing the list.
        ''' FlattenHierarchy lets a public shared PropertyDescriptors inherited from a base class be
        ''' found. An item class built like FundRaisingHouseholdRecognition, which declares one,
        ''' therefore supplies its fixed ordering.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim MethodInfo As System.Reflection.MethodInfo
            Dim type As System.Type

            type = App.GetAPITypeForInterface(GetType(IFundRaisingMatchingGiftOrderView))
            MethodInfo = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or _
                                                               Reflection.BindingFlags.Public Or _
                                                               Reflection.BindingFlags.FlattenHierarchy)
            If MethodInfo Is Nothing Then
                ' Without such a method, TypeDescriptor.GetProperties returns the type's
                ' properties with no custom order or Bindable filter.
                Return System.ComponentModel.TypeDescriptor.GetProperties(type)
            Else
                ' Invoke with a Nothing target and Nothing arguments calls the shared method with
                ' no parameters. Its result must be a PropertyDescriptorCollection, or the CType
                ' throws.
                Return CType(MethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region

    End Class
End Namespace
