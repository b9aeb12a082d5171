' Describes to the framework how to read rows of the customer coupon view as a typed collection.
' The constructors only pass their arguments to the base collection. InitializeClass records the
' collection's name, its namespace, and the list and item interfaces, and resolves each interface
' to a concrete type through App.GetAPITypeForInterface. InitializeSchema then builds the column
' map and key. It reads _ListInterface, so it relies on InitializeClass having run first.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo
  ''' <summary>
  ''' Rows of the customer coupon view: the coupons a customer holds, with their rules and the quantity still available.
  ''' </summary>
  <Serializable()> _
  Public Class OrderCustomerCouponViewList
    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderCustomerCouponViewList

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' A name that is already set is kept, and only an empty name gets this default.
      If Me.Name.Length = 0 Then Me.Name = "OrderCustomerCouponViewList"
      Me.CALNENIXNamespace = NamespaceEnum.OrderInfo
      Me._ListInterface = GetType(API.OrderInfo.IOrderCustomerCouponViewList)
      ' Both concrete types are looked up from their interfaces rather than named directly.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(API.OrderInfo.IOrderCustomerCouponView)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema = New Schema
      oSchema.Name = Me._ListInterface.FullName
      oSchema.ItemCaption = "Order Customer Coupon View"
      oSchema.TableName = "CPN_CUSTOMER_COUPON_VW"
      ' The source is declared as a view.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
      ' Organization, organization unit, coupon code, master customer id and sub customer id
      ' together form a five-part key. KeyPosition fixes the key order, so positions 4 and 5 stay
      ' last even though they are declared after other columns.
      With AddValue(oSchema, New StringValuePropertyInfo, "OrganizationId", "ORG_ID", GetType(String))
        .KeyPosition = 1
      End With
      With AddValue(oSchema, New StringValuePropertyInfo, "OrganizationUnitId", "ORG_UNIT_ID", GetType(String))
        .KeyPosition = 2
      End With
      With AddValue(oSchema, New StringValuePropertyInfo, "CouponCode", "COUPON_CODE", GetType(String))
        .KeyPosition = 3
      End With
      AddValue(oSchema, New StringValuePropertyInfo, "Description", "DESCRIPTION", GetType(String))
      AddValue(oSchema, New DateValuePropertyInfo, "EffectiveBeginDate", "EFFECTIVE_BEGIN_DATE", GetType(Date))
      AddValue(oSchema, New DateValuePropertyInfo, "EffectiveEndDate", "EFFECTIVE_END_DATE", GetType(Date))
      ' The four code columns go through AddCode instead of AddValue, and all of them pass the
      ' same final argument.
      AddCode(oSchema, "StatusCode", "STATUS_CODE", "STATUS", "CPN")
      AddCode(oSchema, "CouponTypeCode", "COUPON_TYPE_CODE", "COUPON_TYPE", "CPN")
      AddValue(oSchema, New StringValuePropertyInfo, "ProductCode", "PRODUCT_CODE", GetType(String))
      AddCode(oSchema, "ExpirationRuleCode", "EXPIRATION_RULE_CODE", "EXPIRATION_RULE", "CPN")
      AddCode(oSchema, "OrderScopeRuleCode", "ORDER_SCOPE_RULE_CODE", "ORDER_SCOPE_RULE", "CPN")
      With AddValue(oSchema, New StringValuePropertyInfo, "MasterCustomerId", "MASTER_CUSTOMER_ID", GetType(String))
        .KeyPosition = 4
      End With
      With AddValue(oSchema, New IntegerValuePropertyInfo, "SubCustomerId", "SUB_CUSTOMER_ID", GetType(Integer))
        .KeyPosition = 5
      End With
      AddValue(oSchema, New BooleanValuePropertyInfo, "MembersOnlyFlag", "MEMBERS_ONLY_FLAG", GetType(Boolean))
      AddValue(oSchema, New DateValuePropertyInfo, "CustomerExpirationDate", "CUS_EXPIRATION_DATE", GetType(Date))
      AddValue(oSchema, New LongValuePropertyInfo, "AvailableQuantity", "AVAILABLE_QTY", GetType(Long))
      ' The schema takes effect only once it is added to Schemas.
      Schemas.Add(oSchema)
    End Sub

  End Class
End Namespace
