' Gives typed, bindable list access to current meeting registration rows through the
' ICalmedorWebCurrMeetingRegistrationsViewList interface, on top of BusinessObjectCollection.
' InitializeClass maps the list and item interfaces to concrete types through
' App.GetAPITypeForInterface, and InitializeSchema then builds the column, key, code and
' child-relationship metadata under the list interface's full name. That makes InitializeClass a
' prerequisite for InitializeSchema. The key-based Fill overload turns order number and line
' number into two filter entries and hands off to the base Fill. The Add, AddNew, CreateNew and
' Remove members are thin wrappers that cast between the item interface and IBusinessObject around
' base calls.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

    ''' <summary>
    ''' This is a typed, bindable collection of current meeting registration view items, read from
    ''' the CALMEDOR_WEB_CURR_MTG_REGISTRATIONS_VW database object described in InitializeSchema.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.DescriptionAttribute("A collection of Calmedor Web Curr Meeting Registrations View objects")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class CalmedorWebCurrMeetingRegistrationsViewList
        Inherits BusinessObjectCollection
        Implements ICalmedorWebCurrMeetingRegistrationsViewList

#Region " Constructors "
        ''' <summary>
        ''' Parameterless constructor that defers everything to the base. The name and types are
        ''' settled later in InitializeClass.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Both organization values go straight to the base constructor unchanged. The schema's
        ''' OrganizationId and OrganizationUnitId properties are the matching eight-character,
        ''' upper-case fields.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A Name that is non-empty when InitializeClass runs is kept. Only an empty one is
        ''' replaced with the class name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the constructor signature .NET serialization uses to rebuild an ISerializable
        ''' object, needed with the Serializable attribute on the class. All restoring is left to
        ''' the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Boilerplate "

        ''' <summary>
        ''' Sets the list's identity: its default name, its namespace enum, and the
        ''' interface-to-type mapping for both the list and its items. InitializeSchema reads
        ''' _ListInterface.FullName, so _ListInterface must already be assigned here or that call
        ''' fails on Nothing.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced. A list created with an explicit name keeps it.
            If Name.Length = 0 Then Name = "CalmedorWebCurrMeetingRegistrationsViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
            _ListInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsViewList)
            ' The concrete list type comes from the App registry rather than from this class.
            ' Whatever type App maps to ICalmedorWebCurrMeetingRegistrationsViewList is what gets
            ' recorded.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView)
            ' The item type is resolved the same way. Items are handled through
            ' ICalmedorWebCurrMeetingRegistrationsView, not a fixed class.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' The typed default indexer returns Nothing for an out-of-range index instead of throwing.
        ''' For example, with 3 items, indexes -1 and 3 both return Nothing, while 0 through 2
        ''' return the cast item.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView Implements ICalmedorWebCurrMeetingRegistrationsViewList.Item
            Get
                ' VB's And evaluates both comparisons, but neither has side effects here. The
                ' range check is against Items.Count, so a valid index runs from 0 to Count - 1.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Custom Factory Methods "


        ''' <summary>
        ''' Fills the requested object by its primary key values
        ''' </summary>
        ''' <param name="OrderNumber">Order Number</param>
        ''' <param name="OrderLineNumber">Order Line Number</param>

        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, _
                                              ByVal OrderLineNumber As Decimal)
            Filter.Reset()
            Filter.Add("OrderNumber", OrderNumber)
            Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            Fill()
        End Sub
#End Region

#Region " New and Add "
        ''' <summary>
        ''' The returned position is computed as Count - 1 after the base Add. If the list held 4
        ''' items before the call, the result is 4, which is the index of the item only when the
        ''' base appends it at the end.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView) As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsViewList.Add
            ' CType raises InvalidCastException if the object does not implement IBusinessObject.
            ' Nothing passes through the cast as Nothing.
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Delegates creation entirely to the base AddNew and only narrows the returned object to
        ''' the item interface. The cast fails if the base produces an object that does not
        ''' implement ICalmedorWebCurrMeetingRegistrationsView.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView Implements ICalmedorWebCurrMeetingRegistrationsViewList.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and then flags the object as new before
        ''' returning it as the item interface.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView Implements ICalmedorWebCurrMeetingRegistrationsViewList.CreateNew

            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The new-object flag is set explicitly on the created object before it reaches the
            ' caller, so callers receive it already marked.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView)
        End Function
#End Region

#Region " Remove "
        ''' <summary>
        ''' Removal goes through the base with the same IBusinessObject cast as Add. An object that
        ''' does not implement IBusinessObject raises InvalidCastException before the base is
        ''' reached.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView) Implements ICalmedorWebCurrMeetingRegistrationsViewList.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
#End Region

#Region " Additional Service Methods "
        ''' <summary>
        ''' GetSubProductsForAMeeting
        ''' </summary>

        Public Overridable Function GetSubProductsForAMeeting(ByVal ShipMasterCustomerId As String,
                                                              ByVal ShipSubCustomerId As Integer,
                                                              ByVal ProductCode As String,
                                                              ByVal ParentProduct As String,
                                                              ByVal OrderNumber As String,
                                                              ByVal OrderLineNumber As Integer) As ICalmedorWebCurrMeetingRegistrationsViewList Implements CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsViewList.GetSubProductsForAMeeting
            Throw New NotImplementedException(" GetSubProductsForAMeeting is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region

#Region " Schema "
        ''' <summary>
        ''' Describes every property of the item with a property-info object and registers the
        ''' finished schema once, at the end. Names set here are the ones Filter.Add uses in Fill,
        ''' so renaming a property means changing both places. The order of Schema.Add calls is the
        ''' order properties are registered.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New CALNENIX.API.Core.Schema
            ' The schema is keyed by the list interface's full name, which is why InitializeClass
            ' has to run first.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Calmedor Web Curr Meeting Registrations View"
            Schema.TableName = "CALMEDOR_WEB_CURR_MTG_REGISTRATIONS_VW"
            Schema.DatabaseObjectType = 1
            ' Each property gets a freshly constructed info object before its With block, so no
            ' two Schema.Add calls ever receive the same instance even though variables like p,
            ' DateP, ip and cp are reused.
            Dim p As StringValuePropertyInfo
            p = New StringValuePropertyInfo()
            With p
                .Name = "OrganizationId"
                .ColumnName = "org_id"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                ' Organization fields are declared upper case with a maximum of 8 characters, the
                ' same as OrganizationUnitId below.
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(p)
            p = New StringValuePropertyInfo()
            With p
                .Name = "OrganizationUnitId"
                .ColumnName = "org_unit_id"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(p)
            p = New StringValuePropertyInfo()
            With p
                .Name = "OrderNumber"
                .ColumnName = "order_no"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Order Number"
                .Description = "Order Number"
                .IsValueType = True
                .IsRequired = True
                ' OrderNumber is key part 1 and OrderLineNumber is key part 2. These are exactly
                ' the two values the Fill(OrderNumber, OrderLineNumber) overload filters on.
                .KeyPosition = 1
                .MaxLength = 10
                ' The order number is declared with a maximum length of 10, left padding with the
                ' character "0", and the prefix "1".
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(p)
            Dim dp As New DecimalValuePropertyInfo()
            With dp
                .Name = "OrderLineNumber"
                .ColumnName = "order_line_no"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Order Line Number"
                .Description = "Order Line Number"
                .IsValueType = True
                .IsRequired = True
                ' Key part 2 is a Decimal limited to the range -999 to 999. Fill passes it as text
                ' via CStr, so a value of 12D becomes the filter string "12".
                .KeyPosition = 2
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(dp)
            Dim DateP As DateValuePropertyInfo
            DateP = New DateValuePropertyInfo
            With DateP
                .Name = "OrderDate"
                .ColumnName = "order_date"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Order Date"
                .Description = "Order Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(DateP)

            ' ProductId is the Long column that all three child relationships below join on,
            ' bounded to twelve nines either side of zero.
            Dim lp As New LongValuePropertyInfo()
            With lp
                .Name = "ProductId"
                .ColumnName = "product_id"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(lp)

            p = New StringValuePropertyInfo()
            With p
                .Name = "ParentProduct"
                .ColumnName = "parent_product"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Parent Product"
                .Description = "Parent Product"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(p)

            p = New StringValuePropertyInfo()
            With p
                .Name = "ProductCode"
                .ColumnName = "product_code"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Product Code"
                .Description = "Product Code"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(p)
            p = New StringValuePropertyInfo()
            With p
                ' The meeting description is optional and allows up to 8000 characters. Its
                ' property name, Meetingdesc, differs in case from its column, MeetingDesc.
                .Name = "Meetingdesc"
                .ColumnName = "MeetingDesc"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Meetingdesc"
                .Description = "Meetingdesc"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(p)

            DateP = New DateValuePropertyInfo
            With DateP
                .Name = "Meetingstartdate"
                .ColumnName = "MeetingStartDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Meetingstartdate"
                .Description = "Meetingstartdate"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(DateP)
            DateP = New DateValuePropertyInfo
            With DateP
                .Name = "MeetingEndDate"
                ' The MeetingEndDate property reads the cycle_end_date column, so searching by
                ' property name will not find the column.
                .ColumnName = "cycle_end_date"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Meeting End Date"
                .Description = "Meeting End Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(DateP)

            p = New StringValuePropertyInfo()
            With p
                .Name = "ShipMasterCustomerId"
                .ColumnName = "ship_master_customer_id"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Ship Master Customer Id"
                .Description = "Ship Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The customer id length comes from the runtime parameters when the schema is
                ' built, not from a constant. Different configurations can therefore give this
                ' property different maximum lengths.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(p)

            ' ShipSubCustomerId is an Integer bounded to -999 through 999 and is required, unlike
            ' the two integer properties that follow, which have no range or required flag.
            Dim ip As New IntegerValuePropertyInfo()
            With ip
                .Name = "ShipSubCustomerId"
                .ColumnName = "ship_sub_customer_id"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Ship Sub Customer Id"
                .Description = "Ship Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(ip)

            ip = New IntegerValuePropertyInfo()
            With ip
                .Name = "RelatedLineNumber"
                .ColumnName = "related_line_no"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Related Line Number"
                .Description = "Related Line Number"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(ip)

            ip = New IntegerValuePropertyInfo()
            With ip
                .Name = "LineLevel"
                .ColumnName = "line_level"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Line Level"
                .Description = "Line Level"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(ip)

            p = New StringValuePropertyInfo()
            With p
                .Name = "LineTypeCode"
                .ColumnName = "Line_Type_Code"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Line Type Code"
                .Description = "Line Type Code"
                .IsValueType = True
                .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(p)

            Dim cp As CodePropertyInfo
            ' Code properties are typed as AppCode and declared as CodeProperty rather than
            ' DataProperty. The CodeParameter entries say which code set applies: "Type" for line
            ' status here.
            cp = New CodePropertyInfo
            With cp
                .Name = "LineStatusCode"
                .ColumnName = "line_status_code"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Line Status Code"
                .Description = "Line Status Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "line_status_code"))
            End With
            Schema.Add(cp)

            cp = New CodePropertyInfo
            With cp
                .Name = "ProductTypeCode"
                .ColumnName = "product_type_code"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Product Type Code"
                .Description = "Product Type Code"
                .AccessModifier = AccessModifiers.Public
                ' Product type codes carry two parameters, a subsystem of "MTG" and a type of
                ' "PRODUCT_TYPE", while line status above carries only a type.
                .Parameters.Add(New CodeParameter("Subsystem", "MTG"))
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE"))
            End With
            Schema.Add(cp)

            Dim lst As ListPropertyInfo
            ' Each of the three child collections is declared with MinOccurs 0 and MaxOccurs 1 and
            ' a OneToOne relationship. Each item can therefore have no related object or exactly
            ' one.
            lst = New ListPropertyInfo
            With lst
                .Name = "CalmedorWebProductView"
                .Type = GetType(ICalmedorWebProductView)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = "Calmedor Web Product View"
                .Description = "Calmedor Web Product View"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICalmedorWebProductViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The relationship pairs this item's ProductId with the target's ProductId, the
                ' same join used by the MeetingProduct and Product collections that follow.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(lst)
            lst = New ListPropertyInfo
            With lst
                .Name = "MeetingProduct"
                .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingProduct)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = "Meeting Product"
                .Description = "Meeting Product"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(lst)
            lst = New ListPropertyInfo
            With lst
                .Name = "Product"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = "Product"
                .Description = "Product"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(lst)

            ' This property and the three after it are given no ColumnName, unlike every data
            ' property above.
            p = New StringValuePropertyInfo()
            With p
                .Name = "MeetingLocationName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Meeting Location"
                .Description = "Returns the meeting location"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(p)

            Dim bp As BooleanValuePropertyInfo
            bp = New BooleanValuePropertyInfo
            With bp
                .Name = "IsWebEnabled"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Is Web Enabled Meeting"
                .Description = "Retunrs true if the meeting is web enabled"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(bp)

            p = New StringValuePropertyInfo()
            With p
                .Name = "WebLongDescription"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Web Long Description"
                .Description = "Web Long Description"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(p)

            p = New StringValuePropertyInfo()
            With p
                .Name = "WebShortDescription"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Web Short Description"
                .Description = "Web Short Description"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(p)

            ' The schema is only registered here, after all properties have been added. An
            ' exception while building any property leaves nothing added for this list.
            Schemas.Add(Schema)
        End Sub
#End Region

#Region " Versioning "
        ''' <summary>
        ''' Shared lookup of the item type's property descriptors, usable without a list instance.
        ''' It prefers a public static PropertyDescriptors method on the mapped item type and falls
        ''' back to the standard TypeDescriptor result.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ObjectType As Type = App.GetAPITypeForInterface(GetType(ICalmedorWebCurrMeetingRegistrationsView))
            ' FlattenHierarchy lets an inherited public static PropertyDescriptors method count.
            ' If the type has overloads of that name, GetMethod raises AmbiguousMatchException.
            Dim method As System.Reflection.MethodInfo = ObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public)
            ' With no such method found, the descriptors come from ordinary component-model
            ' reflection over the item type.
            If method Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(ObjectType)
            ' The method is static, so Invoke gets Nothing as its target. Nothing as arguments
            ' means it must take no parameters, or Invoke raises TargetParameterCountException.
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function
#End Region

    End Class

End Namespace
