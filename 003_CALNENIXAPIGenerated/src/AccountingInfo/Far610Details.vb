' Wraps a generic business-object collection so callers work with FAR610 detail rows through the
' IFar610Detail interface. InitializeClass records the list and item interfaces and asks
' Global.App for the concrete types behind them. InitializeSchema then describes the FAR610_DETAIL
' table, using the _ListInterface value set earlier as the schema name, so it needs
' InitializeClass to have run first. Fill narrows the base filter to the three key columns
' declared in that schema and loads through the base Fill. The typed Add, AddNew, CreateNew,
' Remove and Item members only cast between IFar610Detail and IBusinessObject around base calls.
#Region " Imports "

Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

#End Region

Namespace AccountingInfo

    ''' <summary>
    ''' Provides a strongly-typed collection of <see cref="Far610Detail"/> objects.
    ''' </summary>
    <Serializable(), System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Far610Detail objects.")> _
    Public Class Far610Details : Inherits BusinessObjectCollection : Implements IFar610Details

#Region " Constructors "

        ''' <summary>
        ''' Does no setup of its own; every field this class relies on is assigned later in
        ''' InitializeClass.
        ''' </summary>
        Public Sub New()

            ' This constructor enables data binding of empty collection through 
            ' passing org/org unit Ids in .aspx page.

            MyBase.New()

        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            ' This constructor enables data binding of empty collection through 
            ' passing org/org unit Ids in .aspx page.

            MyBase.New(OrgId, OrgUnitId)

        End Sub


        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            ' This constructor enables data binding of empty collection through 
            ' parent object.

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' The serialized state goes straight to the base constructor, because this class declares
        ''' no fields of its own to restore.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            ' This constructor is used for serialization

            MyBase.New(info, context)

        End Sub

#End Region

#Region " InitializeClass "

        Protected Overrides Sub InitializeClass()

            ' A Name that is already non-empty is kept as it is. Only an empty name gets the
            ' default, so the collection can still be identified when nothing else named it.
            If Name.Length = 0 Then
                Name = "Far610Details"       ' This name should match the name of the public property that returns the collection
            End If
            ' Groups the collection under the AccountingInfo namespace value from the shared
            ' enumeration.
            CALNENIXNamespace = NamespaceEnum.AccountingInfo
            _ListInterface = GetType(IFar610Details)  ' Make sure to update the Interface name
            ' Resolves the concrete list class from the interface through the application's type
            ' lookup, so _ListInterface must be assigned on the line above first.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFar610Detail)
            ' Resolves the concrete item class the same way, which needs _ItemInterface from the
            ' previous line.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Item Method "

        ''' <summary>
        ''' Shadows the base indexer so callers get IFar610Detail directly. An index outside the
        ''' list gives Nothing rather than an exception.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFar610Detail Implements IFar610Details.Item
            Get
                ' Both bounds are checked. With 3 items, indexes 0 to 2 return an item, while 3 or
                ' -1 fall through and return Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IFar610Detail)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region " Fill "

        ''' <summary>
        ''' Fills this collection with the items matching the given keys.
        ''' </summary>
        ''' <exclude/>
        Public Overridable Overloads Sub Fill(Far610MasterId As Long, OrderNumber As String, OrderLineNumber As Integer)
            ' Configure Filter to fill everything
            Filter.Reset()
            ' Far610MasterId 
            Filter.Add("Far610MasterId", CStr(Far610MasterId))
            ' OrderNumber
            Filter.Add("OrderNumber", OrderNumber)
            ' OrderLineNumber 
            Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            ' Runs the base load with the filter set above. Reset runs first, so criteria from an
            ' earlier call do not pile up. The numeric keys become text through CStr (for example
            ' 42 becomes "42"). OrderNumber is passed exactly as given, with no padding applied
            ' here. The three filter names match the Name values of the key properties declared in
            ' InitializeSchema.
            Fill()
        End Sub

#End Region

#Region " Add "

        ''' <summary>
        ''' Adds an <see cref="IFar610Detail"/> object to the 
        ''' <see cref="Far610Details"/> collection.
        ''' </summary>
        ''' <param name="Item">
        ''' The <see cref="Far610Detail"/> to be added to the 
        ''' <see cref="Far610Details"/> collection.
        ''' </param>
        ''' <returns> The iteration index of the added item </returns>
        Public Function Add(ByVal Item As IFar610Detail) As Integer Implements IFar610Details.Add
            ' The index returned is Count - 1 after the base Add, meaning the last position. For
            ' example, a collection that held 2 items returns 2.
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

#End Region

#Region " AddNew "

        ''' <summary>
        ''' Adds a new empty <see cref="IFar610Detail"/> object to the 
        ''' <see cref="Far610Details"/> collection.
        ''' </summary>
        ''' <returns> A reference to the <see cref="IFar610Detail"/> </returns>
        Public Shadows Function AddNew() As IFar610Detail Implements IFar610Details.AddNew
            ' Lets the base create and add the object, then narrows it to the item interface for
            ' the caller.
            Return CType(MyBase.AddNew, IFar610Detail)
        End Function

#End Region

#Region " CreateNew "

        ''' <summary>
        ''' Creates new empty <see cref="IFar610Detail"/> object.
        ''' </summary>
        ''' <returns> A reference to the <see cref="IFar610Detail"/> </returns>
        Public Function CreateNew() As IFar610Detail Implements IFar610Details.CreateNew
            ' Unlike AddNew, this method makes no Add call itself; it only builds the object
            ' through the base and marks it.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' Flags the object as new before handing it back, so code reading IsNewObjectFlag can
            ' tell it apart from loaded rows.
            obj.IsNewObjectFlag = True
            Return CType(obj, IFar610Detail)
        End Function

#End Region

#Region " Remove "

        ''' <summary>
        ''' Removes the <see cref="IFar610Detail"/> object from the 
        ''' <see cref="Far610Details"/> collection.
        ''' </summary>
        ''' <param name="Item">
        ''' The <see cref="Far610Detail"/> to be Removed from the 
        ''' <see cref="Far610Details"/> collection.
        ''' </param>
        Public Sub Remove(ByVal Item As IFar610Detail) Implements IFar610Details.Remove
            ' Casts to IBusinessObject so the base Remove receives the same type that Add stored.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " Create schema list for reference data "

        ''' <summary>
        ''' Builds a single schema for the FAR610_DETAIL table, named by the list interface's full
        ''' name. Three properties carry KeyPosition 1 to 3, matching Fill's three filter keys.
        ''' Every property is declared ReadOnly.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim objSchema As ISchema = New Schema()
            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "Far610 Detail"
            objSchema.TableName = "FAR610_DETAIL"
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' First key column. It accepts 0 through 999999999999, twelve nines, and is captioned
            ' "Sequence" even though the property is the master ID.
            Dim FAR610_MASTER_ID As New LongValuePropertyInfo With { _
                            .Name = "Far610MasterId", _
                            .ColumnName = "FAR610_MASTER_ID", _
                            .Type = GetType(Long), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Sequence", _
                            .Description = "This value property displays the FAR610 Master ID.", _
                            .IsValueType = True, _
                            .IsRequired = True, _
                            .KeyPosition = 1, _
                            .MinValue = 0, _
                            .MaxValue = 999999999999, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "NUMERIC_ID" _
                            }
            objSchema.Add(FAR610_MASTER_ID)

            ' Second key. It holds at most 10 characters and is declared for left padding with "0"
            ' and a padding prefix of "1". Fill's OrderNumber filter uses this Name.
            Dim ORDER_NO As New StringValuePropertyInfo With { _
                            .Name = "OrderNumber", _
                            .ColumnName = "ORDER_NO", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Order Number", _
                            .Description = "This value property displays the ordern number.", _
                            .IsValueType = True, _
                            .IsRequired = True, _
                            .KeyPosition = 2, _
                            .MaxLength = 10, _
                            .PaddingDirection = StringPaddingDirectionEnum.Left, _
                            .PaddingCharacter = "0"c, _
                            .PaddingPrefix = "1", _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "ORDER_NO" _
                            }
            objSchema.Add(ORDER_NO)

            ' Third key. The declared range is -999 to 999, so the Integer that Fill receives is
            ' narrower here than its type allows.
            Dim ORDER_LINE_NO As New IntegerValuePropertyInfo With { _
                            .Name = "OrderLineNumber", _
                            .ColumnName = "ORDER_LINE_NO", _
                            .Type = GetType(Integer), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Line", _
                            .Description = "This value property displays the order line number.", _
                            .IsValueType = True, _
                            .IsRequired = True, _
                            .KeyPosition = 3, _
                            .MinValue = -999, _
                            .MaxValue = 999, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "numeric" _
                            }
            objSchema.Add(ORDER_LINE_NO)

            ' The maximum length is read from the application's runtime parameters each time the
            ' schema is built, not fixed in this file. Values are uppercased and left-padded with
            ' "0" with an empty prefix.
            Dim SHIP_MASTER_CUSTOMER_ID As New StringValuePropertyInfo With { _
                            .Name = "ShipMasterCustomerId", _
                            .ColumnName = "SHIP_MASTER_CUSTOMER_ID", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Ship-To ID", _
                            .Description = "This value property displays the ship-to customer ID.", _
                            .IsValueType = True, _
                            .IsRequired = True, _
                            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength, _
                            .Capitalization = CapitalizationRuleEnum.Upper, _
                            .PaddingDirection = StringPaddingDirectionEnum.Left, _
                            .PaddingCharacter = "0"c, _
                            .PaddingPrefix = "", _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "CUSTOMER_ID" _
                            }
            objSchema.Add(SHIP_MASTER_CUSTOMER_ID)

            ' Required sub-ID, limited to 0 through 999 and typed as SUB_SEQUENCE.
            Dim SHIP_SUB_CUSTOMER_ID As New IntegerValuePropertyInfo With { _
                            .Name = "ShipSubCustomerId", _
                            .ColumnName = "SHIP_SUB_CUSTOMER_ID", _
                            .Type = GetType(Integer), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Sub ID", _
                            .Description = "This value property displays the ship-to subcustomer ID.", _
                            .IsValueType = True, _
                            .IsRequired = True, _
                            .MinValue = 0, _
                            .MaxValue = 999, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "SUB_SEQUENCE" _
                            }
            objSchema.Add(SHIP_SUB_CUSTOMER_ID)

            ' Same 10-character, zero-padded shape as the order number, but with an empty prefix,
            ' and it is not marked required.
            Dim INVOICE_NO As New StringValuePropertyInfo With { _
                            .Name = "InvoiceNumber", _
                            .ColumnName = "INVOICE_NO", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Invoice Number", _
                            .Description = "This value property displays the invoice number.", _
                            .IsValueType = True, _
                            .MaxLength = 10, _
                            .PaddingDirection = StringPaddingDirectionEnum.Left, _
                            .PaddingCharacter = "0"c, _
                            .PaddingPrefix = "", _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "INVOICE_NO" _
                            }
            objSchema.Add(INVOICE_NO)

            ' Optional date column; IsRequired is not set, unlike the key and customer columns.
            Dim INVOICE_DATE As New DateValuePropertyInfo With { _
                            .Name = "InvoiceDate", _
                            .ColumnName = "INVOICE_DATE", _
                            .Type = GetType(DateTime), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Invoice Date", _
                            .Description = "This value property displays the invoice date.", _
                            .IsValueType = True, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "datetime" _
                            }
            objSchema.Add(INVOICE_DATE)

            ' Declared exactly like InvoiceDate apart from its name, column and caption.
            Dim DUE_DATE As New DateValuePropertyInfo With { _
                            .Name = "DueDate", _
                            .ColumnName = "DUE_DATE", _
                            .Type = GetType(DateTime), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Due Date", _
                            .Description = "This value property displays the due date.", _
                            .IsValueType = True, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "datetime" _
                            }
            objSchema.Add(DUE_DATE)

            ' Uses the same 0 to 999999999999 range and NUMERIC_ID type as the master ID, but is
            ' optional and not a key.
            Dim PRODUCT_ID As New LongValuePropertyInfo With { _
                            .Name = "ProductId", _
                            .ColumnName = "PRODUCT_ID", _
                            .Type = GetType(Long), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Product ID", _
                            .Description = "This value property displays the product ID.", _
                            .IsValueType = True, _
                            .MinValue = 0, _
                            .MaxValue = 999999999999, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "NUMERIC_ID" _
                            }
            objSchema.Add(PRODUCT_ID)

            ' Shares the PRODUCT_CODE type and 24-character limit with ProductCode below.
            Dim PARENT_PRODUCT As New StringValuePropertyInfo With { _
                            .Name = "ParentProduct", _
                            .ColumnName = "PARENT_PRODUCT", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Parent Product", _
                            .Description = "This value property displays the parent product.", _
                            .IsValueType = True, _
                            .MaxLength = 24, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "PRODUCT_CODE" _
                            }
            objSchema.Add(PARENT_PRODUCT)

            ' Same declaration as ParentProduct apart from name, column and caption.
            Dim PRODUCT_CODE As New StringValuePropertyInfo With { _
                            .Name = "ProductCode", _
                            .ColumnName = "PRODUCT_CODE", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Product Code", _
                            .Description = "This value property displays the product's code.", _
                            .IsValueType = True, _
                            .MaxLength = 24, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "PRODUCT_CODE" _
                            }
            objSchema.Add(PRODUCT_CODE)

            ' Limited to 4 characters and uppercased.
            Dim SUBSYSTEM As New StringValuePropertyInfo With { _
                            .Name = "Subsystem", _
                            .ColumnName = "SUBSYSTEM", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Subsystem", _
                            .Description = "This value property displays the subsystem.", _
                            .IsValueType = True, _
                            .MaxLength = 4, _
                            .Capitalization = CapitalizationRuleEnum.Upper, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "SUBSYSTEM_CODE" _
                            }
            objSchema.Add(SUBSYSTEM)

            ' Required text of up to 100 characters, typed as COMMENTS_SHORT.
            Dim DESCRIPTION As New StringValuePropertyInfo With { _
                            .Name = "Description", _
                            .ColumnName = "DESCRIPTION", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Description", _
                            .Description = "This value property displays the description.", _
                            .IsValueType = True, _
                            .IsRequired = True, _
                            .MaxLength = 100, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "COMMENTS_SHORT" _
                            }
            objSchema.Add(DESCRIPTION)

            ' Optional free text of up to 20 characters, typed as plain varchar.
            Dim PO_NUMBER As New StringValuePropertyInfo With { _
                            .Name = "PONumber", _
                            .ColumnName = "PO_NUMBER", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "PO Number", _
                            .Description = "This value property displays the PO number.", _
                            .IsValueType = True, _
                            .MaxLength = 20, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "varchar" _
                            }
            objSchema.Add(PO_NUMBER)

            ' The range is ±9999999999999.99, which allows 13 digits before the decimal point and
            ' 2 after. It is required and captioned "Amount Due".
            Dim BASE_BALANCE_AMOUNT As New DecimalValuePropertyInfo With { _
                            .Name = "BaseBalanceAmount", _
                            .ColumnName = "BASE_BALANCE_AMOUNT", _
                            .Type = GetType(Decimal), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Amount Due", _
                            .Description = "This value property displays the base balance amount.", _
                            .IsValueType = True, _
                            .IsRequired = True, _
                            .MinValue = -9999999999999.99D, _
                            .MaxValue = 9999999999999.99D, _
                            .AccessModifier = AccessModifiers.ReadOnly, _
                            .TypeRef = "AMOUNT" _
                            }
            ' The schema is registered in Schemas only after this last property is added, so a new
            ' column must be added before that registration line.
            objSchema.Add(BASE_BALANCE_AMOUNT)

            ' Add the reference data to the collection
            Schemas.Add(objSchema)

        End Sub

#End Region

#Region " PropertyDescriptors "

        ''' <summary>
        ''' Creates the property descriptors collection to support Object Browser and Data Grid Control.
        ''' </summary>
        ''' <returns></returns>
        ''' <exclude />
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared, so it works without an instance. It resolves the concrete item class the
            ' same way InitializeClass does and asks that class for its descriptors.
            Dim oPDCType As Type = Global.App.GetAPITypeForInterface(GetType(IFar610Detail))
            ' FlattenHierarchy with Public and Static also finds a public static
            ' PropertyDescriptors method declared on a base class of the item type.
            Dim oMethod As System.Reflection.MethodInfo = oPDCType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
            If oMethod Is Nothing Then
                ' When no such method exists, the descriptors come from TypeDescriptor over the
                ' item type's public properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oPDCType)
            Else
                ' The method is invoked as static with no arguments; a found method that took
                ' parameters would fail at this call.
                Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
