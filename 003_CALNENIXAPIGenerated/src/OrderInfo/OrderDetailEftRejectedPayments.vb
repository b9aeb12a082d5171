' Holds OrderDetailEftRejectedPayment items as a typed business-object collection and defines the
' table schema they map to. InitializeClass names the collection and resolves the list and item
' types through App.GetAPITypeForInterface. InitializeSchema then reads those settings to build a
' Schema for ORDER_DETAIL_EFT_REJECTED_PYMT, with one property-info object per column and a
' one-to-many Details link to the detail collection. The typed members wrap the untyped base
' collection and cast results to the item interface. Fill with an id narrows loading to one
' rejected payment, and the shared PropertyDescriptors forwards to the item type's own descriptor
' list when that list exists.
Imports System.Runtime.Serialization
Imports System.ComponentModel 'Required for metadata attributes

Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
<Serializable(),  _
 Description("A collection of Order Detail Eft Rejected Pymt objects"),  _
 Bindable(True),  _
 ListBindable(True)>  _
Public Class OrderDetailEftRejectedPayments
    Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements IOrderDetailEftRejectedPayments
	
    #Region "Constructors"
    Public Sub New()
        MyBase.New
    End Sub
	
	''' <summary>
	''' The org and org-unit ids go straight to the base; this class never reads them.
	''' </summary>
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.new(OrgId, OrgUnitId)
	End Sub
	
    ''' <summary>
    ''' A non-empty Name survives InitializeClass, which supplies the default only when Name is
    ''' empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
	End Sub
	
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    ' ---------------------------------------------------------
    ' SECTION: 	INITIALIZATION ROUTINES
    '-----------------------------------------------------------------------------
    '	InitializeClass
    '
    '	Description:
    '       Initializes the business object with values that will never change.
    '-----------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()
      	
      	' Set our name and associate our Schema
    	If Name.Length = 0 Then
			' The class name is the default collection name, used only when no name was given.
			Name = "OrderDetailEftRejectedPayments"
		End if
		
		Me.CALNENIXNamespace 			=  19
		' The list and item interfaces are mapped to concrete API types here. InitializeSchema
		' later reads _ListInterface.FullName, so these assignments must be made before the schema
		' is built, or FullName would be called on Nothing.
		_ListInterface 				= GetType(IOrderDetailEftRejectedPayments)
		_ListType 					= App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface 				= GetType(IOrderDetailEftRejectedPayment)
		_ItemType 					= App.GetAPITypeForInterface( _ItemInterface )
	End sub
	
	#End Region
	
	#Region "Iterator and collection management routines"
    '-----------------------------------------------------------------------------
    '	Item
    '
    '	Description:
    '       Returns the item at a specified index.
    '-----------------------------------------------------------------------------
	Public Shadows ReadOnly Property Item(nIndex As Integer) As IOrderDetailEftRejectedPayment
		Get
			' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0
			' to 2 return items, while 3 or -1 return Nothing. The And operator evaluates both
			' comparisons every time.
			If nIndex >= 0 And nIndex < Items.Count Then
				' The base item is cast to the item interface; an object that does not implement
				' it raises InvalidCastException.
				Return CType( MyBase.Item(nIndex), IOrderDetailEftRejectedPayment)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	''' <summary>
	''' Loads only rows whose OrderDetailEftRejectedPymtId equals the argument, replacing whatever
	''' filter was set before.
	''' </summary>
	Public Overridable Overloads Sub Fill(OrderDetailEftRejectedPymtId As Long)
		' Reset runs first so that conditions from an earlier fill are not combined with this id.
		Filter.Reset
	
		Filter.Add("OrderDetailEftRejectedPymtId", OrderDetailEftRejectedPymtId)
		' The parameterless Fill does the loading with the single condition just added.
		Fill()
	End sub

    '-----------------------------------------------------------------------------
    '	Add
    '
    '	Description:
    '		Adds an item to this object
    '-----------------------------------------------------------------------------
	Public Function Add( Item as IOrderDetailEftRejectedPayment ) As Integer
		MyBase.Add(Item)
		' Returns the new item's index, on the basis that the base Add appends at the end. For
		' example, with two items before the call, Count becomes 3 and 2 is returned.
		Return Count-1
	End function

    '-----------------------------------------------------------------------------
    '	AddNew
    '
    '	Description:
    '		Creates a new instance and adds it to this collection
    '-----------------------------------------------------------------------------
	Public Shadows Function AddNew() As IOrderDetailEftRejectedPayment
		' Shadows the base AddNew only to give it the item-interface return type; the cast raises
		' InvalidCastException if the base returns another type.
		return (CType(MyBase.AddNew,IOrderDetailEftRejectedPayment))
	End Function

    '-----------------------------------------------------------------------------
    '	CreateNew
    '
    '	Description:
  	'	Creates a new instance without adding it to this Collection
    '-----------------------------------------------------------------------------
	Public Function CreateNew() As IOrderDetailEftRejectedPayment
		' The object is created but not inserted; a caller that wants it kept must pass it to Add.
		Dim obj as CALNENIX.API.Core.IBusinessObject  = MyBase.BaseCreateNew
		' The new-object flag is set explicitly here, because this path bypasses AddNew.
		obj.IsNewObjectFlag                           = True
		
		return (CType(obj, IOrderDetailEftRejectedPayment))
	End function

    '-----------------------------------------------------------------------------
    '	Remove
    '
    '	Description:
    '		Removes an item from this collection
    '-----------------------------------------------------------------------------
	Public Shadows Sub Remove( Item as IOrderDetailEftRejectedPayment )
		' This typed overload means only item-interface objects can be passed at compile time.
		MyBase.Remove(Item)
	End Sub
#End Region
		
	#Region "Schema initializer"
    '-----------------------------------------------------------------------------
    ' 	InitializeSchema
    '
    '	Description:
    '       The BaseBusinessObject defines this method as a framework integration
    '       point.  Here, we override it to initialize the schema for this object.
    '
    '		Technical Note:
    '       *** DO NOT DELETE ***
    '-----------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        '-------------------------------------
        'Create our schema object
        '-------------------------------------
  		Dim oSchema As ISchema
        ' A fresh Schema is built on each call and is registered only at the end, after every
        ' property has been added.
        oSchema = New Schema
        ' The schema is named by the full name of the list interface set in InitializeClass.
        oSchema.Name 	= _ListInterface.FullName
        oSchema.ItemCaption = "Order Detail Eft Rejected Pymt"
        oSchema.TableName = "ORDER_DETAIL_EFT_REJECTED_PYMT"
        oSchema.UsePrimarySearchGroup = "False"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        '-------------------------------------
        '  OrderDetailEftRejectedPymtId - Order Detail Eft Rejected Pymt Id
        '-------------------------------------
        Dim OrderDetailEftRejectedPymtIdPropertyInfo as LongValuePropertyInfo = new LongValuePropertyInfo()
        with OrderDetailEftRejectedPymtIdPropertyInfo
            .Name 					= "OrderDetailEftRejectedPymtId"
            .ColumnName 				= "ORDER_DETAIL_EFT_REJECTED_PYMT_ID"
            .Type 					= GetType(Long)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Order Detail Eft Rejected Pymt Id"
            .Description 				= "Order Detail Eft Rejected Pymt Id"
            .IsValueType 			= True
            ' The primary key is numbered automatically and is the first key column. Its range of
            ' 0 to 999999999999 (twelve nines) fits in a Long.
            .IsAutoNumbered 			= True
            .IsRequired 				= True
            .KeyPosition 			= 1
            .MinValue 				= CType(0,Long)
            .MaxValue 				= CType(999999999999,Long)
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "NUMERIC_ID"
        End With
        oSchema.Add(OrderDetailEftRejectedPymtIdPropertyInfo)
    
        '-------------------------------------
        '  OrderNumber - Order Number
        '-------------------------------------
        Dim OrderNumberPropertyInfo as StringValuePropertyInfo = new StringValuePropertyInfo()
        with OrderNumberPropertyInfo
            .Name 					= "OrderNumber"
            .ColumnName 				= "ORDER_NO"
            .Type 					= GetType(String)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Order Number"
            .Description 				= "Order Number"
            .IsValueType 			= True
            .IsRequired 				= True
            ' Order numbers are strings of at most 10 characters, padded on the left with the
            ' character '0' and given the padding prefix "1".
            .MaxLength 				= 10
            .PaddingDirection 		= StringPaddingDirectionEnum.Left
            .PaddingCharacter 		= "0"c
            .PaddingPrefix 			= "1"
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "ORDER_NO"
        End With
        oSchema.Add(OrderNumberPropertyInfo)
    
        '-------------------------------------
        '  OrderLineNumber - Order Line Number
        '-------------------------------------
        Dim OrderLineNumberPropertyInfo as IntegerValuePropertyInfo = new IntegerValuePropertyInfo()
        with OrderLineNumberPropertyInfo
            .Name 					= "OrderLineNumber"
            .ColumnName 				= "ORDER_LINE_NO"
            .Type 					= GetType(Integer)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Order Line Number"
            .Description 				= "Order Line Number"
            .IsValueType 			= True
            .IsRequired 				= True
            .MinValue 				= CType(0,Integer)
            ' Order line numbers are limited to 0 through 999.
            .MaxValue 				= CType(999,Integer)
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "numeric"
        End With
        oSchema.Add(OrderLineNumberPropertyInfo)
    
        '-------------------------------------
        '  DueDate - Due Date
        '-------------------------------------
        Dim DueDatePropertyInfo as DateValuePropertyInfo = new DateValuePropertyInfo()
        with DueDatePropertyInfo
            .Name 					= "DueDate"
            .ColumnName 				= "DUE_DATE"
            .Type 					= GetType(Date)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Due Date"
            .Description 				= "Due Date"
            .IsValueType 			= True
            .IsRequired 				= True
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "datetime"
        End With
        oSchema.Add(DueDatePropertyInfo)
    
        '-------------------------------------
        '  DueAmount - Due Amount
        '-------------------------------------
        Dim DueAmountPropertyInfo as StringValuePropertyInfo = new StringValuePropertyInfo()
        with DueAmountPropertyInfo
            .Name 					= "DueAmount"
            .ColumnName 				= "DUE_AMOUNT"
            ' The due amount is kept as a string of up to 9 characters, not as a number. It has
            ' only MaxLength and no MinValue or MaxValue.
            .Type 					= GetType(String)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Due Amount"
            .Description 				= "Due Amount"
            .IsValueType 			= True
            .IsRequired 				= True
            .MaxLength 				= 9
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "AMOUNT"
        End With
        oSchema.Add(DueAmountPropertyInfo)
    
        '-------------------------------------
        '  CustomerEftInfoId - Customer Eft Info Id
        '-------------------------------------
        Dim CustomerEftInfoIdPropertyInfo as LongValuePropertyInfo = new LongValuePropertyInfo()
        with CustomerEftInfoIdPropertyInfo
            .Name 					= "CustomerEftInfoId"
            .ColumnName 				= "CUS_EFT_INFO_ID"
            .Type 					= GetType(Long)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Customer Eft Info Id"
            .Description 				= "Customer Eft Info Id"
            .IsValueType 			= True
            .IsRequired 				= True
            .MinValue 				= CType(0,Long)
            ' The customer EFT info id uses the same NUMERIC_ID range as the key, 0 to
            ' 999999999999, but it is not auto-numbered.
            .MaxValue 				= CType(999999999999,Long)
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "NUMERIC_ID"
        End With
        oSchema.Add(CustomerEftInfoIdPropertyInfo)
    
        '-------------------------------------
        '  RejectedPymtCollectionAttempts - Rejected Pymt Collection Attempts
        '-------------------------------------
        Dim RejectedPymtCollectionAttemptsPropertyInfo as IntegerValuePropertyInfo = new IntegerValuePropertyInfo()
        with RejectedPymtCollectionAttemptsPropertyInfo
            .Name 					= "RejectedPymtCollectionAttempts"
            .ColumnName 				= "REJECTED_PYMT_COLLECTION_ATTEMPTS"
            .Type 					= GetType(Integer)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Rejected Pymt Collection Attempts"
            .Description 				= "Rejected Pymt Collection Attempts"
            .IsValueType 			= True
            .IsRequired 				= True
            .MinValue 				= CType(0,Integer)
            ' The collection attempt count allows 0 through 99999, a wider range than the 0 to 999
            ' used for line and sequence numbers.
            .MaxValue 				= CType(99999,Integer)
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "numeric"
        End With
        oSchema.Add(RejectedPymtCollectionAttemptsPropertyInfo)
    
        '-------------------------------------
        '  OrderPaymentScheduleNumber - Order Payment Schedule Number
        '-------------------------------------
        Dim OrderPaymentScheduleNumberPropertyInfo as LongValuePropertyInfo = new LongValuePropertyInfo()
        ' Unlike its neighbours, OrderPaymentScheduleNumber does not set IsRequired. ChangedBy and
        ' ChangedOn are the only other columns left optional.
        with OrderPaymentScheduleNumberPropertyInfo
            .Name 					= "OrderPaymentScheduleNumber"
            .ColumnName 				= "ORDER_PAYMENT_SCHEDULE_NO"
            .Type 					= GetType(Long)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Order Payment Schedule Number"
            .Description 				= "Order Payment Schedule Number"
            .IsValueType 			= True
            .MinValue 				= CType(0,Long)
            .MaxValue 				= CType(999999999999,Long)
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "NUMERIC_ID"
        End With
        oSchema.Add(OrderPaymentScheduleNumberPropertyInfo)
    
        '-------------------------------------
        '  OrderPaymentScheduleSeq - Order Payment Schedule Seq
        '-------------------------------------
        Dim OrderPaymentScheduleSeqPropertyInfo as IntegerValuePropertyInfo = new IntegerValuePropertyInfo()
        with OrderPaymentScheduleSeqPropertyInfo
            .Name 					= "OrderPaymentScheduleSeq"
            .ColumnName 				= "ORDER_PAYMENT_SCHEDULE_SEQ"
            .Type 					= GetType(Integer)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Order Payment Schedule Seq"
            .Description 				= "Order Payment Schedule Seq"
            .IsValueType 			= True
            .IsRequired 				= True
            .MinValue 				= CType(0,Integer)
            .MaxValue 				= CType(999,Integer)
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            ' The schedule sequence uses the SORT_ORDER type reference with a 0 to 999 range.
            .TypeRef 				= "SORT_ORDER"
        End With
        oSchema.Add(OrderPaymentScheduleSeqPropertyInfo)
    
        '-------------------------------------
        '  AddedBy - Added By
        '-------------------------------------
        Dim AddedByPropertyInfo as StringValuePropertyInfo = new StringValuePropertyInfo()
        with AddedByPropertyInfo
            .Name 					= "AddedBy"
            .ColumnName 				= "ADDOPER"
            .Type 					= GetType(String)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Added By"
            .Description 				= "Added By"
            .IsValueType 			= True
            .IsRequired 				= True
            .MaxLength 				= 20
            ' Audit user ids are limited to 20 characters and carry a lower-case capitalization
            ' rule; ChangedBy below uses the same settings.
            .Capitalization 			= CapitalizationRuleEnum.LowerCase
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "USER_ID"
        End With
        oSchema.Add(AddedByPropertyInfo)
    
        '-------------------------------------
        '  AddedOn - Added On
        '-------------------------------------
        Dim AddedOnPropertyInfo as DateValuePropertyInfo = new DateValuePropertyInfo()
        with AddedOnPropertyInfo
            .Name 					= "AddedOn"
            .ColumnName 				= "ADDDATE"
            .Type 					= GetType(Date)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Added On"
            .Description 				= "Added On"
            .IsValueType 			= True
            .IsRequired 				= True
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "datetime"
        End With
        oSchema.Add(AddedOnPropertyInfo)
    
        '-------------------------------------
        '  ChangedBy - Changed By
        '-------------------------------------
        Dim ChangedByPropertyInfo as StringValuePropertyInfo = new StringValuePropertyInfo()
        with ChangedByPropertyInfo
            .Name 					= "ChangedBy"
            .ColumnName 				= "MODOPER"
            .Type 					= GetType(String)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Changed By"
            .Description 				= "Changed By"
            .IsValueType 			= True
            .MaxLength 				= 20
            .Capitalization 			= CapitalizationRuleEnum.LowerCase
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "USER_ID"
        End With
        oSchema.Add(ChangedByPropertyInfo)
    
        '-------------------------------------
        '  ChangedOn - Changed On
        '-------------------------------------
        Dim ChangedOnPropertyInfo as DateValuePropertyInfo = new DateValuePropertyInfo()
        with ChangedOnPropertyInfo
            .Name 					= "ChangedOn"
            .ColumnName 				= "MODDATE"
            .Type 					= GetType(Date)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Changed On"
            .Description 				= "Changed On"
            .IsValueType 			= True
            ' ChangedOn, like ChangedBy, is optional, while the Added columns are required.
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "datetime"
        End With
        oSchema.Add(ChangedOnPropertyInfo)
    
        '-------------------------------------
        '  ConcurrencyId - Concurrency Id
        '-------------------------------------
        Dim ConcurrencyIdPropertyInfo as StringValuePropertyInfo = new StringValuePropertyInfo()
        with ConcurrencyIdPropertyInfo
            .Name 					= "ConcurrencyId"
            .ColumnName 				= "CONCURRENCY_ID"
            .Type 					= GetType(String)
            .PropertyType 			= PropertyTypeEnum.Attribute
            .Caption 				= "Concurrency Id"
            .Description 				= "Concurrency Id"
            .IsValueType 			= True
            .IsRequired 				= True
            ' ConcurrencyId is a required string of at most 9 characters, matching the read-only
            ' ConcurrencyId on the detail object.
            .MaxLength 				= 9
            .AccessModifier 			= Enumerations.AccessModifiers.Public
            .TypeRef 				= "CONCURRENCY_ID"
        End With
        oSchema.Add(ConcurrencyIdPropertyInfo)
    
        '-------------------------------------
        '  Details
        '-------------------------------------
        Dim DetailsPropertyInfo as ListPropertyInfo = new ListPropertyInfo()
        with DetailsPropertyInfo
            .Name 					= "Details"
            ' Details is a reference rather than a column: it has no ColumnName, and its type is
            ' the detail collection interface.
            .Type 					= GetType(IOrderDetailEftRejectedPaymentDetails)
            .PropertyType 			= PropertyTypeEnum.Reference
            .Caption 				= ""
            .Description 			= ""
            .IsValueType 			= False
            .Relationship.TargetCollectionInterface 	= GetType(IOrderDetailEftRejectedPaymentDetails)
            .Relationship.MinOccurs 	= 0
            .Relationship.MaxOccurs 	= 0
            ' Child rows are matched where OrderDetailEftRejectedPymtId is equal on parent and
            ' child, the same field the detail object exposes. The flags combine Insert and
            ' AllowInsertOnPartial with Or and are cast back to the enum type.
            .Relationship.Add( _
                new RelationshipPair("OrderDetailEftRejectedPymtId", "OrderDetailEftRejectedPymtId", True, CType((ValuePropogationFlags.Insert Or ValuePropogationFlags.AllowInsertOnPartial),ValuePropogationFlags)))
            ' One parent row maps to many detail rows.
            .Relationship.RelationshipType 			= RelationshipTypeEnum.OneToMany
            .AccessModifier 			= Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(DetailsPropertyInfo)        
        ' The finished schema, including the Details link, is added to Schemas only after every
        ' property info is in place.
        Schemas.Add(oSchema)
	End Sub
	#End Region
	
	    '  PropertyDescriptors
    '
    '  Description:
    '		Returns a collection of the property descriptors for the given properties.  Sorts the 
    '		collection in the order that the properties appear in 'PropertyNames'.
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    
    	' Works from the item type mapped to IOrderDetailEftRejectedPayment, so the descriptors
    	' describe the items, not the collection.
    	DIm ItemType as Type = App.GetAPITypeForInterface(GetType( IOrderDetailEftRejectedPayment ))
    
		Dim Method as System.Reflection.MethodInfo
        ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of
        ' the item type be found as well.
        Method = ItemType.GetMethod("PropertyDescriptors", _
        							Reflection.BindingFlags.Public Or _
        							Reflection.BindingFlags.Static Or _
        							Reflection.BindingFlags.FlattenHierarchy)
    		
    	if Method Is Nothing Then
    		' With no such method, TypeDescriptor returns every property of the item type, with no
    		' Bindable filter and no custom order.
    		Return TypeDescriptor.GetProperties(ItemType)
    	else
    		' The shared method is invoked with no instance and no arguments. The result is cast,
    		' so a return value of another type raises InvalidCastException.
    		Return CType(Method.Invoke(Nothing,Nothing), PropertyDescriptorCollection)
    	end if
    	
    End Function     	  	
  
End Class
End Namespace
