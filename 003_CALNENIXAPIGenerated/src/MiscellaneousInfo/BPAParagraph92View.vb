' Lists and reads rows of the database view BPA_PARAGRAPH_9_2_VW. The list class records its list
' and item interfaces and maps each to a concrete type through Global.App.GetAPITypeForInterface.
' It then builds a schema that ties nine property names to view columns, with lengths, ranges and
' required flags. Each item exposes every column through a ReadOnly property that passes the
' schema property name to the inherited Getter, so those names must match the schema entries
' exactly. Both classes offer a shared PropertyDescriptors function for data binding, and the
' list's version forwards to the item type's version by reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo

'''<Summary>
''' BPA Paragraph 9 2 View List
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Description("A collection of BPA Paragraph 9 2 View objects")>
<System.ComponentModel.Bindable(True)>
Public Class BPAParagraph92ViewList
	Inherits BusinessObjectCollection
	Implements IBPAParagraph92ViewList

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(Name As String, ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#Region " Code for Init"
	Protected Overrides Sub InitializeClass()
		' A name that is already set is kept, and only an empty name is replaced by the class
		' name.
		If Me.Name.Length = 0 Then
			Me.Name = "BPAParagraph92ViewList"
		End If
		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo
		' InitializeSchema builds the schema name from _ListInterface.FullName, so it relies on
		' this field being assigned here.
		_ListInterface = GetType(IBPAParagraph92ViewList)
		' The concrete list and item types are looked up from their interfaces instead of being
		' written as GetType of these classes, so whatever type the application maps to each
		' interface is the one used.
		_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IBPAParagraph92View)
		_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	Public ReadOnly Property Item(nIndex As Integer) As IBPAParagraph92View Implements IBPAParagraph92ViewList.Item
		Get
			' An out-of-range index returns Nothing instead of raising an error. For example, with
			' 3 items, index 3 or -1 both give Nothing, so callers must check the result.
			If ((nIndex >= 0) And (nIndex < Items.Count)) Then
				Return CType(MyBase.Item(nIndex), IBPAParagraph92View)
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public Function Add(Item As IBPAParagraph92View) As Integer Implements IBPAParagraph92ViewList.Add
		MyBase.Add(CType(Item, IBusinessObject))
		' The index is computed after the add as Count - 1. A list that held 2 items returns 2,
		' which is the new item's position when the base Add appends at the end.
		Return (MyBase.Count - 1)
	End Function
	Public Function AddNew() As IBPAParagraph92View Implements IBPAParagraph92ViewList.AddNew
		Return CType(MyBase.AddNew(), IBPAParagraph92View)
	End Function
	Public Function CreateNew() As IBPAParagraph92View Implements IBPAParagraph92ViewList.CreateNew
		' The object is flagged as new before it is returned, whereas AddNew passes on the base
		' AddNew result unchanged.
		Dim obj As IBusinessObject = MyBase.BaseCreateNew()
		obj.IsNewObjectFlag = True
		Return CType(obj, IBPAParagraph92View)
	End Function

	Public Sub Remove(Item As IBPAParagraph92View) Implements IBPAParagraph92ViewList.Remove
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub
#End Region

#Region " Schema "
	Protected Overrides Sub InitializeSchema()
		Dim schema As ISchema = New Schema
		schema.Name = _ListInterface.FullName
		schema.ItemCaption = "BPA Paragraph 9 2 View"
		schema.TableName = "BPA_PARAGRAPH_9_2_VW"
		' The schema targets a view rather than a table, and every property maps to one of its
		' columns by ColumnName.
		schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

        Dim propOrganizationId As New StringValuePropertyInfo
		With propOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization Id"
			.Description = "Organization Id"
			.IsValueType = True
			.IsRequired = True
			' Both organization keys allow at most 8 characters and carry an upper-case
			' capitalization rule.
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.UCase
			.AccessModifier = AccessModifiers.RWA
			.TypeRef = "ORG"
		End With
		schema.Add(propOrganizationId)

        Dim propOrganizationUnitId As New StringValuePropertyInfo
		With propOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization Unit Id"
			.Description = "Organization Unit Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.UCase
			.AccessModifier = AccessModifiers.RWA
			.TypeRef = "ORG"
		End With
		schema.Add(propOrganizationUnitId)

        Dim propPublication As New StringValuePropertyInfo
		With propPublication
			.Name = "Publication"
			.ColumnName = "PUBLICATION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Publication"
			.Description = "Publication"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.RWA
			' Publication is longer than the organization keys and has no capitalization rule, so
			' its case is left as given.
			.TypeRef = "PRODUCT_CODE"
		End With
		schema.Add(propPublication)

        Dim propStatementDate As New DateValuePropertyInfo
		With propStatementDate
			.Name = "StatementDate"
			.ColumnName = "STATEMENT_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Statement Date"
			.Description = "Statement Date"
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.RWA
			.TypeRef = "datetime"
		End With
		schema.Add(propStatementDate)

        Dim propAverageAnnualPrice As New DecimalValuePropertyInfo
		With propAverageAnnualPrice
			.Name = "AverageAnnualPrice"
			.ColumnName = "AVERAGE_ANNUAL_PRICE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Average Annual Price"
			.Description = "Average Annual Price"
			.IsValueType = True
			.IsRequired = True
			' The price range allows two decimal places, from -9999999999.99 to 9999999999.99,
			' while the count-like columns below have whole-number bounds.
			.MinValue = -9999999999.99D
			.MaxValue = 9999999999.99D
			.AccessModifier = AccessModifiers.RWA
			.TypeRef = "PRICE"
		End With
		schema.Add(propAverageAnnualPrice)

        Dim propQualifiedNonPaid As New DecimalValuePropertyInfo
		With propQualifiedNonPaid
			.Name = "QualifiedNonPaid"
			.ColumnName = "QUALIFIED_NON_PAID"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Qualified Non Paid"
			.Description = "Qualified Non Paid"
			.IsValueType = True
			.IsRequired = True
			' The three qualified and post-expire figures share the same ±9999999999 bounds with
			' no fractional part.
			.MinValue = -9999999999D
			.MaxValue = 9999999999D
			.AccessModifier = AccessModifiers.RWA
			.TypeRef = "numeric"
		End With
		schema.Add(propQualifiedNonPaid)

        Dim propQualifiedPaid As New DecimalValuePropertyInfo
		With propQualifiedPaid
			.Name = "QualifiedPaid"
			.ColumnName = "QUALIFIED_PAID"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Qualified Paid"
			.Description = "Qualified Paid"
			.IsValueType = True
			.IsRequired = True
			.MinValue = -9999999999D
			.MaxValue = 9999999999D
			.AccessModifier = AccessModifiers.RWA
			.TypeRef = "numeric"
		End With
		schema.Add(propQualifiedPaid)

        Dim propPostExpire As New DecimalValuePropertyInfo
		With propPostExpire
			.Name = "PostExpire"
			.ColumnName = "POST_EXPIRE"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Post Expire"
			.Description = "Post Expire"
			.IsValueType = True
			.IsRequired = True
			.MinValue = -9999999999D
			.MaxValue = 9999999999D
			.AccessModifier = AccessModifiers.RWA
			.TypeRef = "numeric"
		End With
		schema.Add(propPostExpire)

        Dim propCirculationClaimYear As New StringValuePropertyInfo
		With propCirculationClaimYear
			.Name = "CirculationClaimYear"
			.ColumnName = "CIRCULATION_CLAIM_YEAR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Circulation Claim Year"
			.Description = "Circulation Claim Year"
			.IsValueType = True
			.IsRequired = True
			' The claim year is typed as a string with an 8000-character limit, not as a number or
			' date.
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.RWA
			.TypeRef = "varchar"
		End With
		schema.Add(propCirculationClaimYear)
		' The schema is registered only after all nine property definitions have been added to it.
		Schemas.Add(schema)
	End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim APIType As Type = Global.App.GetAPITypeForInterface(GetType(IBPAParagraph92View))
        ' FlattenHierarchy also finds a public static PropertyDescriptors that the resolved item
        ' type inherits. When that type is BPAParagraph92View, its sorted collection is returned.
        Dim Method As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If (Method Is Nothing) Then
            ' If the resolved type has no such method, the fallback is the standard TypeDescriptor
            ' property set for that type, without this file's ordering.
            Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
        Else
            ' The method is static and takes no parameters, so both the target and the argument
            ' list are Nothing.
            Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

'''<Summary>
''' BPA Paragraph 9 2 View
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("BPA Paragraph 9 2 View")> _
Public Class BPAParagraph92View
	Inherits BusinessObject
	Implements IBPAParagraph92View

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	Public Sub New(Container As IBusinessObjectCollection, [Row] As DataRow)
		MyBase.New(Container, [Row])
	End Sub

	Public Sub New(Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#Region " Code Template"

	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' ContainerType links each item back to this file's list class.
			Return GetType(BPAParagraph92ViewList)
		End Get
	End Property

#Region " Business Methods "
    <System.ComponentModel.Description("Organization Id")>
	Public Overridable ReadOnly Property OrganizationId As String Implements IBPAParagraph92View.OrganizationId
		Get
			' Each getter passes the exact schema property name, so renaming either the schema
			' entry or this string alone breaks the lookup.
			Return Getter("OrganizationId")
		End Get
	End Property

    <System.ComponentModel.Description("Organization Unit Id")>
	Public Overridable ReadOnly Property OrganizationUnitId As String Implements IBPAParagraph92View.OrganizationUnitId
		Get
			Return Getter("OrganizationUnitId")
		End Get
	End Property

    <System.ComponentModel.Description("Publication")>
	Public Overridable ReadOnly Property Publication As String Implements IBPAParagraph92View.Publication
		Get
			Return Getter("Publication")
		End Get
	End Property

    <System.ComponentModel.Description("Statement Date")>
	Public Overridable ReadOnly Property StatementDate As Date Implements IBPAParagraph92View.StatementDate
		Get
			' The value from Getter is returned as Date here and as Decimal for the numeric
			' properties below, matching each schema entry's Type.
			Return Getter("StatementDate")
		End Get
	End Property

    <System.ComponentModel.Description("Average Annual Price")>
	Public Overridable ReadOnly Property AverageAnnualPrice As Decimal Implements IBPAParagraph92View.AverageAnnualPrice
		Get
			Return Getter("AverageAnnualPrice")
		End Get
	End Property

    <System.ComponentModel.Description("Qualified Non Paid")>
	Public Overridable ReadOnly Property QualifiedNonPaid As Decimal Implements IBPAParagraph92View.QualifiedNonPaid
		Get
			Return Getter("QualifiedNonPaid")
		End Get
	End Property

    <System.ComponentModel.Description("Qualified Paid")>
	Public Overridable ReadOnly Property QualifiedPaid As Decimal Implements IBPAParagraph92View.QualifiedPaid
		Get
			Return Getter("QualifiedPaid")
		End Get
	End Property

    <System.ComponentModel.Description("Post Expire")>
	Public Overridable ReadOnly Property PostExpire As Decimal Implements IBPAParagraph92View.PostExpire
		Get
			Return Getter("PostExpire")
		End Get
	End Property

    <System.ComponentModel.Description("Circulation Claim Year")>
	Public Overridable ReadOnly Property CirculationClaimYear As String Implements IBPAParagraph92View.CirculationClaimYear
		Get
			Return Getter("CirculationClaimYear")
		End Get
	End Property

#End Region

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A VB array declared with upper bound 0 holds exactly one element, which is the single
        ' attribute filter set below.
        Dim attribs(0) As Attribute
        ' These names follow the schema's property order and are used only to sort the
        ' descriptors.
        Dim props() As String = {
                                        "OrganizationId", _
										"OrganizationUnitId", _
										"Publication", _
										"StatementDate", _
										"AverageAnnualPrice", _
										"QualifiedNonPaid", _
										"QualifiedPaid", _
										"PostExpire", _
										"CirculationClaimYear"
                                    }
        attribs(0) = New System.ComponentModel.BindableAttribute(True)
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        ' Descriptors come from the type mapped to the item interface, with a Bindable(True)
        ' attribute passed as the filter.
        pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IBPAParagraph92View)), attribs)
        ' PropertyDescriptorCollection.Sort with a name array puts the listed names first, in
        ' array order, and sorts any remaining descriptors after them.
        Return pdc.Sort(props)
    End Function
#End Region

End Class

End Namespace
