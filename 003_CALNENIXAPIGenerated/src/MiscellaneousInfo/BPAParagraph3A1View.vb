' Pairs a collection class and an item class over a database view. The list resolves its concrete
' list and item types from interfaces in InitializeClass. InitializeSchema then builds one schema
' that maps six property names to view columns, with lengths, ranges and capitalization rules, and
' it reads _ListInterface, so InitializeClass must run first. The item class reads each of those
' six values by the same name through Getter and has no setters. The list's PropertyDescriptors
' finds the item type's static PropertyDescriptors by reflection, so bindings on the list get the
' item's ordered columns.
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo

#Region "BO List"

    ''' <summary>
    ''' ListBindable and Bindable mark the collection for data binding. The item type it holds is
    ''' fixed at run time in InitializeClass, not by these attributes.
    ''' </summary>
    <Serializable(), _
  ListBindable(True), _
  Bindable(True), _
  Description("A collection of BPA Paragraph 3A 1 View objects")> _
    Public Class BPAParagraph3A1ViewList
        Inherits BusinessObjectCollection
        Implements IBPAParagraph3A1ViewList

#Region "Constructors"

    ''' <summary>
    ''' Creates a list with no organization scope or parent.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base. They are
    ''' neither checked nor upper-cased here, although the schema marks those columns as upper case.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

        '3. Attached to parent
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor the runtime calls when it rebuilds a serialized list; the base
    ''' reads the state back from info.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Class Initialization"

    ''' <summary>
    ''' Fills in a default name only when none was given, sets the namespace, and resolves the
    ''' concrete list and item types from their interfaces. InitializeSchema reads _ListInterface,
    ''' so this setup must happen before it.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      '1. Check to see if name is specified
      If Name.Length = 0 Then
        Name = "BPAParagraph3A1ViewList"
      End If
      '2. Set Type-Safe Business Object (factory-assigned) properties
      CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
            '3. Determine LIST Type of Collection
            _ListInterface = GetType(IBPAParagraph3A1ViewList)
      ' Mapping through App rather than naming the classes directly means the types actually used
      ' are whatever App returns for these interfaces.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      '4. Determine ITEM Type of Collection
      _ItemInterface = GetType(IBPAParagraph3A1View)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "BO Interface Implementation"

        ''' <summary>
        ''' Returns Nothing instead of throwing for an index outside 0 to Items.Count - 1. With
        ''' three items, indices 0, 1 and 2 return items, while -1 and 3 return Nothing. And
        ''' evaluates both tests, which does no harm here because neither has side effects.
        ''' </summary>
        Public Default Overloads ReadOnly Property Item(nIndex As Integer) As IBPAParagraph3A1View Implements IBPAParagraph3A1ViewList.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IBPAParagraph3A1View)
                End If

                Return Nothing
            End Get
        End Property

        '1. Add Overloads
        Public Overloads Function Add(Item As IBPAParagraph3A1View) As Integer Implements IBPAParagraph3A1ViewList.Add
            ' Returns Count - 1 after the base add, which is the new item's position if the base
            ' appends at the end. With two items already present, the result is 2.
            MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As IBPAParagraph3A1View Implements IBPAParagraph3A1ViewList.AddNew
            ' Shadows the base AddNew to return the typed interface. CType throws
            ' InvalidCastException if the created object does not implement IBPAParagraph3A1View.
            Return CType(MyBase.AddNew(), IBPAParagraph3A1View)
        End Function

        '3. CreateNew
    Public Function CreateNew() As IBPAParagraph3A1View Implements IBPAParagraph3A1ViewList.CreateNew
      Dim o As IBusinessObject
      ' Unlike AddNew, this creates the object through BaseCreateNew and then sets IsNewObjectFlag
      ' itself before casting to the item interface.
      o = BaseCreateNew()
      o.IsNewObjectFlag = True
      Return CType(o, IBPAParagraph3A1View)
    End Function

    Public Overloads Sub Remove(Item As IBPAParagraph3A1View) Implements IBPAParagraph3A1ViewList.Remove
      MyBase.Remove(Item)
    End Sub
#End Region

#Region "Schema"

    ''' <summary>
    ''' Builds the one schema this list carries: the table name, caption and object type for the
    ''' view, then one property info per item property. Each Name must equal the key the item class
    ''' passes to Getter, and each ColumnName names a column of BPA_PARAGRAPH_3A_1_VW.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      '1. Set additional Schema Information
      Dim schema As ISchema = New Schema
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "BPA Paragraph 3A 1 View"
      schema.TableName = "BPA_PARAGRAPH_3A_1_VW"
      ' The object is marked as a view, and the matching item properties have no setters.
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      '2. Create Custom Properties
      Dim p As IPropertyInfo
      'SecondaryDescription:StringValuePropertyInfo
      p = New StringValuePropertyInfo
      With CType(p, StringValuePropertyInfo)
        .Name = "SecondaryDescription"
        .ColumnName = "SECONDARY_DESC"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Secondary Description"
        .Description = "Secondary Description"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      schema.Add(p)
      'TotalQualified:DecimalValuePropertyInfo
      p = New DecimalValuePropertyInfo
      With CType(p, DecimalValuePropertyInfo)
        .Name = "TotalQualified"
        .ColumnName = "TOTAL_QUALIFIED"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Total Qualified"
        .Description = "Total Qualified"
        .IsValueType = True
        .IsRequired = True
        ' TotalQualified accepts -9999999999 to 9999999999, ten digits on either side of zero.
        .MinValue = -9999999999D
        .MaxValue = 9999999999D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      schema.Add(p)

      'Add Remaining Properties from schema
            p = New StringValuePropertyInfo
            ' The remaining four entries cover the organization, unit, publication and statement
            ' date columns. The two organization identifiers are limited to 8 characters and
            ' marked upper case, and the publication is limited to 24 characters.
            With CType(p, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.Add(p)
            p = New StringValuePropertyInfo
            With CType(p, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.Add(p)
            p = New StringValuePropertyInfo
            With CType(p, StringValuePropertyInfo)
                .Name = "Publication"
                .ColumnName = "PUBLICATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Publication"
                .Description = "Publication"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            schema.Add(p)
            p = New DateValuePropertyInfo
            With CType(p, DateValuePropertyInfo)
                .Name = "StatementDate"
                .ColumnName = "STATEMENT_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Statement Date"
                .Description = "Statement Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(p)

            ' Until this call the schema exists only in the local variable; the property infos
            ' above become part of the list only once it is added to Schemas.
            Schemas.Add(schema)
    End Sub

#End Region
        ''' <summary>
        ''' Supplies the list's binding descriptors from its item type, so list bindings show the
        ''' item's columns rather than the collection's own members.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim m_TypeOfBO As Type = App.GetAPITypeForInterface(GetType(IBPAParagraph3A1View))

            Const m_MethodName As String = "PropertyDescriptors"

            ' Combining FlattenHierarchy with Static also finds a public static
            ' PropertyDescriptors declared on a base class of the resolved type.
            Dim mi As MethodInfo = m_TypeOfBO.GetMethod(m_MethodName, BindingFlags.Public Or BindingFlags.FlattenHierarchy Or BindingFlags.Static)

            ' When the item type has no such method, falls back to every property TypeDescriptor
            ' reports for the type, without the Bindable filter or the custom order.
            If mi Is Nothing Then
                Return TypeDescriptor.GetProperties(m_TypeOfBO)
            End If

            ' The method is static, so the target and the argument list are both Nothing. For
            ' BPAParagraph3A1View this calls the PropertyDescriptors defined below.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

        End Function

        End Class

#End Region

#Region "BO Definition"

    ''' <summary>
    ''' Read-only item backed by the view. Each value is read by name through the base Getter.
    ''' </summary>
    <Serializable(), _
  Description("BPA Paragraph 3A 1 View")> _
    Public Class BPAParagraph3A1View
        Inherits BusinessObject
        Implements IBPAParagraph3A1View

#Region "Constructors"

    ''' <summary>
    ''' Creates a detached item with no container or row.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

        '2. Attached to Container
    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

        '3. Materialized Object
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

        '4. Dynamically assigned Schema
    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

        ''' <summary>
        ''' Reports the list class above as this item's container type, the reverse of the list's
        ''' _ItemType link.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(BPAParagraph3A1ViewList)
            End Get
        End Property

        ''' <summary>
        ''' All six properties below only get. Each key string must match a Name added in the list's
        ''' InitializeSchema, and the Decimal and Date getters give 0 or the default date if Getter
        ''' returns Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property SecondaryDescription As String Implements IBPAParagraph3A1View.SecondaryDescription
            Get
                Return CType(Getter("SecondaryDescription"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property TotalQualified As Decimal Implements IBPAParagraph3A1View.TotalQualified
            Get
                Return CType(Getter("TotalQualified"), Decimal)
            End Get
        End Property
        Public Overridable ReadOnly Property OrganizationId As String Implements IBPAParagraph3A1View.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property OrganizationUnitId As String Implements IBPAParagraph3A1View.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property Publication As String Implements IBPAParagraph3A1View.Publication
            Get
                Return CType(Getter("Publication"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property StatementDate As Date Implements IBPAParagraph3A1View.StatementDate
            Get
                Return CType(Getter("StatementDate"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Returns the bindable descriptors of the type App maps to IBPAParagraph3A1View, ordered
        ''' by the six names below. The list's PropertyDescriptors reaches this method by
        ''' reflection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim attrs(0) As Attribute
      attrs(0) = New BindableAttribute(True)
      ' An upper bound of 5 gives six slots, one for each item property.
      Dim propinfos(5) As String
      propinfos(0) = "SecondaryDescription"
      propinfos(1) = "TotalQualified"
      propinfos(2) = "OrganizationId"
      propinfos(3) = "OrganizationUnitId"
      propinfos(4) = "Publication"
      propinfos(5) = "StatementDate"

      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IBPAParagraph3A1View)), attrs).Sort(propinfos)

    End Function

    End Class

#End Region

End Namespace
