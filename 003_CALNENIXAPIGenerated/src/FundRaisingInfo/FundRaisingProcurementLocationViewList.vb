' Provides a bindable list of read-only procurement location view rows, together with the row
' class itself. InitializeClass names the list and resolves its list and item types through App.
' InitializeSchema then maps four properties to columns of the FND_PROCUREMENT_LOCATION_VW view,
' using the list interface that InitializeClass stored. Fill(id) resets the filter to a single id
' criterion before loading, and Item, Add, AddNew, CreateNew and Remove wrap base members with
' casts to the view interface. Each FundRaisingProcurementLocationView reads its values by name
' through Getter, so those names must match the schema's property names.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel
Imports CALNENIX.API.Attributes
Namespace FundRaisingInfo

    ''' <summary>
    ''' A collection of Fund Raising Procurement Location View objects
    ''' </summary>
    <ComponentModel.Description("A collection of Fund Raising Procurement Location View objects")> _
    <System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True)> _
    <Serializable()> _
    Public Class FundRaisingProcurementLocationViewList
        Inherits BusinessObjectCollection
        Implements IFundRaisingProcurementLocationViewList

        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Forwards the organization and organization unit ids unchanged to the base collection.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Creates a named list under a parent object; a non-empty Name here survives
        ''' InitializeClass, which only fills in a default when Name is empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Keeps a name given by the caller and supplies the class name only when none was set.
            If Name.Length = 0 Then
                Name = "FundRaisingProcurementLocationViewList"
            End If
            CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingProcurementLocationViewList)
            ' Resolves the concrete list and item types from their interfaces through App instead
            ' of naming these classes directly. InitializeSchema later reads _ListInterface, so
            ' these fields must be set first.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingProcurementLocationView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub


        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingProcurementLocationView
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with three items,
                ' indexes 0 to 2 return rows, while 3 or -1 return Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IFundRaisingProcurementLocationView)
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(FundRaisingProcurementLocationId As Long)
            ' The filter is reset before adding the id so that criteria from an earlier call are
            ' cleared first. The id goes in as text, so 42 becomes "42", and the parameterless
            ' Fill then loads using that filter.
            Filter.Reset()
            Filter.Add("FundRaisingProcurementLocationId", CStr(FundRaisingProcurementLocationId))
            Fill()
        End Sub



        ''' <summary>Add an existing IFundRaisingProcurementLocationView item to this list</summary>
        ''' <param name="Item">The IFundRaisingProcurementLocationView item to add to this list</param>
        ''' <returns>Integer -- the number of items in the list</returns>
        Public Overloads Function Add(ByVal Item As IFundRaisingProcurementLocationView) As Integer
            ' Returns Count - 1, the zero-based position of the last item: a list holding 2 items
            ' before the call returns 2. This matches the new item only if the base appends it at
            ' the end.
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        Overloads Function AddNew() As IFundRaisingProcurementLocationView
            ' Routes through the BindingList(Of IBusinessObject) AddNew path rather than
            ' BaseCreateNew, so this cast only succeeds because the base collection derives from
            ' that BindingList.
            Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IFundRaisingProcurementLocationView)
        End Function

        Public Overloads Function CreateNew() As IFundRaisingProcurementLocationView
            Dim objItem As IBusinessObject
            ' Marks the created object as new before returning it, so later processing can tell it
            ' apart from rows that were loaded.
            objItem = MyBase.BaseCreateNew()
            objItem.IsNewObjectFlag = True
            Return CType(objItem, IFundRaisingProcurementLocationView)
        End Function

        Overloads Sub Remove(ByVal Item As IFundRaisingProcurementLocationView)
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        Protected Overrides Sub InitializeSchema()
            Dim aSchema As ISchema = New Schema()
            ' Uses the full name of the list interface as the schema name, which is why
            ' _ListInterface must already be set by InitializeClass.
            aSchema.Name = _ListInterface.FullName
            aSchema.ItemCaption = "Fund Raising Procurement Location View"
            ' Maps to a database view rather than a table; the four properties below must match
            ' columns of FND_PROCUREMENT_LOCATION_VW.
            aSchema.TableName = "FND_PROCUREMENT_LOCATION_VW"
            aSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

#Region "Property Schema Configuration"

            Dim prop As LongValuePropertyInfo
            prop = New LongValuePropertyInfo()
            With prop
                .Name = "FundRaisingProcurementLocationId"
                .ColumnName = "FND_PROCUREMENT_LOCATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "FundRaising Procurement Location Id"
                .Description = "FundRaising Procurement Location Id"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 makes the location id the first key column, with the same 0 to
                ' 999999999999 range as the key on FundRaisingProcurementLocation.
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.[Public]
                .TypeRef = "BIGINT"
            End With
            aSchema.Add(prop)

            Dim stringProp As StringValuePropertyInfo
            stringProp = New StringValuePropertyInfo()
            With stringProp
                ' The limits used for the view's LocationName are those set on this schema object:
                ' MaxLength 255 and TypeRef LONG_DESCRIPTION.
                .Name = "LocationName"
                .ColumnName = "LOCATION_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Location"
                .Description = "Location Name"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.[Public]
                .TypeRef = "LONG_DESCRIPTION"
            End With
            aSchema.Add(stringProp)

            stringProp = New StringValuePropertyInfo()
            With stringProp
                .Name = "ContactName"
                .ColumnName = "CONTACT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Contact"
                .Description = "Contact Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.[Public]
                .TypeRef = "varchar"
                ' ContactName and SubgroupName are the only properties flagged for advanced search
                ' in this schema.
                .IsAvailableforAdvancedSearch = True
            End With
            aSchema.Add(stringProp)

            stringProp = New StringValuePropertyInfo()
            With stringProp
                .Name = "SubgroupName"
                .ColumnName = "SUBGROUP_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Subgroup"
                .Description = "Subgroup Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.[Public]
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            aSchema.Add(stringProp)

#End Region

            ' The schema only takes effect once it is added to Schemas; a property built above but
            ' never passed to aSchema.Add is left out of the mapping.
            Me.Schemas.Add(aSchema)
        End Sub
#Region " Shared PropertyDescriptors "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim obj As System.Reflection.MethodInfo
            Dim tp As System.Type = App.GetAPITypeForInterface(GetType(IFundRaisingProcurementLocationView))
            ' Looks up a public static PropertyDescriptors method on the item type, including
            ' inherited ones through FlattenHierarchy. If none exists, it falls back to plain
            ' TypeDescriptor properties, which are unfiltered and unsorted.
            obj = tp.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public)
            If obj Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(tp)
            ' Invokes the static method with no target and no arguments, which returns the item
            ' type's own ordered descriptor set.
            Return CType(obj.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

    End Class

    ''' <Summary>
    ''' Fund Raising Procurement Location View
    ''' </Summary>
    <ComponentModel.Description("Fund Raising Procurement Location View")>
    <Serializable()> _
    Public Class FundRaisingProcurementLocationView
        Inherits BusinessObject
        Implements IFundRaisingProcurementLocationView

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal [Row] As DataRow)
            MyBase.New(Container, [Row])
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' Names FundRaisingProcurementLocationViewList as the collection class for these
                ' rows.
                Return GetType(FundRaisingProcurementLocationViewList)
            End Get
        End Property


#Region "  Schema Property Accessors "
        ''' <summary>
        ''' Every property on the view row is get-only, and each name given to Getter must equal a
        ''' Name set in InitializeSchema.
        ''' </summary>
        <PropertySchemaAttribute("FundRaisingProcurementLocationId", GetType(Long), vbTypeName:="BIGINT", caption:="FundRaising Procurement Location Id", description:="FundRaising Procurement Location Id", propertyType:=PropertyTypeEnum.DataProperty, required:=False, isvaluetype:=False)> _
        <System.ComponentModel.DesignOnly(True)> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(True)> _
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
        Public Overridable ReadOnly Property FundRaisingProcurementLocationId As Long
            Get
                Return CType(Getter("FundRaisingProcurementLocationId"), Long)
            End Get
        End Property


        <PropertySchemaAttribute("LocationName", GetType(String), vbTypeName:="varchar", Caption:="Location", Description:="Location Name", PropertyType:=PropertyTypeEnum.DataProperty, MaxLength:=80, IsValueType:=False)> _
        <System.ComponentModel.DesignOnly(True)> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(True)> _
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
        Public Overridable ReadOnly Property LocationName As String
            Get
                Return CType(Getter("LocationName"), String)
            End Get
        End Property


        <PropertySchemaAttribute("ContactName", GetType(String), vbTypeName:="varchar", caption:="Contact", description:="Contact Name", propertyType:=PropertyTypeEnum.DataProperty, maxLength:=80, isvaluetype:=False)> _
        <System.ComponentModel.DesignOnly(True)> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(True)> _
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
        <Category("Business")> _
        Public Overridable ReadOnly Property ContactName As String
            Get
                Return CType(Getter("ContactName"), String)
            End Get
        End Property

        <PropertySchemaAttribute("SubgroupName", GetType(String), vbTypeName:="varchar", caption:="Subgroup", description:="Subgroup Name", propertyType:=PropertyTypeEnum.DataProperty, maxLength:=80, isvaluetype:=False)> _
        <System.ComponentModel.DesignOnly(True)> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(True)> _
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
        <Category("Business")> _
        Public Overridable ReadOnly Property SubgroupName As String
            Get
                Return CType(Getter("SubgroupName"), String)
            End Get
        End Property


#End Region

#Region " Shared PropertyDescriptors "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Lists all four view properties in display order: the id first, then the location,
            ' contact and subgroup names.
            Dim propertyNames() As String = {"FundRaisingProcurementLocationId", "LocationName", "ContactName", "SubgroupName"}
            Dim Attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
            Dim propColl As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingProcurementLocationView)), Attributes)
            Return propColl.Sort(propertyNames)
        End Function

#End Region

    End Class


End Namespace
