' Holds rows of the ORDER_DETAIL_CREDIT_CARD_VW view as a typed collection of
' IOrderDetailCreditCardView items. InitializeClass records the list and item interfaces and
' resolves their concrete types. InitializeSchema then builds a schema named after the list
' interface and maps each item property to a view column, with OrderNumber and OrderLineNumber as
' the two key positions. Fill(OrderNumber, OrderLineNumber) replaces the filter with those two
' values before the inherited Fill runs. Add, AddNew, CreateNew and Remove wrap the base
' collection calls with casts to the item interface, and PropertyDescriptors borrows the item
' type's ordered descriptor set.
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

    ''' <summary>
    ''' A collection of Order Detail Credit Card View objects
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Description("A collection of Order Detail Credit Card View objects")>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Class OrderDetailCreditCardViewList
        Inherits BusinessObjectCollection
        Implements IOrderDetailCreditCardViewList


#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit ids straight to the base collection.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a list called Name under ParentObject; InitializeClass keeps a non-empty name, so
        ''' this name is not replaced by the default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that hands the serialized state to the base collection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialization "
        ''' <summary>
        ''' Sets the list's identity fields before the schema is built; InitializeSchema reads
        ''' _ListInterface.FullName, so these fields must be set before it runs.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced by the class name, so a name supplied by a
            ' constructor is kept.
            If Me.Name.Length = 0 Then
                Me.Name = "OrderDetailCreditCardViewList"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
            _ListInterface = GetType(IOrderDetailCreditCardViewList)
            ' The concrete list and item types come from GetAPITypeForInterface instead of being
            ' named here, so items follow whatever type that lookup returns for each interface.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IOrderDetailCreditCardView)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region " Queries "

        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing: with three items, indexes 0
        ''' to 2 return items, while -1 or 3 return Nothing.
        ''' </summary>
        Public ReadOnly Property Item(nIndex As Integer) As IOrderDetailCreditCardView
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IOrderDetailCreditCardView)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Loads the rows for one order line; the two arguments match the two key positions defined
        ''' for OrderNumber and OrderLineNumber in the schema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)
            ' Reset runs first so criteria left from an earlier Fill do not remain in the filter
            ' and narrow this query.
            Me.Filter.Reset()
            Me.Filter.Add("OrderNumber", OrderNumber)
            Me.Filter.Add("OrderLineNumber", OrderLineNumber)
            ' The parameterless Fill runs with only the two criteria just added.
            Me.Fill()

        End Sub


#End Region

#Region " Functions "


#End Region

#Region " Methods "
        ''' <summary>
        ''' Add an existing item to the list
        ''' </summary>
        Public Shadows Function Add(ByVal Item As IOrderDetailCreditCardView) As Integer



            ' The cast matches the parameter type of the base Add, which is typed to
            ' IBusinessObject.
            MyBase.Add(CType(Item, IBusinessObject))
            ' Count - 1 is returned as the new item's index, which holds when the base Add appends
            ' at the end; for example, two items before the call give a Count of 3 and a return
            ' value of 2.
            Return Count - 1


        End Function
        ''' <summary>
        ''' Add a new item to the list
        ''' </summary>
        Public Shadows Function AddNew() As IOrderDetailCreditCardView


            ' Shadows hides the base AddNew so that callers get the item interface; the cast
            ' throws if the base returns an object that does not implement it.
            Return CType(MyBase.AddNew(), IOrderDetailCreditCardView)

        End Function
        ''' <summary>
        ''' Create a new item
        ''' </summary>
        Public Shadows Function CreateNew() As IOrderDetailCreditCardView


            ' The base creates the object; this method adds only the new-object flag and the cast
            ' to the item interface.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set here after creation, so any code that reads IsNewObjectFlag treats
            ' this object as new.
            obj.IsNewObjectFlag = True
            Return CType(obj, IOrderDetailCreditCardView)


        End Function
        ''' <summary>
        ''' Remove an item from the list
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IOrderDetailCreditCardView)

            ' The cast matches the parameter type of the base Remove.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
#End Region


#Region " Schema "
        ''' <summary>
        ''' Builds the single schema for this list. Each Name must equal the string that
        ''' OrderDetailCreditCardView passes to Getter, and ColumnName is the view column behind it.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim s As ISchema
            s = New Schema

            ' Reads _ListInterface, which InitializeClass sets; the schema name is therefore the
            ' list interface's full name.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Order Detail Credit Card View"
            s.TableName = "ORDER_DETAIL_CREDIT_CARD_VW"
            s.UsePrimarySearchGroup = "False"
            ' Marks the source as a database view, which is consistent with the item class
            ' exposing only read-only properties.
            s.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim prop_OrganizationId As New StringValuePropertyInfo
            With prop_OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Organization ids are capped at 8 characters and uppercased; the organization
                ' unit id below uses the same limit and rule.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "ORG"

            End With
            s.Add(prop_OrganizationId)


            Dim prop_OrganizationUnitId As New StringValuePropertyInfo
            With prop_OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "ORG"

            End With
            s.Add(prop_OrganizationUnitId)


            Dim prop_MasterCustomerId As New StringValuePropertyInfo
            With prop_MasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length comes from a runtime parameter instead of a constant, so it
                ' follows the configured customer id length.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' Configured to pad on the left with "0" up to the length: with a length of 8,
                ' "123" would be held as "00000123".
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "CUSTOMER_ID"

            End With
            s.Add(prop_MasterCustomerId)


            Dim prop_SubCustomerId As New StringValuePropertyInfo
            With prop_SubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 5
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "SUB_SEQUENCE"

            End With
            s.Add(prop_SubCustomerId)


            Dim prop_CCReference As New StringValuePropertyInfo
            With prop_CCReference
                .Name = "CCReference"
                .ColumnName = "CC_REFERENCE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "CC Reference"
                .Description = "CC Reference"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "CREDIT_CARD_NUMBER"

            End With
            s.Add(prop_CCReference)


            Dim prop_OrderNumber As New StringValuePropertyInfo
            With prop_OrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Order And Line Number"
                .Description = "Order And Line Number"
                .IsValueType = True
                ' KeyPosition 1 here and 2 on OrderLineNumber form the two-part key that
                ' Fill(OrderNumber, OrderLineNumber) filters on.
                .KeyPosition = 1
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "varchar"

            End With
            s.Add(prop_OrderNumber)


            ' IntegerValuePropertyInfo with Type Int32 lines up with the Integer cast in the
            ' item's OrderLineNumber getter.
            Dim prop_OrderLineNumber As New IntegerValuePropertyInfo
            With prop_OrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Orde rLine Number"
                .Description = "OrderLineNumber"
                .IsValueType = True
                .KeyPosition = 2
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "numeric"

            End With
            s.Add(prop_OrderLineNumber)


            Dim prop_Subsystem As New StringValuePropertyInfo
            With prop_Subsystem
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Subsystem"
                .Description = "Subsystem"
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "SUBSYSTEM_CODE"

            End With
            s.Add(prop_Subsystem)


            ' A date property info with Type DateTime lines up with the DateTime cast in the
            ' item's OrderDate getter; this date is marked required.
            Dim prop_OrderDate As New DateValuePropertyInfo
            With prop_OrderDate
                .Name = "OrderDate"
                .ColumnName = "ORDER_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Order Date"
                .Description = "Order Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "datetime"

            End With
            s.Add(prop_OrderDate)


            Dim prop_Description As New StringValuePropertyInfo
            With prop_Description
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Description"
                .Description = "Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 500
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"

            End With
            s.Add(prop_Description)


            Dim prop_LineStatusCode As New StringValuePropertyInfo
            With prop_LineStatusCode
                .Name = "LineStatusCode"
                .ColumnName = "LINE_STATUS_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Line Status Code"
                .Description = "Line Status Code"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "varchar"

            End With
            s.Add(prop_LineStatusCode)


            Dim prop_LineStatus As New StringValuePropertyInfo
            With prop_LineStatus
                .Name = "LineStatus"
                .ColumnName = "LINE_STATUS"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Line Status"
                .Description = "Line Status"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "varchar"

            End With
            s.Add(prop_LineStatus)


            ' Both flags use BooleanValuePropertyInfo with the YES_NO type reference, and the item
            ' reads them as Boolean.
            Dim prop_PaymentScheduledFlag As New BooleanValuePropertyInfo
            With prop_PaymentScheduledFlag
                .Name = "PaymentScheduledFlag"
                .ColumnName = "PAYMENT_SCHEDULED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Payment Scheduled"
                .Description = "Payment Scheduled"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"

            End With
            s.Add(prop_PaymentScheduledFlag)


            Dim prop_RenewalToCCFlag As New BooleanValuePropertyInfo
            With prop_RenewalToCCFlag
                .Name = "RenewalToCCFlag"
                .ColumnName = "RENEW_TO_CC_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Renewal To "
                .Description = "Renewal To "
                .IsValueType = True
                ' The renewal flag defaults to True, while PaymentScheduledFlag above sets no
                ' default.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"

            End With
            s.Add(prop_RenewalToCCFlag)


            Dim prop_NextPaymentDate As New DateValuePropertyInfo
            With prop_NextPaymentDate
                .Name = "NextPaymentDate"
                .ColumnName = "NEXT_PAYMENT_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Data
                .Caption = "Next Payment Date"
                .Description = "Next Payment Date"
                .IsValueType = True
                ' Unlike OrderDate, NextPaymentDate is not marked required.
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "datetime"

            End With
            s.Add(prop_NextPaymentDate)

            ' The schema is registered only after all fifteen properties have been added, so it is
            ' complete when registered.
            Schemas.Add(s)

        End Sub
#End Region

        ''' <summary>
        ''' Gives the list's bindable columns by asking the concrete item type, so a grid bound to
        ''' the list shows the same ordered properties as a single item.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ObjType As Type
            Dim mi As System.Reflection.MethodInfo

            ObjType = [Global].App.GetAPITypeForInterface(GetType(IOrderDetailCreditCardView))
            ' FlattenHierarchy lets a shared PropertyDescriptors inherited from a base type also
            ' be found; Static and Public limit the search to public shared methods.
            mi = ObjType.GetMethod("PropertyDescriptors", Global.System.Reflection.BindingFlags.Static Or Global.System.Reflection.BindingFlags.Public Or Global.System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' When no such method exists, the plain TypeDescriptor set is used, in its default
                ' order and without the Bindable filter.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ObjType)
            Else
                ' Invoked with Nothing as the target and no arguments because the method is shared
                ' and takes no parameters; for OrderDetailCreditCardView this yields its bindable
                ' properties in the order set there.
                Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function


    End Class
End Namespace
