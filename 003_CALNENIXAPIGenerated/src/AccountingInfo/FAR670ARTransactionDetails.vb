' Defines a bindable, serializable collection of FAR670 AR transaction detail items on top of the
' framework's BusinessObjectCollection. InitializeClass resolves the list and item interfaces to
' concrete API types through [Global].App. InitializeSchema describes the backing table's columns,
' composite key, value ranges and code lookups as one Schema. The typed Add, AddNew, CreateNew,
' Remove and indexer wrap the base collection and cast its objects to IFAR670ARTransactionDetail.
' The Fill overload replaces the contents of the shared Filter with one entry per key column and
' then runs the base Fill, so each call's criteria stand on their own.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared
Imports CALNENIX.API.AccountingInfo

Namespace AccountingInfo
''' <summary>
''' The attributes make the collection serializable and list-bindable, and implementing
''' IFAR670ARTransactionDetails lets callers work with it purely through that interface.
''' </summary>
<Serializable()> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of FAR670 AR Transaction Detail objects")> _
<System.ComponentModel.ListBindable(True)> _
Public Class FAR670ARTransactionDetails
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements IFAR670ARTransactionDetails

#Region " Constructors and Destructors "

    ''' <summary>
    ''' Creates an unscoped collection and leaves all setup to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit, which are handed straight to
    ''' the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named collection owned by a parent business object. A non-empty Name given here
    ''' survives InitializeClass, which only fills in a default when the name is empty.
    ''' </summary>
    Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, required for a Serializable type so the runtime can rebuild the
    ''' collection. Restoring its state is left entirely to the base.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Initialization Methods "

    ''' <summary>
    ''' Order matters here: each interface field is assigned before it is passed to
    ''' GetAPITypeForInterface, and InitializeSchema later reads _ListInterface.FullName. Resolving
    ''' the concrete types through [Global].App means the classes behind the interfaces can change
    ''' without touching this code.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then Name = "FAR670ARTransactionDetails"
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.accountinginfo
        _ListInterface = GetType(IFAR670ARTransactionDetails)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IFAR670ARTransactionDetail)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Returns Nothing rather than throwing when the index is out of range. With three items,
    ''' Item(0) through Item(2) return items, while Item(3) and Item(-1) both return Nothing.
    ''' Callers must therefore test for Nothing instead of catching an exception.
    ''' </summary>
    Public Default ReadOnly Property Item(nIndex As Integer) As IFAR670ARTransactionDetail
        Get
            ' And evaluates both comparisons, unlike AndAlso, which is harmless here because
            ' neither side has a side effect.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), IFAR670ARTransactionDetail)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Public Interfaces "

    ''' <summary>
    ''' Loads rows by the full composite key. The seven parameters match, in the same order, the
    ''' seven properties that InitializeSchema gives KeyPosition 1 through 7. Numeric arguments are
    ''' turned into text with CStr because the filter takes string values. For example,
    ''' ARTransactionNumber 1001 is added as "1001".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ARTransactionNumber As Long, ByVal OrganizationId As String, ByVal Account As String, ByVal TransactionFunctionCode As String, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ReportingJobId As Long)
        ' Clears earlier criteria first, so a second Fill call does not combine its conditions
        ' with those of the previous call.
        Filter.Reset()
        Filter.Add("ARTransactionNumber", CStr(ARTransactionNumber))
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("Account", Account)
        Filter.Add("TransactionFunctionCode", TransactionFunctionCode)
        Filter.Add("OrderNumber", OrderNumber)
        Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
        Filter.Add("ReportingJobId", CStr(ReportingJobId))
        ' Runs the base parameterless Fill, which uses the filter just built.
        Fill()
    End Sub

    ''' <summary>
    ''' Returns the new item's position, taken as Count - 1 after the base add. For example, adding
    ''' to a collection of four items returns 4. This relies on the base appending the item at the
    ''' end.
    ''' </summary>
    Public Shadows Function Add(Item As IFAR670ARTransactionDetail) As Integer Implements IFAR670ARTransactionDetails.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    ''' <summary>
    ''' Lets the base create the item, then returns it typed to the item interface instead of the
    ''' base object type.
    ''' </summary>
    Public Shadows Function AddNew() As IFAR670ARTransactionDetail Implements IFAR670ARTransactionDetails.AddNew
        Return CType(MyBase.AddNew(), IFAR670ARTransactionDetail)
    End Function

    ''' <summary>
    ''' Marks the object as new before returning it, so the flag is already set when the caller
    ''' first sees the item.
    ''' </summary>
    Public Shadows Function CreateNew() As IFAR670ARTransactionDetail Implements IFAR670ARTransactionDetails.CreateNew
        Dim oBusinessObject As CALNENIX.API.Core.IBusinessObject
        oBusinessObject = BaseCreateNew()
        oBusinessObject.IsNewObjectFlag = True
        Return CType(oBusinessObject, IFAR670ARTransactionDetail)
    End Function

    ''' <summary>
    ''' Delegates to the base Remove. Shadows hides the untyped base member behind this typed
    ''' signature.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IFAR670ARTransactionDetail) Implements IFAR670ARTransactionDetails.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema Inialization and Descriptors "

    ''' <summary>
    ''' Builds one Schema named after the list interface's full name and mapped to a database table.
    ''' The seven properties with a KeyPosition make up the composite key in the order Fill expects.
    ''' All other columns are plain attributes, and none of them set a KeyPosition.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "FAR670 AR Transaction Detail"
        oSchema.TableName = "FAR670_FAR_TXN_DETAIL"
        oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' Long identifiers in this schema are limited to plus or minus 999999999999, which is
        ' twelve digits.
        Dim oARTransactionNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With oARTransactionNumber
            .Name = "ARTransactionNumber"
            .ColumnName = "FAR_TXN_NO"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Txn Number"
            .Description = "This value property displays the transaction number."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 makes this the first key column, which matches the first Fill
            ' parameter.
            .KeyPosition = 1
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = 1
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oARTransactionNumber)

        Dim oOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
        With oOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' Organization values are capped at 8 characters and forced to uppercase under the
            ' capitalization rule.
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = 1
            .TypeRef = "ORG"
        End With
        oSchema.Add(oOrganizationId)

        Dim oAccount As New CALNENIX.API.Core.StringValuePropertyInfo
        With oAccount
            .Name = "Account"
            .ColumnName = "ACCOUNT"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "GL Account"
            .Description = "This value property displays the GL account."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .MaxLength = 32
            .AccessModifier = 1
            .TypeRef = "ACCOUNT_NO"
        End With
        oSchema.Add(oAccount)

        Dim oTransactionFunctionCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oTransactionFunctionCode
            .Name = "TransactionFunctionCode"
            .ColumnName = "TXN_FUNCTION_CODE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Txn Function"
            .Description = "This value property displays the transaction function code."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            ' Unlike the other key strings, the function code allows up to 8000 characters and
            ' uses the generic varchar type reference.
            .MaxLength = 8000
            .AccessModifier = 1
            .TypeRef = "varchar"
        End With
        oSchema.Add(oTransactionFunctionCode)

        Dim oOrderNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With oOrderNumber
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5
            .MaxLength = 10
            ' The order number is padded on the left with the character '0' within its
            ' 10-character limit, and PaddingPrefix is set to "1". How the prefix combines with
            ' the padding is decided by the framework.
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = 1
            .TypeRef = "ORDER_NO"
        End With
        oSchema.Add(oOrderNumber)

        Dim oOrderLineNumber As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oOrderLineNumber
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 6
            ' Order line numbers are limited to the range -999 to 999, and being Decimal they can
            ' also hold fractional values.
            .MinValue = -999D
            .MaxValue = 999D
            .AccessModifier = 1
            .TypeRef = "numeric"
        End With
        oSchema.Add(oOrderLineNumber)

        Dim oReportingJobId As New CALNENIX.API.Core.LongValuePropertyInfo
        With oReportingJobId
            .Name = "ReportingJobId"
            .ColumnName = "TRS_JOB_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Job"
            .Description = "This value property displays the reporting job ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 7
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = 1
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oReportingJobId)

        ' CompanyNumber is required but has no KeyPosition, so it is not part of the key and is
        ' not a Fill criterion.
        Dim oCompanyNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCompanyNumber
            .Name = "CompanyNumber"
            .ColumnName = "COMPANY_NUMBER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Company"
            .Description = "This value property displays the company number."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 5
            .AccessModifier = 1
            .TypeRef = "COMPANY_NUMBER"
        End With
        oSchema.Add(oCompanyNumber)

        Dim oBaseAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oBaseAmount
            .Name = "BaseAmount"
            .ColumnName = "BASE_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Base Amount"
            .Description = "This value property displays the base amount."
            .IsValueType = True
            .IsRequired = True
            ' Base amounts allow thirteen integer digits and two decimals, up to plus or minus
            ' 9999999999999.99.
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = 1
            .TypeRef = "AMOUNT"
        End With
        oSchema.Add(oBaseAmount)

        Dim oIntercompanyGLTransactionNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With oIntercompanyGLTransactionNumber
            .Name = "IntercompanyGLTransactionNumber"
            .ColumnName = "INTERCOMPANY_GL_TXN_NO"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Intercompany GL Txn Number"
            .Description = "This value property displays the intercompany GL transaction number."
            .IsValueType = True
            ' The intercompany transaction number is required, but the matching exchange rate
            ' below is not.
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = 1
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oIntercompanyGLTransactionNumber)

        Dim oIntercompanyGLExchangeRate As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oIntercompanyGLExchangeRate
            .Name = "IntercompanyGLExchangeRate"
            .ColumnName = "INTERCOMPANY_GL_XRATE"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Intercompany GL Exchange Rate"
            .Description = "This value property displays the intercompany GL exchange rate."
            .IsValueType = True
            ' Exchange rates allow ten integer digits and two decimals and use the PRICE type
            ' reference, like amounts stored at that precision.
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = 1
            .TypeRef = "PRICE"
        End With
        oSchema.Add(oIntercompanyGLExchangeRate)

        Dim oConsolidatedGLTransactionNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With oConsolidatedGLTransactionNumber
            .Name = "ConsolidatedGLTransactionNumber"
            .ColumnName = "CONSOLIDATED_GL_TXN_NO"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Consolidated GL Txn Number"
            .Description = "This value property displays the consolidated GL transaction number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = 1
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oConsolidatedGLTransactionNumber)

        Dim oConsolidatedGLExchangeRate As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oConsolidatedGLExchangeRate
            .Name = "ConsolidatedGLExchangeRate"
            .ColumnName = "CONSOLIDATED_GL_XRATE"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Consolidated GL Exchange Rate"
            .Description = "This value property displays the consolidated GL exchange rate."
            .IsValueType = True
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = 1
            .TypeRef = "PRICE"
        End With
        oSchema.Add(oConsolidatedGLExchangeRate)

        ' The AddedBy and AddedOn audit fields are required, while ChangedBy and ChangedOn below
        ' are not. User names are capped at 20 characters and stored in uppercase.
        Dim oAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = 1
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oAddedBy)

        Dim oAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With oAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = 1
            .TypeRef = "datetime"
        End With
        oSchema.Add(oAddedOn)

        Dim oChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With oChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            ' Same length and uppercase rule as AddedBy, but this field is optional.
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = 1
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oChangedBy)

        Dim oChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            ' Unlike AddedOn, this date sets no IsRequired.
            .AccessModifier = 1
            .TypeRef = "datetime"
        End With
        oSchema.Add(oChangedOn)

        Dim oConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
        With oConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId is the only property here with an explicit default, so a new item
            ' starts at 0.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = 1
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oConcurrencyId)

        ' A code property typed as AppCode rather than a plain value. Its lookup is driven by a
        ' "Type" parameter naming the code set, here INTERCOMPANY_GL_CURRENCY, with the third
        ' CodeParameter argument set to False.
        Dim oIntercompanyGLCurrency As New CALNENIX.API.Core.CodePropertyInfo
        With oIntercompanyGLCurrency
            .Name = "IntercompanyGLCurrency"
            .ColumnName = "INTERCOMPANY_GL_CURRENCY"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Intercompany GL Currency"
            .Description = "This code property displays the Intercompany GL Currency codes."
            .AccessModifier = 1
            .Parameters.Add(New CodeParameter("Type", "INTERCOMPANY_GL_CURRENCY", False))
        End With
        oSchema.Add(oIntercompanyGLCurrency)

        ' Set up the same way as the intercompany currency, but drawing on the
        ' CONSOLIDATED_GL_CURRENCY code set.
        Dim oConsolidatedGLCurrency As New CALNENIX.API.Core.CodePropertyInfo
        With oConsolidatedGLCurrency
            .Name = "ConsolidatedGLCurrency"
            .ColumnName = "CONSOLIDATED_GL_CURRENCY"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Consolidated GL Currency"
            .Description = "This code property displays the Consolidated GL Currency codes."
            .AccessModifier = 1
            .Parameters.Add(New CodeParameter("Type", "CONSOLIDATED_GL_CURRENCY", False))
        End With
        oSchema.Add(oConsolidatedGLCurrency)

        ' The schema is registered only after every property has been added, so anything reading
        ' Schemas sees the complete definition.
        Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Shared, so binding code can get item property descriptors without any instance. It resolves
    ''' the concrete item type the same way InitializeClass does. It then looks for a public static
    ''' PropertyDescriptors method on that type, including inherited ones through FlattenHierarchy.
    ''' If the method exists it is invoked with no target and no arguments; otherwise the standard
    ''' TypeDescriptor properties of the type are returned.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oMethod As System.Reflection.MethodInfo
        Dim oItemType As System.Type = [Global].App.GetAPITypeForInterface(GetType(IFAR670ARTransactionDetail))
        oMethod = oItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If oMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oItemType)
        End If
        Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

End Class
End Namespace
