' Holds temporary FAR670 error rows from the table TMp_FAR670_Error as a typed, bindable
' collection built on BusinessObjectCollection. InitializeClass resolves the concrete list and
' item types for the ITmpFAR670Errors and ITmpFAR670Error interfaces through [Global].App.
' InitializeSchema maps each item property to its column, with its length, range, padding and
' capitalization rules. The Fill overload filters on the three key columns and then runs the base
' Fill. The other members wrap base list operations and cast results to ITmpFAR670Error.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MiscellaneousInfo


Namespace MiscellaneousInfo
''' <summary>
''' A collection of Tmp FAR670 Error objects
''' </summary>
<Serializable()> _
<Description("A collection of Tmp FAR670 Error objects"), _
     System.ComponentModel.ListBindable(True), _
     System.ComponentModel.Bindable(True)> _
Public Class TmpFAR670Errors
    Inherits BusinessObjectCollection
    Implements API.MiscellaneousInfo.ITmpFAR670Errors

#Region "Contructors"
    ''' <summary>
    ''' Each constructor only forwards its arguments to BusinessObjectCollection; this class adds no
    ''' state of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor, paired with the Serializable attribute, so the base can rebuild
    ''' the collection from SerializationInfo.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Overrides"
    ''' <summary>
    ''' Sets up the type mapping that the schema and the item methods rely on; InitializeSchema
    ''' reads _ListInterface, so this set-up has to be in place before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when the name is empty, so a name passed through the
        ' (Name, ParentObject) constructor is kept.
        If Name.Length = 0 Then Name = "TmpFAR670Errors"
        CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
        _ListInterface = GetType(API.MiscellaneousInfo.ITmpFAR670Errors)
        ' The concrete types are looked up from the interfaces at run time rather than fixed here,
        ' so whichever implementation [Global].App maps to each interface is the one used.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.MiscellaneousInfo.ITmpFAR670Error)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Typed indexer over the base list that hides the base Item with the ITmpFAR670Error type.
    ''' </summary>
    Default ReadOnly Property Item(ByVal nIndex As Integer) As API.MiscellaneousInfo.ITmpFAR670Error Implements ITmpFAR670Errors.Item
        Get
            ' An out-of-range index gives Nothing instead of an exception; with 3 items, indexes 0
            ' to 2 return items, while -1 and 3 both return Nothing.
            Return If((nIndex >= 0 And nIndex < Me.Items.Count), DirectCast(MyBase.Item(nIndex), API.MiscellaneousInfo.ITmpFAR670Error), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' The three arguments are exactly the schema's key columns (key positions 1 to 3), so a fill
    ''' normally narrows the rows to one order line within one reporting job.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ReportingJobId As String)
        ' Reset clears earlier conditions, so repeated calls replace the filter instead of adding
        ' to it.
        Filter.Reset()
        Filter.Add("OrderNumber", OrderNumber)
        ' The filter takes strings, so the decimal line number is passed in its string form; for
        ' example, 3D becomes "3".
        Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
        Filter.Add("ReportingJobId", ReportingJobId)
        ' The parameterless base Fill loads the rows using the filter built just above.
        Fill()
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' The returned index assumes the base Add appends at the end; with 2 items, the new item lands
    ''' at Count 3, so 2 is returned.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.MiscellaneousInfo.ITmpFAR670Error) As Integer Implements ITmpFAR670Errors.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As API.MiscellaneousInfo.ITmpFAR670Error Implements ITmpFAR670Errors.AddNew
        ' Casting to BindingList(Of IBusinessObject) calls BindingList's AddNew, which creates the
        ' item, adds it to the list and raises the list-change notifications that bound controls
        ' need.
        Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), API.MiscellaneousInfo.ITmpFAR670Error)
    End Function

    Public Overloads Function CreateNew() As API.MiscellaneousInfo.ITmpFAR670Error Implements ITmpFAR670Errors.CreateNew
        ' The item comes from BaseCreateNew and is flagged as new here; unlike AddNew, this path
        ' does not go through BindingList.AddNew.
        Dim Item As IBusinessObject = MyBase.BaseCreateNew()
        Item.IsNewObjectFlag = True
        Return DirectCast(Item, API.MiscellaneousInfo.ITmpFAR670Error)
    End Function

    Public Overloads Sub Remove(ByVal Item As API.MiscellaneousInfo.ITmpFAR670Error) Implements ITmpFAR670Errors.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the one schema for this collection; each property-info block links a property name to
    ''' a column and carries the rules that apply to its values.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema = New Core.Schema()

        ' The schema is named after the list interface's full name, which is set in
        ' InitializeClass.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Tmp FAR670 Error"
        Schema.TableName = "TMp_FAR670_Error"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim OrderNumber As New StringValuePropertyInfo
        With OrderNumber
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition gives the order within the composite key: OrderNumber is 1,
            ' OrderLineNumber is 2 and ReportingJobId is 3.
            .KeyPosition = 1
            .MaxLength = 10
            ' Order numbers are left-padded with "0" to the 10-character limit; unlike the invoice
            ' number, the padding prefix here is "1".
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORDER_NO"
        End With
        Schema.Add(OrderNumber)

        Dim OrderLineNumber As New DecimalValuePropertyInfo
        With OrderLineNumber
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Order Line Number"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' The line number is limited to -999 through 999, so any value with four or more whole
            ' digits is outside the range.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        Schema.Add(OrderLineNumber)

        Dim ProductId As New LongValuePropertyInfo
        With ProductId
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Product Id"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            ' The product ID range is at most twelve digits either way, well inside the range of
            ' Long.
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ProductId)

        Dim Subsys As New StringValuePropertyInfo
        With Subsys
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Subsystem"
            .Description = "This value property displays the subsystem."
            .IsValueType = True
            ' Subsystem is required but is not part of the key, and it is upper-cased under the
            ' capitalization rule.
            .IsRequired = True
            .MaxLength = 4
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUBSYSTEM_CODE"
            ' Subsystem is the only property here flagged for advanced search.
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(Subsys)

        Dim OrganizationId As New StringValuePropertyInfo
        With OrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Organization and org-unit IDs share the "ORG" type reference, an 8-character limit
            ' and upper-casing.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationId)

        Dim OrganizationUnitId As New StringValuePropertyInfo
        With OrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationUnitId)

        Dim InvNo As New StringValuePropertyInfo
        With InvNo
            .Name = "InvoiceNumber"
            .ColumnName = "INVOICE_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Invoice Number"
            .Description = "This value property displays the invoice number."
            .IsValueType = True
            .MaxLength = 10
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "INVOICE_NO"
        End With
        Schema.Add(InvNo)

        ' The invoice number and invoice date are not marked required, unlike the customer and
        ' organization fields.
        Dim InvDt As New DateValuePropertyInfo
        With InvDt
            .Name = "InvoiceDate"
            .ColumnName = "INVOICE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Invoice Date"
            .Description = "This value property displays the invoice date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        Schema.Add(InvDt)

        Dim BillMptCustId As New StringValuePropertyInfo
        With BillMptCustId
            .Name = "BillMasterCustomerId"
            .ColumnName = "BILL_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Bill Master Customer Id"
            .Description = "This value property displays the bill-to customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The length limit comes from the runtime parameters when the schema is built, so it
            ' follows the configured customer ID length instead of a fixed number.
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Upper
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(BillMptCustId)

        ' Each sub-customer ID is an Integer limited to -999 through 999 and stored apart from its
        ' master customer string.
        Dim BillSubCustId As New IntegerValuePropertyInfo
        With BillSubCustId
            .Name = "BillSubCustomerId"
            .ColumnName = "BILL_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Bill Sub Customer Id"
            .Description = "This value property displays the bill-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(BillSubCustId)

        Dim ShipMptCustId As New StringValuePropertyInfo
        With ShipMptCustId
            .Name = "ShipMasterCustomerId"
            .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Ship Master Customer Id"
            .Description = "This value property displays the ship-to customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The ship-to master customer uses the same configured length, padding and
            ' upper-casing rules as the bill-to master customer.
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Upper
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(ShipMptCustId)

        Dim ShipSubCustId As New IntegerValuePropertyInfo
        With ShipSubCustId
            .Name = "ShipSubCustomerId"
            .ColumnName = "SHIP_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Ship Sub Customer Id"
            .Description = "This value property displays the ship-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(ShipSubCustId)

        ' The error number is stored as a string of up to 4 characters even though its type
        ' reference is "int".
        Dim ErrorNumber As New StringValuePropertyInfo
        With ErrorNumber
            .Name = "ErrorNumber"
            .ColumnName = "ERROR_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Error Number"
            .Description = "This value property displays the error number."
            .IsValueType = True
            .MaxLength = 4
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "int"
        End With
        Schema.Add(ErrorNumber)

        ' The reporting job ID is stored in column TRS_JOB_ID, is the third key part and is one of
        ' the three Fill filter values.
        Dim ReportingJobId As New StringValuePropertyInfo
        With ReportingJobId
            .Name = "ReportingJobId"
            .ColumnName = "TRS_JOB_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Reporting Job Id"
            .Description = "This value property displays the reporting job ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .MaxLength = 4
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "int"
        End With
        Schema.Add(ReportingJobId)

        ' The schema only takes effect once it is added to Schemas; building it without this step
        ' would leave the collection with no column mapping.
        Schemas.Add(Schema)
    End Sub

#End Region

#Region "Property Descriptors"
    ''' <summary>
    ''' Returns the property descriptors of the resolved item type, preferring that type's own
    ''' public shared PropertyDescriptors method; FlattenHierarchy lets the lookup find a shared
    ''' method inherited from a base class.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim thistype As Type = [Global].App.GetAPITypeForInterface(GetType(ITmpFAR670Error))
        Dim pdcMethodInfo As Reflection.MethodInfo = thistype.GetMethod("PropertyDescriptors", _
                             System.Reflection.BindingFlags.FlattenHierarchy Or _
                             System.Reflection.BindingFlags.Public Or _
                             System.Reflection.BindingFlags.Static)
        If pdcMethodInfo Is Nothing Then
            ' When the item type has no such method, the descriptors come from the standard
            ' TypeDescriptor reflection.
            Return TypeDescriptor.GetProperties(thistype)
        Else
            ' The method is shared and takes no parameters, so it is invoked with Nothing as the
            ' target and Nothing as the arguments.
            Return DirectCast(pdcMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region
End Class
End Namespace
