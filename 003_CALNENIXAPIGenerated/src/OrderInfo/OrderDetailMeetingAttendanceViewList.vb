' Holds a bindable list of order-detail meeting attendance view rows and describes, in a schema,
' how each row maps to the columns of a database view. InitializeClass sets the list and item
' interfaces and resolves their concrete types through the application, and InitializeSchema then
' builds one property description per column plus two links to order and product data, reading the
' list interface's name that InitializeClass stored. Callers load rows with the keyed Fill, which
' rebuilds the shared Filter from eight values and then runs the parameterless Fill. The typed
' Item, Add, AddNew, CreateNew and Remove members cast to and from the item interface over the
' base collection. The shared PropertyDescriptors function describes the item type for data
' binding.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core


Namespace OrderInfo
<Serializable()> _
<Description("A collection of Order Detail Meeting Attendance View objects")> _
<ListBindable(true)> _
<Bindable(true)> _
Public Class OrderDetailMeetingAttendanceViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor that leaves all setup to the base collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds the list for a given organization and organization unit; the two values are handed to
    ''' the base unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the list as a named child of a parent business object, so the list can be reached
    ''' through that parent.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor that rebuilds the collection from serialized data during
    ''' deserialization; the class carries the Serializable attribute above.
    ''' </summary>
    Public Sub New ( ByVal info As SerializationInfo, _
            ByVal context As StreamingContext )
        MyBase.New ( info, context )
    End Sub

#End Region

#Region " Class Initialization "

    ''' <summary>
    ''' Sets the type information the rest of the class relies on. InitializeSchema reads
    ''' _ListInterface.FullName, so this method must have run before the schema is built, or that
    ''' read finds no interface and fails.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' A Name passed into a constructor is kept; only an empty name falls back to the class
        ' name.
        If Name.Length = 0 Then Name = "OrderDetailMeetingAttendanceViewList"
        Me.CALNENIXNamespace = NamespaceEnum.OrderInfo
        _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList)
        ' The concrete list and item types come from the application's interface-to-type lookup
        ' rather than being named here, so replacing the registered API type changes what this
        ' list creates.
        _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView)
        _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Public Methods "

#End Region

#Region " Properties "

    ''' <summary>
    ''' Typed indexer over the base items. Out-of-range positions give Nothing instead of an error:
    ''' with three items, indexes 0 to 2 return items, while -1 or 3 return Nothing.
    ''' </summary>
    ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView
        Get
            ' VB's And evaluates both comparisons every time; both are plain integer tests, so the
            ' result is the same as a short-circuit check.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Loads rows for one order line and attendee group. The eight filter names match the eight
    ''' properties given a KeyPosition in the schema, so a full key selects by the view's complete
    ''' key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ProductId As Long, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal Employerid As String)
        ' The filter is cleared first so that conditions from an earlier Fill do not combine with
        ' the new ones.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("OrderNumber", OrderNumber)
        ' Numeric keys enter the filter as strings. CStr formats a Decimal with the current
        ' culture, so a line number such as 1.5 may come out as "1,5" under some cultures; whole
        ' numbers like 3 give "3".
        Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
        Filter.Add("ProductId", CStr(ProductId))
        Filter.Add("ShipMasterCustomerId", ShipMasterCustomerId)
        Filter.Add("ShipSubCustomerId", CStr(ShipSubCustomerId))
        Filter.Add("Employerid", Employerid)
        ' Runs the parameterless Fill overload once the filter holds all eight conditions.
        Fill()
    End Sub

    ''' <summary>
    ''' Typed Add that returns the item's position, computed as Count minus one after the base add;
    ''' a list holding 4 items returns 4 once the fifth is added.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView) As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew that casts the new item to the view interface.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView Implements CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView)
    End Function

    ''' <summary>
    ''' Makes a new item through BaseCreateNew and marks it as new explicitly with IsNewObjectFlag
    ''' before casting it to the view interface.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView Implements CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList.CreateNew
        Dim objItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        objItem.IsNewObjectFlag = True
        Return CType(objItem, CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView)
    End Function

    ''' <summary>
    ''' Typed wrapper that passes the item to the base Remove.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView) Implements CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds the one schema for this list: the view name, then a property description per column,
    ''' then two relationships, and finally registers it in Schemas. The schema is named after the
    ''' list interface's full name.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim SchemaInfo As ISchema

        SchemaInfo = New Schema()
        SchemaInfo.Name = _ListInterface.FullName
        SchemaInfo.ItemCaption = "Order Detail Meeting Attendance View"

        ' Rows are read from a database view, which the DatabaseObjectType setting records.
        SchemaInfo.TableName = "ORDER_DETAIL_MTG_ATTENDANCE_VW"
        SchemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.View

        ' Organization ID is the first part of the key, at most 8 characters and stored in upper
        ' case.
        Dim piInfo_OrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_OrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "ORG"
        End With
        SchemaInfo.Add(piInfo_OrganizationId)

        ' Organization unit ID is key part 2, with the same length and case rules as the
        ' organization ID.
        Dim piInfo_OrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_OrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "ORG"
        End With
        SchemaInfo.Add(piInfo_OrganizationUnitId)

        ' Order number is key part 4 and at most 10 characters. The schema asks for left padding
        ' with '0' and a prefix of "1"; how these are applied belongs to the string property type.
        Dim piInfo_OrderNumber As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_OrderNumber
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .MaxLength = 10
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "ORDER_NO"
        End With
        SchemaInfo.Add(piInfo_OrderNumber)

        ' Order line number is key part 5, a Decimal limited to the range -999 to 999.
        Dim piInfo_OrderLineNumber As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
        With piInfo_OrderLineNumber
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Line Number"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "numeric"
        End With
        SchemaInfo.Add(piInfo_OrderLineNumber)

        ' Product ID is key part 3, although it is declared after key parts 4 and 5; KeyPosition,
        ' not declaration order, gives its place in the key. Its range is plus or minus
        ' 999,999,999,999.
        Dim piInfo_ProductId As LongValuePropertyInfo = New LongValuePropertyInfo()
        With piInfo_ProductId
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Product Id"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "NUMERIC_ID"
        End With
        SchemaInfo.Add(piInfo_ProductId)

        ' Product code and parent product are both required and share the PRODUCT_CODE type
        ' reference with a 24-character limit.
        Dim piInfo_ProductCode As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_ProductCode
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Product Code"
            .Description = "This value property displays the product code."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "PRODUCT_CODE"
        End With
        SchemaInfo.Add(piInfo_ProductCode)

        Dim piInfo_ParentProduct As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_ParentProduct
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Parent Product"
            .Description = "This value property displays the parent product."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "PRODUCT_CODE"
        End With
        SchemaInfo.Add(piInfo_ParentProduct)

        ' Ship-to customer ID is key part 6. Its maximum length comes from the application's
        ' runtime CustomerIDLength parameter, read each time the schema is built, and the value is
        ' upper-cased and left-padded with '0' and an empty prefix.
        Dim piInfo_ShipMasterCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_ShipMasterCustomerId
            .Name = "ShipMasterCustomerId"
            .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Ship Master Customer Id"
            .Description = "This value property displays the ship-to customer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 6
            .MaxLength = CInt(CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "CUSTOMER_ID"
        End With
        SchemaInfo.Add(piInfo_ShipMasterCustomerId)

        ' Ship-to subcustomer ID is key part 7, an Integer from -999 to 999.
        Dim piInfo_ShipSubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
        With piInfo_ShipSubCustomerId
            .Name = "ShipSubCustomerId"
            .ColumnName = "SHIP_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Ship Sub Customer Id"
            .Description = "This value property displays the ship-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 7
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "SUB_SEQUENCE"
        End With
        SchemaInfo.Add(piInfo_ShipSubCustomerId)

        ' Columns typed as varchar here get an 8000-character limit; the schema Name keeps its own
        ' casing even where it differs from the column name.
        Dim piInfo_Productshortname As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_Productshortname
            .Name = "Productshortname"
            .ColumnName = "ProductShortName"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Productshortname"
            .Description = "This value property displays the product short name."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_Productshortname)

        Dim piInfo_Parentshortname As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_Parentshortname
            .Name = "Parentshortname"
            .ColumnName = "ParentShortName"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Parentshortname"
            .Description = "This value property displays the parent short name."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_Parentshortname)

        Dim piInfo_FirstName As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_FirstName
            .Name = "FirstName"
            .ColumnName = "FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "First Name"
            .Description = "This value property displays the first name."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_FirstName)

        Dim piInfo_LastName As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_LastName
            .Name = "LastName"
            .ColumnName = "LAST_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Last Name"
            .Description = "This value property displays the last name."
            .IsValueType = True
            ' Last name is limited to 60 characters and uses proper-case capitalization, unlike
            ' the first name, which has only the generic varchar limit.
            .MaxLength = 60
            .Capitalization = CapitalizationRuleEnum.Propercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "LAST_NAME"
        End With
        SchemaInfo.Add(piInfo_LastName)

        Dim piInfo_LastFirstName As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_LastFirstName
            .Name = "LastFirstName"
            .ColumnName = "LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Last First Name"
            .Description = "This value property displays the last first name."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "FULL_NAME"
        End With
        SchemaInfo.Add(piInfo_LastFirstName)

        ' Attendance flag is a Boolean that starts as False when no value is supplied.
        Dim piInfo_AttendanceFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
        With piInfo_AttendanceFlag
            .Name = "AttendanceFlag"
            .ColumnName = "ATTENDANCE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Attendance Flag"
            .Description = "This value property allows for the setting of the Attendance flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        SchemaInfo.Add(piInfo_AttendanceFlag)

        Dim piInfo_Employer As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_Employer
            .Name = "Employer"
            .ColumnName = "Employer"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Employer"
            .Description = "This value property displays the employer."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_Employer)

        ' Order date maps to a datetime column and carries no range or default.
        Dim piInfo_Orderdate As DateValuePropertyInfo = New DateValuePropertyInfo()
        With piInfo_Orderdate
            .Name = "Orderdate"
            .ColumnName = "OrderDate"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Date"
            .Description = "This value property displays the order date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        SchemaInfo.Add(piInfo_Orderdate)

        ' Balance due is held as a String, not a number, so code reading it must parse the text
        ' itself.
        Dim piInfo_Balancedue As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_Balancedue
            .Name = "Balancedue"
            .ColumnName = "BalanceDue"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Balance Due"
            .Description = "This value property displays the balance due."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_Balancedue)

        ' The column name contains a slash, so it differs from the property name
        ' Ordernumber_lineno.
        Dim piInfo_Ordernumber_lineno As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_Ordernumber_lineno
            .Name = "Ordernumber_lineno"
            .ColumnName = "OrderNumber/LineNo"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Order Number/Line Number"
            .Description = "This value property displays the order number and line number."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_Ordernumber_lineno)

        Dim piInfo_Registrantid As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_Registrantid
            .Name = "Registrantid"
            .ColumnName = "RegistrantID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Registrant ID"
            .Description = "This value property displays the registrant ID."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_Registrantid)

        ' Employer ID is key part 8, the last part of the key, and Fill filters on it by this
        ' property name.
        Dim piInfo_Employerid As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_Employerid
            .Name = "Employerid"
            .ColumnName = "EmployerID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Employer ID"
            .Description = "This value property displays the employer ID."
            .IsValueType = True
            .KeyPosition = 8
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_Employerid)

        ' Transcript created flag is a Boolean that starts as False, the same as the attendance
        ' flag.
        Dim piInfo_TranscriptCreatedFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
        With piInfo_TranscriptCreatedFlag
            .Name = "TranscriptCreatedFlag"
            .ColumnName = "TRANSCRIPT_CREATED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Transcript Created Flag"
            .Description = "This value property allows for the setting of the Transcript Created flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        SchemaInfo.Add(piInfo_TranscriptCreatedFlag)

        Dim piInfo_ExamID As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_ExamID
            .Name = "ExamID"
            .ColumnName = "EXAM_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "ExamID"
            .Description = "This value property displays the Exam ID."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_ExamID)

        Dim piInfo_ProgramID As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_ProgramID
            .Name = "ProgramID"
            .ColumnName = "PROGRAM_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "ProgramID"
            .Description = "This value property displays the Program ID."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_ProgramID)

        ' Course code and exam code are upper-cased and set no MaxLength.
        Dim piInfo_CourseCode As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_CourseCode
            .Name = "CourseCode"
            .ColumnName = "COURSE_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "CourseCode"
            .Description = "This value property displays the Course Code."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "CODE_CODE"
        End With
        SchemaInfo.Add(piInfo_CourseCode)

        Dim piInfo_ExamCode As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_ExamCode
            .Name = "ExamCode"
            .ColumnName = "EXAM_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "ExamCode"
            .Description = "This value property displays the Exam Code."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "CODE_CODE"
        End With
        SchemaInfo.Add(piInfo_ExamCode)

        ' Program title, location name and test code set no MaxLength.
        Dim piInfo_ProgramTitle As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_ProgramTitle
            .Name = "ProgramTitle"
            .ColumnName = "PROGRAM_TITLE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "ProgramTitle"
            .Description = "This value property displays the Program Title."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_ProgramTitle)

        Dim piInfo_LocationName As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_LocationName
            .Name = "LocationName"
            .ColumnName = "LOCATION_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "LocationName"
            .Description = "This value property displays the Location Name."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_LocationName)

        ' The four date columns that follow map to datetime and set no defaults, and nothing here
        ' requires an end date to come after its start date.
        Dim piInfo_StartDate As DateValuePropertyInfo = New DateValuePropertyInfo()
        With piInfo_StartDate
            .Name = "StartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "StartDate"
            .Description = "This value property displays the Start Date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        SchemaInfo.Add(piInfo_StartDate)

        Dim piInfo_EndDate As DateValuePropertyInfo = New DateValuePropertyInfo()
        With piInfo_EndDate
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "EndDate"
            .Description = "This value property displays the End Date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        SchemaInfo.Add(piInfo_EndDate)

        Dim piInfo_TestCode As StringValuePropertyInfo = New StringValuePropertyInfo()
        With piInfo_TestCode
            .Name = "TestCode"
            .ColumnName = "TEST_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "TestCode"
            .Description = "This value property displays the Test Code."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "varchar"
        End With
        SchemaInfo.Add(piInfo_TestCode)

        Dim piInfo_MtgStartDate As DateValuePropertyInfo = New DateValuePropertyInfo()
        With piInfo_MtgStartDate
            .Name = "MtgStartDate"
            .ColumnName = "MTG_START_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Meeting Start Date"
            .Description = "This value property displays the MTG Start Date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        SchemaInfo.Add(piInfo_MtgStartDate)

        Dim piInfo_MtgEndDate As DateValuePropertyInfo = New DateValuePropertyInfo()
        With piInfo_MtgEndDate
            .Name = "MtgEndDate"
            .ColumnName = "MTG_END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Meeting End Date"
            .Description = "This value property displays the MTG End Date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        SchemaInfo.Add(piInfo_MtgEndDate)

        ' Code properties hold an AppCode value; the Type parameter names the code list used for
        ' lookup, here RATE_STRUCTURE.
        Dim piInfo_RateStructure As CodePropertyInfo = New CodePropertyInfo()
        With piInfo_RateStructure
            .Name = "RateStructure"
            .ColumnName = "RATE_STRUCTURE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Rate Structure"
            .Description = "This code property displays the Rate Structure."
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
        End With
        SchemaInfo.Add(piInfo_RateStructure)

        ' Rate code draws from the RATE code type.
        Dim piInfo_RateCode As CodePropertyInfo = New CodePropertyInfo()
        With piInfo_RateCode
            .Name = "RateCode"
            .ColumnName = "RATE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Rate Code"
            .Description = "This code property displays the Rate code."
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Type", "RATE", False))
        End With
        SchemaInfo.Add(piInfo_RateCode)

        ' Product type code is the only code property marked as required.
        Dim piInfo_ProductTypeCode As CodePropertyInfo = New CodePropertyInfo()
        With piInfo_ProductTypeCode
            .Name = "ProductTypeCode"
            .ColumnName = "PRODUCT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Product Type Code"
            .Description = "This code property displays the Product Type code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
        End With
        SchemaInfo.Add(piInfo_ProductTypeCode)

        ' Grade code narrows its lookup with two parameters, the TRN subsystem and the GRADE type.
        Dim piInfo_GradeCode As CodePropertyInfo = New CodePropertyInfo()
        With piInfo_GradeCode
            .Name = "GradeCode"
            .ColumnName = "GRADE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Grade Code"
            .Description = "This code property displays the Grade code"
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
            .Parameters.Add(New CodeParameter("Type", "GRADE", False))
        End With
        SchemaInfo.Add(piInfo_GradeCode)

        ' Links each row to at most one order detail (MinOccurs 0, MaxOccurs 1) by matching
        ' OrderNumber and OrderLineNumber to the same-named fields of the order details
        ' collection. The relationship is weak, and the OnAdd flag marks the pair values to copy
        ' across when a related item is added.
        Dim piInfo_OrderInfo As ListPropertyInfo = New ListPropertyInfo()
        With piInfo_OrderInfo
            .Name = "OrderInfo"
            .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "OrderInfo"
            .Description = "This list property displays information about the order."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.OnAdd))
            .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.OnAdd))
            .Relationship.RelationshipType = RelationshipTypeEnum.Weak
            .AccessModifier = AccessModifiers.Private
        End With
        SchemaInfo.Add(piInfo_OrderInfo)

        ' Links each row to at most one product by ProductId, with the same weak, zero-or-one
        ' rules as the order link.
        Dim piInfo_ProductInfo As ListPropertyInfo = New ListPropertyInfo()
        With piInfo_ProductInfo
            .Name = "ProductInfo"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "ProductInfo"
            .Description = "This list property displays information about the product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.OnAdd))
            .Relationship.RelationshipType = RelationshipTypeEnum.Weak
            .AccessModifier = AccessModifiers.Private
        End With
        SchemaInfo.Add(piInfo_ProductInfo)

        '  
        ' Add the schema to the collection. 
        ' 
        Schemas.Add(SchemaInfo)

    End Sub

#End Region

#Region " Class Definitions "

#End Region

#Region " persistence layer settings "

    ''' <summary>
    ''' Shared function that gives data binding the property list of the item type, not of this
    ''' list. It resolves the concrete item type, then looks for a public shared PropertyDescriptors
    ''' method on it or its base types. If one is found it is called with no target and no
    ''' arguments; otherwise the descriptors come from TypeDescriptor.GetProperties on that type.
    ''' Shadows hides the base class's function of the same name.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim APIType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView))
        ' GetMethod with only a name and binding flags throws AmbiguousMatchException when more
        ' than one method of that name matches.
        Dim mi As MethodInfo = APIType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            Return TypeDescriptor.GetProperties(APIType)
        Else
            ' The result of the call is cast to PropertyDescriptorCollection, so the found method
            ' has to return that type.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function

#End Region


End Class
End Namespace
