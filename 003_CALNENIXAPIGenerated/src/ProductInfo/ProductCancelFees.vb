' Holds a bindable, serializable list of product cancel fee items and describes how those items
' map onto the PRODUCT_CANCEL_FEE table. InitializeClass stores the list and item interfaces and
' resolves their concrete types through Global.App. InitializeSchema reads the stored list
' interface, so class setup has to run before schema setup. The five-argument Fill loads rows by
' putting all five key values into the shared Filter and then calling the parameterless Fill, and
' Item reads them back by position. New items come from AddNew, which goes through the BindingList
' path, or from CreateNew, which only flags the object as new.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo

''' <summary>
''' Serializable only works together with the SerializationInfo constructor below. ListBindable and
''' Bindable let designers and data binding treat the collection as a list source.
''' </summary>
<Description("A collection of ProductCancelFee objects."),
ListBindable(True),
Bindable(True),
Serializable()>
Public Class ProductCancelFees
    Inherits BusinessObjectCollection
    Implements  CALNENIX.API.ProductInfo.IProductCancelFees

#Region " Constructors "

    ''' <summary>
    ''' The parameterless constructor leaves every setting to the base class. The name falls back to
    ''' "ProductCancelFees" in InitializeClass.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the two organisation identifiers straight to the base constructor. Nothing in this
    ''' class reads them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' The name given here survives InitializeClass, because that method only assigns a default
    ''' name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. The runtime needs it to rebuild instances of a class marked
    ''' Serializable, and all the restoring is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Must run before InitializeSchema, which reads _ListInterface.FullName. Without this setup
    ''' that field would be Nothing when the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' The default name is used only when none was supplied. A name passed to the (Name,
        ' ParentObject) constructor is kept.
        If Me.Name.Length = 0 Then Me.Name = "ProductCancelFees"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.PRODUCTINFO
        _ListInterface = GetType(IProductCancelFees)
        ' The list interface and the item interface are each mapped to a concrete type at run
        ' time. The collection stores the interface type and the resolved type side by side.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IProductCancelFee)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Guards both bounds and returns Nothing instead of throwing. With three items, index 2
    ''' returns the last item, while index 3 or -1 returns Nothing. Callers must therefore check the
    ''' result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IProductCancelFee Implements IProductCancelFees.Item
        Get
            ' Both operands of And are always evaluated. This is harmless here because neither
            ' comparison can fail.
            If nIndex >= 0 And nIndex <  Items.Count Then
                Return CType(Me.Items(nIndex), IProductCancelFee)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Selects rows by the full key. The five filter names are exactly the schema properties that
    ''' have a KeyPosition: ProductId 1, RateStructure 2, RateCode 3, CurrencyCode 4 and
    ''' EffectiveBeginDate 5. Each filter name must match a schema property name for the filter to
    ''' refer to it.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ProductId As Long, RateStructure As String, RateCode As String, CurrencyCode As String, EffectiveBeginDate As DateTime)
        ' Reset runs first so that criteria left on the shared Filter from an earlier load are not
        ' combined with this one.
        Filter.Reset()
        Filter.Add("ProductId", ProductId)
        Filter.Add("RateCode", RateCode)
        Filter.Add("EffectiveBeginDate", EffectiveBeginDate)
        Filter.Add("RateStructure", RateStructure)
        filter.add("CurrencyCode", CurrencyCode)
        ' Loading itself is delegated to the parameterless Fill once the filter is complete.
        Me.Fill()
    End Sub
    ''' <summary>
    ''' The value returned is Count - 1, read after the base Add. If two items were present and one
    ''' is appended, the result is 2.
    ''' </summary>
    Public Function Add(ByVal Item As IProductCancelFee) As Integer Implements IProductCancelFees.Add
        MyBase.Add(Item)
        Return (Count - 1)
    End Function

    Public Function AddNew() As IProductCancelFee Implements IProductCancelFees.AddNew
        ' Me is cast to BindingList(Of IBusinessObject) so that the list's own AddNew runs rather
        ' than this method, which hides that name. The cast throws InvalidCastException if the
        ' base type is not that BindingList. The item that comes back is converted to
        ' IProductCancelFee.
        Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), IProductCancelFee)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this method makes no list call of its own. It takes the object from
    ''' BaseCreateNew and marks it new before returning it.
    ''' </summary>
    Public Function CreateNew() As IProductCancelFee Implements IProductCancelFees.CreateNew
        Dim item As IBusinessObject = Me.BaseCreateNew
        item.IsNewObjectFlag = True
        ' The return relies on an implicit narrowing conversion from IBusinessObject to
        ' IProductCancelFee. It fails at run time if the created object does not implement that
        ' interface.
        Return item
    End Function

    ''' <summary>
    ''' Passes the item straight to the base Remove with no extra checks.
    ''' </summary>
    Public Sub Remove(ByVal Item As IProductCancelFee) Implements IProductCancelFees.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' This overload, like the two below, always throws NotImplementedException here. Each is
    ''' Overridable, so only a derived type that overrides it can return an item.
    ''' </summary>
    Public overridable Function CreateNewCancelFee(RateStructure As String, RateCode As String, CurrencyCode As String, BeginDate As Date, CancelFee As Decimal, Optional IsPercentageFee As Boolean = False) As IProductCancelFee Implements IProductCancelFees.CreateNewCancelFee

        Throw new NotImplementedException(" CreateNewCancelFee is not implemeted in the generated layer.  Please use the base layer method.")

    End Function


    ''' <summary>
    ''' This is the shorter overload that takes the currency, the begin date and the fee. It throws
    ''' like the others.
    ''' </summary>
    Public Overridable Function CreateNewCancelFee(CurrencyCode As String, BeginDate As Date, CancelFee As Decimal, Optional IsFeePercentage As Boolean = False) As IProductCancelFee Implements IProductCancelFees.CreateNewCancelFee

     Throw new NotImplementedException(" CreateNewCancelFee is not implemeted in the generated layer.  Please use the base layer method.")

    End Function

    ''' <summary>
    ''' The shortest overload takes only the begin date, the fee and the percentage flag. It also
    ''' always throws.
    ''' </summary>
    Public Overridable Function CreateNewCancelFee(BeginDate As Date, CancelFee As Decimal, Optional IsFeePercentage As Boolean = False) As IProductCancelFee Implements IProductCancelFees.CreateNewCancelFee

     Throw new NotImplementedException(" CreateNewCancelFee is not implemeted in the generated layer.  Please use the base layer method.")

    End Function

    ''' <summary>
    ''' Builds one schema for the whole list and registers it only at the end, after every property
    ''' has been added. The KeyPosition values 1 to 5 form the composite key that the five-argument
    ''' Fill filters on.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim propSchema As ISchema = New Schema

        ' The schema is named after the list interface's full name, so the value set in
        ' InitializeClass must already be present.
        propSchema.Name = _ListInterface.FullName
        propSchema.ItemCaption = "Product Cancel Fee"

        propSchema.TableName = "PRODUCT_CANCEL_FEE"
        propSchema.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE


        ' ProductId is key position 1. It is limited to 0 through 999999999999, which allows up to
        ' twelve digits.
        Dim lvProxy1 As New CALNENIX.API.Core.LongValuePropertyInfo
        With lvProxy1
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999L
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "NUMERIC_ID" 
        End With
        
        propSchema.Add(lvProxy1)
        

        ' EffectiveBeginDate is key position 5 and is required. EffectiveEndDate, defined next,
        ' has neither setting.
        Dim dtvProxy1 As New CALNENIX.API.Core.DateValuePropertyInfo
        With dtvProxy1
            .Name = "EffectiveBeginDate"
            .ColumnName = "EFFECTIVE_BEGIN_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Valid From"
            .Description = "This value property displays the effective begin date."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "datetime" 
        End With
        
        propSchema.Add(dtvProxy1)
        

        Dim dtvProxy2 As New CALNENIX.API.Core.DateValuePropertyInfo
        With dtvProxy2
            .Name = "EffectiveEndDate"
            .ColumnName = "EFFECTIVE_END_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Valid Thru"
            .Description = "This value property displays the effective end date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "datetime" 
        End With
        
        propSchema.Add(dtvProxy2)
        

        ' CancelAmount defaults to 0 and ranges from 0 to 9999999999.99, which means ten integer
        ' digits and two decimals.
        Dim dcvProxy1 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With dcvProxy1
            .Name = "CancelAmount"
            .ColumnName = "CANCEL_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Cancellation Amount"
            .Description = "This value property displays the cancellation fee."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 9999999999.99D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "PRICE" 
        End With
        
        propSchema.Add(dcvProxy1)
        

        ' CancelPct is optional, defaults to 0 and is capped at 100. For example, 25 is allowed
        ' but 150 falls outside MaxValue.
        Dim dcvProxy2 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With dcvProxy2
            .Name = "CancelPct"
            .ColumnName = "CANCEL_PCT"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Cancellation Percent"
            .Description = "This value property displays the cancellation percentage."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "PERCENTAGE" 
        End With
        
        propSchema.Add(dcvProxy2)
        

        ' AddedBy and ChangedBy both take at most 20 characters with a lowercase capitalization
        ' rule. Of the two, only AddedBy is marked required.
        Dim svProxy1 As New CALNENIX.API.Core.StringValuePropertyInfo
        With svProxy1
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.LOWERCASE
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "USER_ID" 
        End With
        
        propSchema.Add(svProxy1)
        

        Dim dtvProxy3 As New CALNENIX.API.Core.DateValuePropertyInfo
        With dtvProxy3
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "datetime" 
        End With
        
        propSchema.Add(dtvProxy3)
        

        Dim svProxy2 As New CALNENIX.API.Core.StringValuePropertyInfo
        With svProxy2
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.LOWERCASE
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "USER_ID" 
        End With
        
        propSchema.Add(svProxy2)
        

        Dim dtvProxy4 As New CALNENIX.API.Core.DateValuePropertyInfo
        With dtvProxy4
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "datetime" 
        End With
        
        propSchema.Add(dtvProxy4)
        

        ' ConcurrencyId shares the twelve-digit range of ProductId but is not part of the key.
        Dim lvProxy2 As New CALNENIX.API.Core.LongValuePropertyInfo
        With lvProxy2
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999L
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "CONCURRENCY_ID" 
        End With
        
        propSchema.Add(lvProxy2)
        

        ' RateStructure is key position 2. It has no MaxLength, unlike ScheduleId below, which is
        ' capped at 12 characters.
        Dim svProxy3 As New CALNENIX.API.Core.StringValuePropertyInfo
        With svProxy3
            .Name = "RateStructure"
            .ColumnName = "RATE_STRUCTURE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Rate Structure"
            .Description = "This value property displays the rate structure."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "varchar" 
            .IsAvailableforAdvancedSearch = True
        End With
        
        propSchema.Add(svProxy3)
        

        ' UseScheduleIDFlag is a YES_NO boolean. ScheduleId, which follows, is optional and is the
        ' only field linking a row to ScheduleInfo.
        Dim bvProxy1 As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With bvProxy1
            .Name = "UseScheduleIDFlag"
            .ColumnName = "USE_SCHEDULE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Use Schedule"
            .Description = "This value property allows for the setting of the use Schedule ID flag. "
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "YES_NO" 
        End With
        
        propSchema.Add(bvProxy1)
        

        Dim svProxy4 As New CALNENIX.API.Core.StringValuePropertyInfo
        With svProxy4
            .Name = "ScheduleId"
            .ColumnName = "SCHEDULE_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Schedule Id"
            .Description = "This value property displays the cancellation schedule ID."
            .IsValueType = True
            .MaxLength = 12
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .TypeRef = "varchar" 
            .IsAvailableforAdvancedSearch = True
        End With
        
        propSchema.Add(svProxy4)
        

        ' RateCode is key position 3 and is typed as AppCode. Its lookup is given two parameters,
        ' Subsystem "Product" and Type "RATE". CurrencyCode below uses AvailableCurrencyCode and
        ' has no parameters.
        Dim cpProxy1 As New CALNENIX.API.Core.CodePropertyInfo
        With cpProxy1
            .Name = "RateCode"
            .ColumnName = "RATE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CODE
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Rate Code"
            .Description = "This code property displays the Rate Code."
            .KeyPosition = 3
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "Product",False))
	        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "RATE", False))
             
         End With 
        propSchema.Add( cpProxy1) 
        

        Dim cpProxy2 As New CALNENIX.API.Core.CodePropertyInfo
        With cpProxy2
            .Name = "CurrencyCode"
            .ColumnName = "CURRENCY_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CODE
            .Type = GetType(CALNENIX.API.Core.AvailableCurrencyCode)
            .Caption = "Currency"
            .Description = "This code property displays the Currency Code."
            .KeyPosition = 4
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
             
         End With 
        propSchema.Add( cpProxy2) 
        

        ' Links each fee to at most one product rate code. The match uses ProductId, RateStructure
        ' and RateCode, which are the first three key parts.
        Dim lpProxy1 As New CALNENIX.API.Core.ListPropertyInfo
        With lpProxy1
            .Name = "ProductRateCode"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductRateCode)
            .PropertyType = PropertyTypeEnum.LIST
            .Caption = "ProductRateCode"
            .Description = "This list property displays the rate code associated with the cancellation fee."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRateCodes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId","ProductId",True, ValuePropogationFlags.BOTH))
	        .Relationship.Add(New RelationshipPair("RateStructure","RateStructure",True, ValuePropogationFlags.BOTH))
	        .Relationship.Add(New RelationshipPair("RateCode","RateCode",True, ValuePropogationFlags.BOTH))
            .Relationship.RelationshipType = RelationshipTypeEnum.DEPENDENT
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
             
        End With
        propSchema.Add(lpProxy1)
        

        ' Links to the pricing list using four pairs, which adds CurrencyCode to the three used
        ' for the rate code. Unlike the other links, MaxOccurs is 0 here.
        Dim lpProxy2 As New CALNENIX.API.Core.ListPropertyInfo
        With lpProxy2
            .Name = "PricingList"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductPricingList)
            .PropertyType = PropertyTypeEnum.LIST
            .Caption = "Pricing"
            .Description = "This list property displays the pricing list associated with the cancellatioin fee."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductPricingList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId","ProductId",True, ValuePropogationFlags.BOTH))
	        .Relationship.Add(New RelationshipPair("RateStructure","RateStructure",True, ValuePropogationFlags.BOTH))
	        .Relationship.Add(New RelationshipPair("RateCode","RateCode",True, ValuePropogationFlags.BOTH))
	        .Relationship.Add(New RelationshipPair("CurrencyCode","CurrencyCode",True, ValuePropogationFlags.BOTH))
            .Relationship.RelationshipType = RelationshipTypeEnum.DEPENDENT
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
             
        End With
        propSchema.Add(lpProxy2)
        

        ' Links to the product by ProductId alone, with at most one match.
        Dim lpProxy3 As New CALNENIX.API.Core.ListPropertyInfo
        With lpProxy3
            .Name = "Product"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.LIST
            .Caption = "Product"
            .Description = "This list property displays the product associated with the cancellation fee."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId","ProductId",True, ValuePropogationFlags.BOTH))
            .Relationship.RelationshipType = RelationshipTypeEnum.DEPENDENT
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
             
        End With
        propSchema.Add(lpProxy3)
        

        ' Links to the cancel fee schedule through ScheduleId, a column that is not part of the
        ' key.
        Dim lpProxy4 As New CALNENIX.API.Core.ListPropertyInfo
        With lpProxy4
            .Name = "ScheduleInfo"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductCancelFeeSchedule)
            .PropertyType = PropertyTypeEnum.LIST
            .Caption = "Schedule Info"
            .Description = "This list property displays information about the cancellation schedule."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductCancelFeeSchedules)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ScheduleId","ScheduleId",True, ValuePropogationFlags.BOTH))
            .Relationship.RelationshipType = RelationshipTypeEnum.DEPENDENT
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
             
        End With
        propSchema.Add(lpProxy4)
        

        ' This property and the three after it have no ColumnName, unlike every earlier value
        ' property. As a result they map to no column in PRODUCT_CANCEL_FEE.
        Dim bvProxy11 As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With bvProxy11
            .Name = "IsBeginDateValid"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Is Begin Date Valid"
            .Description = "This transient property is true if the begin date is valid."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
        End With
        
        propSchema.Add(bvProxy11)
        

        Dim bvProxy12 As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With bvProxy12
            .Name = "IsRateStructureValid"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Is Rate Structure Valid"
            .Description = "This transient property is trrue if the rate structure entered is valid."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
        End With
        
        propSchema.Add(bvProxy12)
        

        Dim bvProxy13 As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With bvProxy13
            .Name = "IsRateCodeValid"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Is Rate Code Valid"
            .Description = "This transient property is true if the rate code entered is valid."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
        End With
        
        propSchema.Add(bvProxy13)
        

        Dim bvProxy14 As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With bvProxy14
            .Name = "IsCurrencyValid"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.VALUE 
            .Caption = "Is Currency Valid"
            .Description = "This transient property is true if the currency entered is valid."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.READONLY
        End With
        
        propSchema.Add(bvProxy14)
        
        ' The schema is added only after its last property has been added.
        Schemas.Add(propSchema)

    End Sub

    ''' <summary>
    ''' Shared, so it can describe the item properties without an instance. It resolves the concrete
    ''' item type, then looks for a public static PropertyDescriptors method on that type, including
    ''' inherited ones because of FlattenHierarchy.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim descriptorMethod As System.Reflection.MethodInfo
        Dim itemType As System.Type = Global.App.GetAPITypeForInterface(GetType(IProductCancelFee))
        descriptorMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' If no such method exists, the type's ordinary reflected properties are returned instead.
        If descriptorMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(itemType)
        End If
        ' Invoke is called with no target and no arguments, so the method it finds must be static
        ' and take no parameters. Its result must also be a PropertyDescriptorCollection, or the
        ' cast throws.
        Return CType(descriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace
