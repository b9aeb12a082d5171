' Describes, as metadata, the columns of the MBR_MEMBERSHIP_INFO_VW database view and gives typed
' access to a list of rows read from it. InitializeClass sets the list name, namespace, list and
' item interfaces, and the concrete types the application maps to those interfaces.
' InitializeSchema then builds one schema from _ListInterface, so InitializeClass must run first.
' The typed members (Item, Add, AddNew, CreateNew, Remove) hand their work to the inherited
' collection and cast the results to IMembershipInfoView. Fill resets the inherited filter, adds
' the order number and line number, and runs the parameterless base Fill. The Shared
' PropertyDescriptors method works without an instance and finds the item's descriptors through
' reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace MembershipInfo
''' <summary>
''' A bindable, serializable list of IMembershipInfoView items, described by a schema over
''' MBR_MEMBERSHIP_INFO_VW and filled one order line at a time through Fill. Every column is
''' declared read-only.
''' </summary>
<Serializable()> _
<Description("A collection of Membership Info View objects")> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class MembershipInfoViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MembershipInfo.IMembershipInfoViewList

#Region "Constructors"
    ''' <summary>
    ''' Nothing in this class calls InitializeClass or InitializeSchema directly. Both are
    ''' overrides, so this constructor, like the others, relies on inherited code to run them. It
    ''' adds no setup of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' OrgId and OrgUnitId go to the base unchanged, with no test here for Nothing or empty text.
    ''' The schema's OrganizationId and OrganizationUnitId columns are limited to 8 characters, but
    ''' nothing in this constructor applies that limit.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named list owned by a parent business object. InitializeClass keeps the name given
    ''' here as long as it is not empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' ParentObject is passed on exactly as received, and this class keeps no reference of its
        ' own to it. Any link between this list and its parent is held by the base.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This constructor has the standard deserialization signature (SerializationInfo,
    ''' StreamingContext) and passes both arguments to the base unchanged.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' This class declares no fields of its own. The names it assigns in InitializeClass, such
        ' as _ListType and _ItemType, are inherited, so anything restored during deserialization
        ' belongs to the base.
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Private Procedures"
    ''' <summary>
    ''' InitializeSchema reads _ListInterface.FullName. These fields must therefore be set before
    ''' the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name passed through the Name/ParentObject constructor is kept. Only an empty name is
        ' replaced by the class name.
        If Me.Name.Length = 0 Then
            ' The fallback is a string literal rather than a name taken from the type. Renaming
            ' the class therefore leaves this value unchanged unless the literal is edited as
            ' well.
            Me.Name = "MembershipInfoViewList"
        End If
        ' Unlike Name above, this inherited member is assigned every time InitializeClass runs,
        ' replacing whatever value it had before.
        CALNENIXNamespace = NamespaceEnum.MembershipInfo
        ' GetType fixes the interface when the code is compiled. Only the concrete class on the
        ' next line is resolved at run time, through the application's interface-to-type mapping.
        _ListInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipInfoViewList)
        ' _ListInterface has to be assigned before this line because the concrete list type is
        ' looked up from it. The same order holds for _ItemInterface and _ItemType below.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        ' This is the interface that Item, AddNew and CreateNew cast to and that Add and Remove
        ' accept. It must stay the same type as those signatures, or the casts and the metadata
        ' will disagree.
        _ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipInfoView)
        ' PropertyDescriptors runs this same interface lookup on its own, without reading
        ' _ItemType. Both give the same class only while the application's mapping stays unchanged
        ' between the two calls.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing, so callers must check the result.
    ''' With three items, indexes 0 to 2 return entries, while -1 and 3 return Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipInfoView Implements CALNENIX.API.MembershipInfo.IMembershipInfoViewList.Item
        Get
            'if the index is valid then return the item at that index
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                ' The cast throws if an item stored in the base collection does not implement
                ' IMembershipInfoView. Add on this class accepts only that interface.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MembershipInfo.IMembershipInfoView)
            Else
                ' The test uses And, not AndAlso, so both comparisons are always evaluated;
                ' neither has side effects. Items.Count is the count of the base storage, so an
                ' empty list returns Nothing for every index, including 0.
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Public Procedures"
    ''' <summary>
    ''' Loads the rows of MBR_MEMBERSHIP_INFO_VW for one order number and order line number.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal) Implements CALNENIX.API.MembershipInfo.IMembershipInfoViewList.Fill

        ' Reset clears any criteria left by an earlier Fill on this instance. Without it, the new
        ' order and line would be combined with the old filter.
        Filter.Reset()
        ' OrderNumber and OrderLineNumber are KeyPosition 1 and 2 in the schema, so the two values
        ' together select by the view's full key. The order number is passed as given; no padding
        ' is applied here.
        Filter.Add("OrderNumber", OrderNumber)
        ' The filter takes a string, so the line number goes through CStr. For example, 3D is sent
        ' as "3" and 2.5D as "2.5", and the decimal separator follows the current culture.
        Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
        ' The parameterless base Fill runs with the filter just built, so the filter must be
        ' complete before this call.
        Fill()

    End Sub
    ''' <summary>
    ''' This overload does not check Item for Nothing or for an entry already in the list. Whatever
    ''' the base Add does with such input passes straight through, and the index below is computed
    ''' afterwards.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipInfoView) As Integer Implements CALNENIX.API.MembershipInfo.IMembershipInfoViewList.Add
        ' No result of the base call is used. The index returned next comes only from Count after
        ' the call, so it is the position of the new item only if the base appended exactly one
        ' entry at the end.
        MyBase.Add(Item)
        ' The returned index assumes MyBase.Add appends at the end. For example, adding to a list
        ' of two items returns 2.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' The cast throws if the base returns an object that does not implement IMembershipInfoView.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipInfoView Implements CALNENIX.API.MembershipInfo.IMembershipInfoViewList.AddNew
        ' Unlike CreateNew, this method does not set IsNewObjectFlag. The caller gets the object
        ' in whatever state the base AddNew leaves it, and any insertion into the list happens
        ' inside the base call.
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.MembershipInfo.IMembershipInfoView)
    End Function

    ''' <summary>
    ''' Builds a new item through BaseCreateNew and marks it as new before returning it typed as
    ''' IMembershipInfoView.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipInfoView Implements CALNENIX.API.MembershipInfo.IMembershipInfoViewList.CreateNew
        ' The new object is kept as IBusinessObject first, so IsNewObjectFlag can be set through
        ' that interface before the narrower cast to the item interface. Nothing in this method
        ' adds the object to the list.
        Dim NewBusObj As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew()
        ' The flag is set before the object is handed out, so the caller always receives it
        ' already marked as new.
        NewBusObj.IsNewObjectFlag = True
        ' If BaseCreateNew returns Nothing, the flag assignment above throws
        ' NullReferenceException before this cast runs. An object that does not implement
        ' IMembershipInfoView makes DirectCast throw InvalidCastException, and by then it has
        ' already been flagged as new.
        Return DirectCast(NewBusObj, CALNENIX.API.MembershipInfo.IMembershipInfoView)
    End Function

    ''' <summary>
    ''' The only type check is the compile-time one on the parameter. Membership in this list and a
    ''' Nothing argument are left to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipInfoView) Implements CALNENIX.API.MembershipInfo.IMembershipInfoViewList.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema"
    ''' <summary>
    ''' Builds the column metadata the inherited collection works with: one property-info object per
    ''' view column, each with a property Name, the view's ColumnName, a .NET Type, a load priority,
    ''' optional limits and a TypeRef domain name. Every call creates a new Schema object and passes
    ''' it to Schemas.Add, so each call adds a schema; nothing here replaces an earlier one.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' The variable is typed as ISchema while the object is the concrete Schema class, so only
        ' members of the interface are used to configure it below.
        Dim Schema As ISchema = New CALNENIX.API.Core.Schema
        ' Inside this With block, the unqualified Schema.Add calls use the local variable, the
        ' same object as the With target. The nested With blocks each switch the target to one
        ' property-info object at a time.
        With Schema
            ' The schema is named after the full name of the list interface, not the class name,
            ' which ties it to the _ListInterface set in InitializeClass.
            .Name = Me._ListInterface.FullName
            ' ItemCaption is the caption for a single item. Every column below sets its own
            ' Caption separately, so this text does not change any column caption.
            .ItemCaption = "Membership Info View"
            ' Every ColumnName below must exist in this view. If the view name is changed, the
            ' column names have to be checked against the new object too.
            .TableName = "MBR_MEMBERSHIP_INFO_VW"
            ' The schema is declared as a view, and every property below uses
            ' AccessModifiers.Read. Together these make the list read-only over
            ' MBR_MEMBERSHIP_INFO_VW.
            .DatabaseObjectType = DatabaseObjectTypeEnum.View

            'Define each property and add it to the collection
            Dim tmpPropertyInfo As StringValuePropertyInfo

            ' Each column gets a fresh property-info instance before its With block; the tmp
            ' variables are only reused names. Every Schema.Add receives the instance built
            ' immediately before it, so a new column needs its own New before its With block.
            tmpPropertyInfo = New StringValuePropertyInfo()
            ' Each column block sets the same core members: Name is the property name on the
            ' business object, ColumnName the view column, and Type the .NET type of the value.
            ' Fill's filter uses Name values such as OrderNumber, not column names.
            With tmpPropertyInfo
                .Name = "ShipMasterCustomerId"
                .ColumnName = "ship_master_customer_id"
                ' Type is the .NET type of the value, String here. TypeRef at the end of the block
                ' names the domain CUSTOMER_ID, which SubgroupMasterCustomer also uses.
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Ship Master Customer Id"
                .Description = "This value property displays the ship-to customer's customer ID."
                ' IsValueType is True on every column in this schema, including the AppCode lookup
                ' columns near the end, so this flag does not separate plain values from codes.
                ' PropertyType does that.
                .IsValueType = True
                ' IsRequired is set on some columns and left out on others. Where a block omits
                ' it, the property-info class's own default applies.
                .IsRequired = True

                ' Load priority is separate from the key. Many non-key columns here, such as dates
                ' and descriptions, use PrimaryKey priority, while only OrderNumber and
                ' OrderLineNumber carry a KeyPosition.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                ' The maximum length comes from the application's run-time parameters and is read
                ' when the schema is built, so it can differ between installations.
                ' SubgroupMasterCustomer uses the same setting and must stay in step with it.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                ' Upper capitalization is set here and on Batch, OrganizationId,
                ' OrganizationUnitId, Subsystem, SubgroupMasterCustomer and CurrencyCode. The
                ' order and invoice numbers and the product text columns leave it unset.
                .Capitalization = CapitalizationRuleEnum.Upper
                ' These padding settings match SubgroupMasterCustomer exactly: prepend-shift
                ' direction, "0" as the character and an empty prefix. The two customer ID columns
                ' stay consistent only if all three settings change together.
                .PaddingDirection = StringPaddingDirectionEnum.PrependShiftChars
                ' ChrW(48) is the character "0", the same padding character that other columns in
                ' this schema write as CChar("0").
                .PaddingCharacter = (ChrW(48))
                ' The customer ID takes no prefix, unlike OrderNumber and OriginalOrderNumber,
                ' which use "1" with the same "0" padding character.
                .PaddingPrefix = ""

                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(tmpPropertyInfo)

            ' The code declares one temporary variable per property-info class, the first time
            ' that class is needed, and reuses it for later columns of the same class.
            ' IntegerValuePropertyInfo is used only here and for SubgroupSubCustomer.
            Dim tmpIntegerValuePropertyInfo As IntegerValuePropertyInfo
            tmpIntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With tmpIntegerValuePropertyInfo
                .Name = "ShipSubCustomerId"
                .ColumnName = "ship_sub_customer_id"
                ' Integer holds the whole -999 to 999 range set below. A three-digit signed bound
                ' does not need Long, which the product ID columns use for their larger range.
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Ship Sub Customer Id"
                .Description = "This value property displays the ship-to customer's subcustomer ID."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                ' SUB_SEQUENCE values are bounded from -999 to 999, three digits either way.
                ' SubgroupSubCustomer uses the same range.
                .MinValue = -999
                .MaxValue = 999

                .AccessModifier = AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(tmpIntegerValuePropertyInfo)

            ' This variable has the same type as tmpPropertyInfo but is used only for OrderNumber.
            ' Later string columns go back to tmpPropertyInfo, so the two names are
            ' interchangeable here.
            Dim tmpStringValuePropertyInfo As StringValuePropertyInfo
            tmpStringValuePropertyInfo = New StringValuePropertyInfo()
            With tmpStringValuePropertyInfo
                ' Fill passes "OrderNumber" as its filter key, and that key matches this Name, not
                ' the column name ORDER_NO. Renaming this property means changing the string in
                ' Fill too.
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                ' This KeyPosition 1, together with KeyPosition 2 on OrderLineNumber, forms the
                ' composite key that Fill filters on. Changing either position changes what
                ' identifies a row.
                .KeyPosition = 1

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                ' With MaxLength 10 and the prefix "1", at most 9 characters remain for the "1"
                ' plus padding and digits combined, if the prefix counts toward the length. The
                ' padding settings do not say whether it does, so lengths near 10 should be
                ' checked against the inherited padding logic.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.PrependShiftChars
                .PaddingCharacter = ChrW(48)
                ' Order numbers are padded with "0" and use the prefix "1" within a maximum length
                ' of 10. OriginalOrderNumber below uses exactly the same settings, so changes to
                ' one should be mirrored in the other.
                .PaddingPrefix = "1"

                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(tmpStringValuePropertyInfo)

            Dim tmpDecimalValuePropertyInfo As DecimalValuePropertyInfo
            tmpDecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With tmpDecimalValuePropertyInfo
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                ' Decimal matches the type of Fill's OrderLineNumber parameter. The value is
                ' converted to a string with CStr only when it is added to the filter.
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Order Line Number"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                ' The line number is a Decimal but is bounded from -999 to 999.
                ' OriginalOrderLineNumber uses the same bounds, and Fill's CStr conversion sends
                ' values in this range as short strings such as "12".
                .MinValue = -999
                .MaxValue = 999

                .AccessModifier = AccessModifiers.Read
                ' TypeRef "numeric" is written in lower case, like "datetime" and "varchar". Most
                ' other columns use upper-case domain names such as ORDER_NO or CUSTOMER_ID.
                .TypeRef = "numeric"
            End With
            Schema.Add(tmpDecimalValuePropertyInfo)

            Dim tmpDateValuePropertyInfo As DateValuePropertyInfo
            ' Date columns set no MaxLength, MinValue or MaxValue anywhere in this schema. Only
            ' Type, load priority, IsRequired and the TypeRef "datetime" separate them from one
            ' another.
            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "OrderDate"
                .ColumnName = "order_date"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Order Date"
                .Description = "This value property displays the date of the order."
                .IsValueType = True
                ' OrderDate is required but loads at VisuallyRequired priority, not PrimaryKey.
                ' IsRequired and DatabaseFillPriority are independent settings here.
                .IsRequired = True

                ' The schema uses three load priorities: PrimaryKey, FillBeforeVisuallyRequired
                ' and VisuallyRequired. This is the first column to use VisuallyRequired.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "Batch"
                .ColumnName = "batch"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Batch"
                .Description = "This value property displays the batch."
                ' Batch does not set IsRequired, unlike the key, customer and organization columns
                ' around it.
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                ' Batch shares MaxLength 10 with the order and invoice numbers but has no padding
                ' settings. Its values are upper-cased and stored without zero padding or a
                ' prefix.
                .MaxLength = 10
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "BATCH_ID"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "InitialBeginDate"
                .ColumnName = "initial_begin_date"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Initial Begin Date"
                .Description = "This value property displays the initial begin date."
                ' Among the date columns, only OrderDate and ProductStatusDate set IsRequired.
                ' This one and the remaining dates leave it unset.
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "CycleBeginDate"
                .ColumnName = "cycle_begin_date"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Cycle Begin Date"
                .Description = "This value property displays the cycle begin date."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "CycleEndDate"
                .ColumnName = "cycle_end_date"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Cycle End Date"
                .Description = "This value property displays the cycle end date."
                .IsValueType = True

                ' CycleEndDate loads at PrimaryKey priority while CycleBeginDate above uses
                ' VisuallyRequired, so the two ends of the cycle are not loaded at the same
                ' priority.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "GraceDate"
                .ColumnName = "grace_date"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Grace Date"
                .Description = "This value property displays the grace date."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                ' Three renewal dates follow: this order, the next order, and RenewalDate itself.
                ' Of these, only RenewalDate uses PrimaryKey priority; the other two use
                ' VisuallyRequired.
                .Name = "RenewalDateThisOrder"
                .ColumnName = "renewal_date_this_order"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Renewal Date This Order"
                .Description = "This value property displays the renewal date for this order."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "RenewalDateNextOrder"
                .ColumnName = "renewal_date_next_order"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Renewal Date Next Order"
                .Description = "This value property displays the renewal date for the next order."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "RenewalDate"
                .ColumnName = "renewal_date"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Renewal Date"
                .Description = "This value property displays the renewal date."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "InvoiceNumber"
                ' The schema mixes upper-case column names such as INVOICE_NO with lower-case ones
                ' such as order_date. Each ColumnName is kept exactly as written and is not
                ' normalized here.
                .ColumnName = "INVOICE_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Invoice Number"
                .Description = "This value property displays the invoice number."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.PrependShiftChars
                .PaddingCharacter = CChar("0")
                ' The invoice number is padded with "0" and has the same MaxLength of 10 as
                ' OrderNumber, but takes no prefix, while both order number columns use "1".
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "INVOICE_NO"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "InvoiceDate"
                .ColumnName = "INVOICE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Invoice Date"
                .Description = "This value property displays the invoice date."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "DueDate"
                .ColumnName = "DUE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Due Date"
                .Description = "This value property displays the due date."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "org_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                ' OrganizationId and OrganizationUnitId both use MaxLength 8, Upper
                ' capitalization, PrimaryKey priority and TypeRef ORG. A change to one usually
                ' needs to be made to the other too.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "org_unit_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "PrimaryMemberGroupFlag"
                .ColumnName = "primary_member_group_flag"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Primary Member Group Flag"
                .Description = "This value property allows for the setting of the Primary Member Group flag."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                ' Columns typed "varchar" in this schema all carry a MaxLength of 8000 rather than
                ' a length specific to their content.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "MembershipGroupDescription"
                .ColumnName = "mbr_group_descr"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Membership Group Description"
                .Description = "This value property displays the membership group description."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                ' Subsystem is a required four-character upper-case string with TypeRef
                ' SUBSYSTEM_CODE. It is held as a plain value, not as an AppCode lookup like the
                ' code columns at the end of the schema.
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                ' The flag columns of this view are strings, not Boolean like PackageFlag and
                ' MasterProductFlag. Their values are therefore compared as text, not as
                ' True/False.
                .Name = "PrimaryLevel1Flag"
                .ColumnName = "primary_level1_flag"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Primary Level1 Flag"
                .Description = "This value property allows for the setting of the Primary flag for Level 1."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "ActiveLevel1Flag"
                .ColumnName = "active_level1_flag"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Active Level1 Flag"
                .Description = "This value property allows for the setting of the Active flag for Level 1."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "Level1"
                .ColumnName = "level1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Level1"
                .Description = "This value property displays the Level 1 structure."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                ' Level1, Level2 and Level3 share MaxLength 12 and TypeRef MBR_LEVEL. Only Level1
                ' is required, and only Level1 has a matching description column.
                .MaxLength = 12
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "MBR_LEVEL"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "Level1Description"
                .ColumnName = "level1_descr"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Level1 Description"
                .Description = "This value property displays the Level 1 structure description."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "Level2"
                .ColumnName = "level2"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Level2"
                .Description = "This value property displays the Level 2 structure."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .MaxLength = 12
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "MBR_LEVEL"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "Level3"
                .ColumnName = "level3"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Level3"
                .Description = "This value property displays the Level 3 structure."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .MaxLength = 12
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "MBR_LEVEL"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "SubgroupMasterCustomer"
                .ColumnName = "SUBGROUP_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Subgroup Master Customer"
                .Description = "This value property displays the subgroup customer ID."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.PrependShiftChars
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpIntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With tmpIntegerValuePropertyInfo
                .Name = "SubgroupSubCustomer"
                .ColumnName = "SUBGROUP_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Subgroup Sub Customer"
                .Description = "This value property displays the subgroup subcustomer ID."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(tmpIntegerValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "FulfillDate"
                .ColumnName = "FULFILL_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Fulfill Date"
                .Description = "This value property displays the fulfill date."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "LineStatusDate"
                .ColumnName = "LINE_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Line Status Date"
                .Description = "This value property displays the line status date."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "OriginalOrderNumber"
                .ColumnName = "ORIGINAL_ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Original Order Number"
                .Description = "This value property displays the original order number."
                .IsValueType = True

                ' OriginalOrderNumber is neither required nor keyed and loads at VisuallyRequired
                ' priority, although its padding and length match OrderNumber.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.PrependShiftChars
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpDecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With tmpDecimalValuePropertyInfo
                .Name = "OriginalOrderLineNumber"
                .ColumnName = "ORIGINAL_ORDER_LINE_NO"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Original Order Line Number"
                .Description = "This value property displays the original order line number."
                .IsValueType = True

                ' These are the same bounds and TypeRef as OrderLineNumber. This column has no
                ' KeyPosition and no IsRequired, so Fill's filter never uses it.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "numeric"
            End With
            Schema.Add(tmpDecimalValuePropertyInfo)

            Dim tmpBooleanValuePropertyInfo As BooleanValuePropertyInfo
            tmpBooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With tmpBooleanValuePropertyInfo
                .Name = "PackageFlag"
                .ColumnName = "PACKAGE_FLAG"
                ' Only this column and MasterProductFlag are Boolean, and only these two use
                ' TypeRef YES_NO.
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Package Flag"
                .Description = "This value property allows for the setting of the Package flag."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                ' PackageFlag defaults to False, while MasterProductFlag below defaults to True.
                ' The two Boolean columns do not share a default.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            Schema.Add(tmpBooleanValuePropertyInfo)

            Dim tmpLongValuePropertyInfo As LongValuePropertyInfo
            tmpLongValuePropertyInfo = New LongValuePropertyInfo()
            With tmpLongValuePropertyInfo
                .Name = "PackageProductId"
                .ColumnName = "PACKAGE_PRODUCT_ID"
                ' Long is needed because the bound 999999999999 exceeds the Integer maximum of
                ' 2147483647.
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Package Product Id"
                .Description = "This value property displays the package product ID."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                ' The bounds are plus or minus twelve nines (999999999999), well within the range
                ' of Long. ProductId uses the same bounds.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(tmpLongValuePropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "PricingCurrencyCode"
                .ColumnName = "PRICING_CURRENCY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Pricing Currency Code"
                .Description = "This value property displays the pricing currency code."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                ' PricingCurrencyCode has MaxLength 6, TypeRef CURRENCY and no capitalization
                ' rule. CurrencyCode near the end of the schema is upper-cased, sets no MaxLength
                ' and uses TypeRef CODE_CODE.
                .MaxLength = 6
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CURRENCY"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "PriceBeginDate"
                .ColumnName = "PRICE_BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Price Begin Date"
                .Description = "This value property displays the price begin date."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "ProductCode"
                .ColumnName = "product_Code"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                ' ProductCode and ParentProduct share MaxLength 24 and TypeRef PRODUCT_CODE, and
                ' both are required at PrimaryKey priority.
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "ParentProduct"
                .ColumnName = "parent_product"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpLongValuePropertyInfo = New LongValuePropertyInfo()
            With tmpLongValuePropertyInfo
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product Id"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True

                ' ProductId has the same bounds and TypeRef as PackageProductId but differs in two
                ' ways: it is required, and it loads at PrimaryKey priority rather than
                ' FillBeforeVisuallyRequired.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(tmpLongValuePropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "ProductShortName"
                .ColumnName = "product_short_name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product Short Name"
                .Description = "This value property displays the product short name."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "ProductLongName"
                .ColumnName = "product_long_name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product Long Name"
                .Description = "This value property displays the product long name."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(tmpPropertyInfo)

            tmpBooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With tmpBooleanValuePropertyInfo
                .Name = "MasterProductFlag"
                .ColumnName = "MASTER_PRODUCT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Master Product Flag"
                .Description = "This value property allows for the setting of the Master Product flag."
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            Schema.Add(tmpBooleanValuePropertyInfo)

            tmpDecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With tmpDecimalValuePropertyInfo
                .Name = "PackageDiscountPercent"
                .ColumnName = "PACKAGE_DISCOUNT_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Package Discount Percent"
                .Description = "This value property displays the package discount percent."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .DefaultValue = 0
                ' The bounds allow three decimal places either way, so values such as 12.5 or
                ' -999.999 are in range and 1000 is not. The column is required and its default is
                ' 0.
                .MinValue = -999.999D
                .MaxValue = 999.999D
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "PERCENTAGE"
            End With
            Schema.Add(tmpDecimalValuePropertyInfo)

            tmpDateValuePropertyInfo = New DateValuePropertyInfo()
            With tmpDateValuePropertyInfo
                .Name = "ProductStatusDate"
                .ColumnName = "PRODUCT_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Product Status Date"
                .Description = "This value property displays the product status date."
                .IsValueType = True
                .IsRequired = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(tmpDateValuePropertyInfo)

            tmpPropertyInfo = New StringValuePropertyInfo()
            With tmpPropertyInfo
                .Name = "CurrencyCode"
                .ColumnName = "currency_code"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                ' The caption "Currency" drops the word Code. Every other caption in this schema
                ' spells out its property name in words.
                .Caption = "Currency"
                .Description = ""
                .IsValueType = True

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(tmpPropertyInfo)

            ' Code columns are typed AppCode, and the "Type" parameter names the code type each
            ' lookup uses. That name does not always match the column: LINE_STATUS_CODE uses
            ' LINE_STATUS, RATE_CODE uses RATE, and KEY_CODE uses KEY.
            Dim tmpCodePropertyInfo As CodePropertyInfo
            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "MemberGroup"
                .ColumnName = "member_group"
                .IsValueType = True
                ' PropertyType Code together with Type AppCode marks a lookup column. Every code
                ' column from here to the end repeats both settings and passes its code type
                ' through a "Type" CodeParameter.
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Member Group"
                .Description = "This code property displays the Member Group code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                ' MemberGroup and LineStatusCode are the only code columns loaded at PrimaryKey
                ' priority. The other code columns use VisuallyRequired or
                ' FillBeforeVisuallyRequired.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read
                ' Here the code type has the same text as the column name; several code columns
                ' below do not.
                .Parameters.Add(New CodeParameter("Type", "member_group", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "RecordTypeCode"
                .ColumnName = "record_type_code"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Record Type Code"
                .Description = "This code property displays the Record Type code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read
                ' The first three code types (member_group, record_type_code, fulfill_status_code)
                ' are lower case like their columns. From LINE_STATUS on, the code types are upper
                ' case.
                .Parameters.Add(New CodeParameter("Type", "record_type_code", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "FulfillStatusCode"
                .ColumnName = "fulfill_status_code"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Fulfill Status Code"
                .Description = "This code property displays the Fulfill Status code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "fulfill_status_code", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "LineStatusCode"
                .ColumnName = "LINE_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Line Status Code"
                .Description = "This code property displays the Line Status code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.PrimaryKey
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read
                ' The code type is LINE_STATUS, not the column name LINE_STATUS_CODE.
                .Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "LineStatusReasonCode"
                .ColumnName = "LINE_STATUS_REASON_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Line Status Reason Code"
                .Description = "This code property displays the Line Status Reason code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                ' Unlike the line status code above, this code is not marked required.
                .Parameters.Add(New CodeParameter("Type", "LINE_STATUS_REASON", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "LineTypeCode"
                .ColumnName = "LINE_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Line Type Code"
                .Description = "This code property displays the Line Type code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                ' LINE_TYPE drops the _CODE suffix of the column LINE_TYPE_CODE. The line status
                ' reason, market, list, product type, pricing method, product class and product
                ' status lookups follow the same pattern.
                .Parameters.Add(New CodeParameter("Type", "LINE_TYPE", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Rate Structure"
                .Description = "This code property displays the Rate Structure."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                ' The column name RATE_STRUCTURE has no _CODE suffix, so the code type repeats it
                ' unchanged.
                .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Rate Code"
                .Description = "This code property displays the Rate Code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .AccessModifier = AccessModifiers.Read
                ' The column is RATE_CODE, but its code type is RATE.
                .Parameters.Add(New CodeParameter("Type", "RATE", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "MarketCode"
                .ColumnName = "MARKET_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Market Code"
                .Description = "This code property displays the Market code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "MARKET", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "ListCode"
                .ColumnName = "LIST_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "List Code"
                .Description = "This code property displays the List code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "LIST", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "KeyCode"
                .ColumnName = "KEY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Key Code"
                .Description = "This code property displays the Key Code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .AccessModifier = AccessModifiers.Read
                ' The column is KEY_CODE, but its code type is KEY.
                .Parameters.Add(New CodeParameter("Type", "KEY", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "ProductTypeCode"
                .ColumnName = "PRODUCT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Product Type Code"
                .Description = "This code property displays the Product Type code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                ' ProductTypeCode, PricingMethodCode and ProductClassCode are required even though
                ' they load at FillBeforeVisuallyRequired priority.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "PricingMethodCode"
                .ColumnName = "PRICING_METHOD_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Pricing Method Code"
                .Description = "This code property displays the Pricing Method code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "PRICING_METHOD", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "ProductClassCode"
                .ColumnName = "PRODUCT_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Product Class Code"
                .Description = "This code property displays the Product Class code."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.FillBeforeVisuallyRequired
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

            tmpCodePropertyInfo = New CodePropertyInfo()
            With tmpCodePropertyInfo
                .Name = "ProductStatusCode"
                .ColumnName = "PRODUCT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Product Status Code"
                .Description = "This code property displays the Product Status cod."

                .DatabaseFillPriority = DatabasePropertyLoadPriority.VisuallyRequired
                .IsRequired = True
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_STATUS", False))
            End With
            Schema.Add(tmpCodePropertyInfo)

        End With
        ' The schema is registered only after all columns are added, so any new column must be
        ' added before this line.
        Schemas.Add(Schema)
    End Sub

#End Region

#Region "Metadata"

    ''' <summary>
    ''' This method is Shared, so callers can get the item's property descriptors without creating a
    ''' list or loading any rows.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' If the application maps no class to the item interface and the lookup returns Nothing,
        ' the GetMethod call below throws NullReferenceException. If the item type has no matching
        ' public Shared method, descriptorsMethod stays Nothing and the fallback is used.
        Dim descriptorsMethod As System.Reflection.MethodInfo
        ' The item type is resolved at run time from the interface. The descriptors therefore
        ' describe whatever class the application maps to IMembershipInfoView, not a fixed class.
        Dim itemType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipInfoView))
        ' FlattenHierarchy lets the lookup also find a public Shared PropertyDescriptors declared
        ' on a base class of the item type. Because GetMethod is given only a name, just one
        ' public Shared overload of that name may exist; two would raise AmbiguousMatchException.
        descriptorsMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' If the item type has no such method, the component model's reflected descriptors for the
        ' type's public properties are used instead.
        If descriptorsMethod Is Nothing Then
            ' TypeDescriptor.GetProperties(Type) describes the type without needing an instance,
            ' so this path also creates no item object and reads no rows.
            Return TypeDescriptor.GetProperties(itemType)
        End If
        ' Invoke is called with no target and no arguments. The method found must therefore be
        ' Shared, take no parameters and return a PropertyDescriptorCollection, or the call or the
        ' DirectCast throws.
        Return DirectCast(descriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

#End Region

End Class
End Namespace
