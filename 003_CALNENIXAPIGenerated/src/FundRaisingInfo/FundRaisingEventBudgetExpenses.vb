' Defines a bindable, serializable collection of fund raising event budget expense records that
' map to the FND_EVENT_BUDGET_EXPENSE table. InitializeClass sets the collection name and resolves
' the concrete list and item types from their interfaces through [Global].App. InitializeSchema
' then describes each column, the expense class code lookup, the vendor relationship and one
' amount property with no column, and registers that schema with the base collection. Callers load
' records with Fill, which narrows the filter to one budget detail id and expense id pair. They
' manage members through typed Add, AddNew, CreateNew, Remove and Item wrappers that cast to and
' from IBusinessObject, and the shared PropertyDescriptors function reads the item type's
' descriptors without an instance.
#Region " Imports "
Imports System
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared
#End Region
Namespace FundRaisingInfo
	''' <summary>
	''' A collection of Fund Raising Event Budget Expense objects
	''' </summary>
    <Serializable(), Description("A collection of Fund Raising Event Budget Expense objects"), Bindable(True), ListBindable(True)> _
    Public Class FundRaisingEventBudgetExpenses
        Inherits  BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpenses 

		#Region " Constructors "
		''' <summary>
		''' Standard constructor 
		''' </summary>
		Public Sub New()
			' Passes straight to the parameterless base constructor; this class sets no fields of
			' its own here.
			MyBase.New

        End Sub
		''' <summary>
		''' Standard constructor specifying the agency 
		''' </summary>
		Public Sub New(ByVal OrgId as String, ByVal OrgUnitId as String)
			' Forwards the organization and organization unit ids to the base constructor
			' unchanged.
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' Standard constructor specifying name and parent object 
		''' </summary>
		''' <remarks>The name is used for data, security and relationship mapping</remarks>
		Public Sub New(ByVal Name as String, ByVal ParentObject as IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		''' <summary>
		''' Deserializing constructor
		''' </summary>
		Public Sub New(ByVal info as System.Runtime.Serialization.SerializationInfo, ByVal context as StreamingContext)
			' Deserialization looks for this (SerializationInfo, StreamingContext) signature; the
			' stored data is handed to the base constructor unchanged.
			MyBase.New(info, context)
		End Sub
		#End Region

		#Region " Class Factory "
		Protected OverRides Sub InitializeClass()
			
			' A name that is already set is kept, and only an empty name gets the default, so a
			' name given for mapping through the name-and-parent constructor is not overwritten by
			' this default.
			If Me.Name.Length = 0 Then
				Me.Name = "FundRaisingEventBudgetExpenses"
			End If
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
			' The list interface must be assigned before the next line, which resolves the
			' concrete list type from it; the item interface and item type below follow the same
			' order.
			Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpenses)
			' GetAPITypeForInterface returns the API type the application supplies for the
			' interface, so the concrete list and item classes come from that lookup rather than
			' from this file.
			Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense)
			Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		Public Shadows ReadOnly Property Item(ByVal nIndex as Integer) as CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense
			Get 
			' Indices outside 0 to Count - 1 return Nothing instead of throwing: with three items,
			' indices -1 and 3 both give Nothing, while 0, 1 and 2 return the cast item. And
			' evaluates both comparisons, which has no side effect here.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense)
			Else
				Return Nothing
			End If
			End Get
		End Property
		#End Region
        #Region "Custome Query"
        ''' <summary>
        ''' fill loading object 
        ''' </summary>
        ''' <param name="FundRaisingEventBudgetDetailId">Detail Id</param>
        ''' <param name="FundRaisingEventBudgetExpenseId">Expense Id </param>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingEventBudgetDetailId As Long, ByVal FundRaisingEventBudgetExpenseId As Long)
            ' Reset comes first so that entries left in the filter by an earlier Fill or by the
            ' caller do not combine with the two key values added next.
            Me.Filter.Reset()
            ' Each id is turned into text with CStr, so a detail id of 42 is stored as "42"; the
            ' filter names match the schema's key properties at key positions 1 and 2.
            Me.Filter.Add("FundRaisingEventBudgetDetailId", CStr(FundRaisingEventBudgetDetailId))
            Me.Filter.Add("FundRaisingEventBudgetExpenseId", CStr(FundRaisingEventBudgetExpenseId))

            ' Calls the parameterless Fill overload, which loads using the filter prepared just
            ' above.
            Me.Fill()
        End Sub
        ''' <summary>
        ''' Add new object 
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpenses.Add
            ' The item is passed to the base as IBusinessObject; an object that does not implement
            ' that interface makes CType throw InvalidCastException before anything is added.
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' The returned index is computed as Count - 1 after the add, so adding to a collection
            ' that held two items returns 2.
            Return Me.Count - 1

        End Function
        ''' <summary>
        ''' Add new object to the collection
        ''' </summary>
        ''' <returns> new object</returns>
        Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense
            ' Shadows the base AddNew so callers receive the typed item interface without casting
            ' the result themselves.
            Return CType(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense)

        End Function
        ''' <summary>
        ''' Type-safe interface compliant version of base CreateNew
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense
            ' BaseCreateNew supplies the object, and this method itself then marks it as new by
            ' setting IsNewObjectFlag before casting and returning it.
            Dim bo As IBusinessObject = Me.BaseCreateNew()
            bo.IsNewObjectFlag = True
            Return CType(bo, CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense)
        End Function
        ''' <summary>
        ''' Remove object from collection 
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpenses.Remove
            ' Because this Shadows rather than overrides, a call made through a base-typed
            ' reference reaches the base Remove directly; this typed version only casts and
            ' delegates to that same base Remove.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub
        #End Region

		#Region " List and Item Schema "
		''' <summary>
		''' Initialize schema for collection and its items
		''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim pi As PropertyInfo
            ' A fresh Schema is built on every call and is registered only at the end, after all
            ' property definitions have been added to it.
            Dim schema As ISchema = New Schema
            With schema
                ' Reads _ListInterface, which InitializeClass assigns; if it were still Nothing,
                ' the FullName access would throw NullReferenceException.
                .Name = Me._ListInterface.FullName
                .ItemCaption = "Fund Raising Event Budget Expense"

                .TableName = "FND_EVENT_BUDGET_EXPENSE"
                ' Properties below pair a Name, used on the object, with a ColumnName in this
                ' table.
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table

                'FundRaisingEventBudgetdetailid
                pi = New LongValuePropertyInfo
                With CType(pi, LongValuePropertyInfo)
                    .Name = "FundRaisingEventBudgetDetailId"
                    .ColumnName = "FND_EVENT_BUDGET_DETAIL_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Event Budget Detail Id"
                    .Description = "Event Budget Detail Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' Detail id and expense id form a two-part key at positions 1 and 2, the same
                    ' pair that Fill filters on.
                    .KeyPosition = 1
                    .MinValue = 0
                    ' The allowed range is 0 to 999999999999 (twelve nines), declared on a BIGINT
                    ' column.
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "BIGINT"
                End With
                .Add(pi)

                'fund raising Event Budget expense
                pi = New LongValuePropertyInfo
                With CType(pi, LongValuePropertyInfo)
                    .Name = "FundRaisingEventBudgetExpenseId"
                    .ColumnName = "FND_EVENT_BUDGET_EXPENSE_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Event Budget Expense Id"
                    .Description = "Event Budget Expense Id"
                    .IsValueType = True
                    ' Only the expense id is flagged as auto-numbered with its number generated
                    ' upfront; the detail id above has neither flag and must be supplied by the
                    ' caller.
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    .KeyPosition = 2
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "BIGINT"
                End With
                .Add(pi)

                'Expense Date
                pi = New DateValuePropertyInfo
                With CType(pi, DateValuePropertyInfo)
                    .Name = "ExpenseDate"
                    .ColumnName = "EXPENSE_DATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Expense Date"
                    .Description = "Expense Date"
                    .IsValueType = True

                    ' The expense date is required but has no default value, unlike AddedOn
                    ' further down.
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(pi)

                'Amount, currency 
                pi = New DecimalValuePropertyInfo
                With CType(pi, DecimalValuePropertyInfo)
                    .Name = "Amount"
                    .ColumnName = "AMOUNT"

                    .Type = GetType(Decimal)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Amount"
                    .Description = "Amount"
                    .IsValueType = True
                    .IsRequired = True
                    ' Amounts may be negative; the bounds allow 13 integer digits and 2 decimals,
                    ' and the D suffix keeps both literals Decimal rather than Double.
                    .MinValue = -9999999999999.99D
                    .MaxValue = 9999999999999.99D
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "AMOUNT"
                End With
                .Add(pi)

                'Customer Id 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "VendorMasterCustomerId"
                    .ColumnName = "VENDOR_MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Vendor Master Customer Id"
                    .Description = "Vendor Master Customer Id"
                    .IsValueType = True

                    ' Maximum length is read from the runtime CustomerIDLength parameter when the
                    ' schema is built; together with upper-casing and left padding with "0", a
                    ' length of 8 declares that an id of 123 pads to 00000123.
                    .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                    .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = String.Empty
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                .Add(pi)


                'Sub Customer Id 
                pi = New IntegerValuePropertyInfo
                With CType(pi, IntegerValuePropertyInfo)
                    .Name = "VendorSubCustomerId"
                    .ColumnName = "VENDOR_SUB_CUSTOMER_ID"
                    .Type = GetType(Integer)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Vendor Sub Customer Id"
                    .Description = "Vendor Sub Customer Id"
                    .IsValueType = True

                    ' The sub customer id ranges from -999 to 999; neither vendor id is marked
                    ' required, which matches the vendor relationship below allowing zero vendors.
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(pi)

                ' Vendor Name
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "VendorName"
                    .ColumnName = "VENDOR_NAME"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Vendor Name"
                    .Description = "Vendor Name"
                    .IsValueType = True

                    ' Vendor name is kept as its own column, capped at 50 characters, separate
                    ' from the linked customer record.
                    .MaxLength = 50
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(pi)

                'exprense Reference 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "ExpenseReference"
                    .ColumnName = "EXPENSE_REFERENCE"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Expense Reference"
                    .Description = "Expense Reference"
                    .IsValueType = True

                    ' Reference and contract share the LONG_DESCRIPTION type with a 255-character
                    ' limit, while Comments below sets no MaxLength.
                    .MaxLength = 255
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "LONG_DESCRIPTION"
                End With
                .Add(pi)

                'exprense Contracte 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "ExpenseContract"
                    .ColumnName = "EXPENSE_CONTRACT"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Expense Contract"
                    .Description = "Expense Contract"
                    .IsValueType = True

                    .MaxLength = 255
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "LONG_DESCRIPTION"
                End With
                .Add(pi)

                'added by 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Added By"
                    .Description = "Added By"
                    .IsValueType = True
                    ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are not, so
                    ' a record that has never been changed may leave the change fields empty.
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(pi)

                'Added ON 
                pi = New DateValuePropertyInfo
                With CType(pi, DateValuePropertyInfo)
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Added On"
                    .Description = "Added On"
                    .IsValueType = True
                    .IsRequired = True
                    ' Today.Date is evaluated once, while this method runs, so the default is the
                    ' date on which the schema was built rather than the date each record is
                    ' created; a schema built one day and used the next keeps the earlier date.
                    .DefaultValue = System.DateTime.Today.Date
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(pi)

                'Modified by 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Changed By"
                    .Description = "Changed By"
                    .IsValueType = True

                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(pi)

                'modified  ON 
                pi = New DateValuePropertyInfo
                With CType(pi, DateValuePropertyInfo)
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Changed On"
                    .Description = "Changed On"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(pi)

                'Comments 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "Comments"
                    .ColumnName = "COMMENTS"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Comments"
                    .Description = "Comments"
                    .IsValueType = True

                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "LONG_DESCRIPTION"
                End With
                .Add(pi)

                'concurrencyId
                pi = New LongValuePropertyInfo
                With CType(pi, LongValuePropertyInfo)
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Concurrency Id"
                    .Description = "Concurrency Id"
                    .IsValueType = True
                    ' The concurrency id is required and its range is symmetric, -999999999999 to
                    ' 999999999999, unlike the key ids, which start at 0.
                    .IsRequired = True
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(pi)

                'Account 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "Account"
                    .ColumnName = "ACCOUNT"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Account"
                    .Description = "Account"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 32
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "ACCOUNT_NO"
                End With
                .Add(pi)

                'Organization Id 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Organization Id"
                    .Description = "Organization Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' Organization and unit ids are both required, limited to 8 characters and
                    ' upper-cased.
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                .Add(pi)

                'Organization Unit Id 
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Organization Unit Id"
                    .Description = "Organization Unit Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                .Add(pi)

                'copmany number
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "CompanyNumber"
                    .ColumnName = "COMPANY_NUMBER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Company"
                    .Description = "Company"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 5
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "COMPANY_NUMBER"
                End With
                .Add(pi)


                'Expense Class Code 
                pi = New CodePropertyInfo
                With CType(pi, CodePropertyInfo)
                    .Name = "ExpenseClassCode"
                    .ColumnName = "EXPENSE_CLASS_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Expense Class"
                    .Description = "Expense Class"
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    ' The set of valid codes for this property is narrowed by two parameters, Type
                    ' BUDGET_EXPENSE_CLASS and Subsystem FND.
                    .Parameters.Add(New CodeParameter("Type", "BUDGET_EXPENSE_CLASS", False))
                    .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                End With
                .Add(pi)

                'Vendor Customer
                Dim li As ListPropertyInfo = New ListPropertyInfo
                With li
                    .Name = "VendorCustomer"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = Enumerations.PropertyTypeEnum.List
                    .Caption = "Vendor"
                    .Description = "Vendor Customer"
                    ' Marked as not a value type because the property holds a related customer
                    ' object rather than a column value.
                    .IsValueType = False
                    With .Relationship
                        .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                        .MinOccurs = 0
                        .MaxOccurs = 1
                        .Add(New RelationshipPair("VendorMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Default))
                        .Add(New RelationshipPair("VendorSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Default))
                        .RelationshipType = Enumerations.RelationshipTypeEnum.ManyToOne
                    End With
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(li)

                '' Additional Properties in API only
                ''-------------------------------------------------------------------------------------------------

                'Total Amount , currency 
                pi = New DecimalValuePropertyInfo
                With CType(pi, DecimalValuePropertyInfo)
                    ' TotalExpenseAmount sets no ColumnName, range or IsRequired flag, unlike the
                    ' other Column-type properties in this schema.
                    .Name = "TotalExpenseAmount"
                    .Type = GetType(Decimal)
                    .PropertyType = Enumerations.PropertyTypeEnum.Column
                    .Caption = "Expense Amount"
                    .Description = "Expense Amount"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pi)

            End With


            ' Registers the completed schema only after every property, the relationship and the
            ' code lookup have been added to it.
            Schemas.Add(schema)
        End Sub

        ''' <summary>
        ''' Obtains the property descriptors from the type 
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Resolves the concrete item type through the same App lookup used in InitializeClass,
            ' so this shared function needs neither an instance nor a prior InitializeClass call.
            Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpense))

            ' look for static PropertyDescriptors method
            Dim m As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or _
            Reflection.BindingFlags.Public Or _
            Reflection.BindingFlags.FlattenHierarchy)
            ' A public static PropertyDescriptors method on the item type, including one inherited
            ' through FlattenHierarchy, takes precedence; when none exists, the descriptors come
            ' from TypeDescriptor over the item type.
            If m Is nothing then
                Return TypeDescriptor.GetProperties(itemType)
            Else
                ' The method is invoked with no target and no arguments, so only a static,
                ' parameterless method fits; its result is cast to PropertyDescriptorCollection,
                ' and a result of any other type makes CType throw InvalidCastException.
                Return CType(m.Invoke(nothing, nothing), PropertyDescriptorCollection)
            End If

        End Function
#End Region
    End Class
End Namespace
