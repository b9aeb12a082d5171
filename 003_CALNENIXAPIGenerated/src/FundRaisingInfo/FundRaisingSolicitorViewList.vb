' Holds a typed, bindable collection of fundraising solicitor view items and describes their
' read-only database view to the framework. InitializeClass sets the list name and namespace and
' resolves the concrete list and item types from their interfaces. InitializeSchema reads
' _ListInterface, so it relies on InitializeClass having run first. It then maps each property
' name to a column of FND_SOLICITOR_VW and registers the schema. Item, Add, AddNew, CreateNew and
' Remove wrap the base collection members with the item interface type. PropertyDescriptors hands
' off to the item type's own shared function when one exists.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
<Serializable()> _
<ComponentModel.Description("A collection of Fundraising Solicitor View objects")> _
<ComponentModel.Bindable(True)> _
<ComponentModel.ListBindable(True)> _
Public Class FundRaisingSolicitorViewList
	Inherits BusinessObjectCollection
	Implements IFundRaisingSolicitorViewList

#Region " Constructors "
	Public Sub New()
		MyBase.New()
		'Use this sub to initialize a New instance of this collection.
	End Sub

	''' <summary>
	''' Creates the list for a given organization and organization unit, which the base class keeps.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

    ''' <summary>
    ''' Creates the list under a name and a parent object; InitializeClass keeps any name that is
    ''' already set.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Initialize Class and Schemas "
	Protected Overrides Sub InitializeClass()
		' The default name is applied only when Name is empty, so a name supplied through a
		' constructor survives.
		If Me.Name.Length = 0 Then Me.Name = "FundRaisingSolicitorViewList"
		Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
		Me._ListInterface = GetType(IFundRaisingSolicitorViewList)
		' Resolves the concrete class registered for the list interface; the item type is resolved
		' the same way just below.
		Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(IFundRaisingSolicitorView)
		Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

	End Sub

    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema

        oSchema = New Schema()

        ' Keys the schema by the list interface's full name, which InitializeClass has already
        ' set.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Fundraising Solicitor View"
        oSchema.TableName = "FND_SOLICITOR_VW"

        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

        ' The numeric suffixes on these variables carry no order. Properties enter the schema in
        ' the order of the oSchema.Add calls below, starting with MasterCustomerId.
        Dim Code As New CodePropertyInfo
        Dim valueProperty3 As New StringValuePropertyInfo
        Dim valueProperty5 As New StringValuePropertyInfo
        Dim valueProperty4 As New StringValuePropertyInfo
        Dim valueProperty7 As New StringValuePropertyInfo
        Dim valueProperty6 As New StringValuePropertyInfo
        Dim valueProperty8 As New StringValuePropertyInfo
        Dim valueProperty11 As New StringValuePropertyInfo
        Dim valueProperty15 As New StringValuePropertyInfo
        Dim valueProperty16 As New StringValuePropertyInfo
        Dim valueProperty20 As New StringValuePropertyInfo
        Dim valueProperty22 As New DateValuePropertyInfo
        Dim valueProperty24 As New DateValuePropertyInfo
        With valueProperty3

            .Name = "MasterCustomerId"
            .ColumnName = "Master_Customer_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Solicitor ID"
            .Description = "This value property displays the solicitor customer ID."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"

        End With
        oSchema.Add(valueProperty3)

        With valueProperty6

            .Name = "SubCustomerId"
            .ColumnName = "Sub_Customer_ID"
            ' Typed as String with TypeRef varchar, while the household member view exposes its
            ' SubCustomerId as Integer.
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the solicitor subcustomer ID."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"

        End With
        oSchema.Add(valueProperty6)

        With valueProperty4

            .Name = "CustomerLabelName"
            .ColumnName = "Customer_Label_Name"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Solicitor"
            .Description = "This value property displays the customer label name."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"

        End With
        oSchema.Add(valueProperty4)
        With valueProperty5

            .Name = "SearchName"
            .ColumnName = "Search_Name"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Search Name"
            .Description = "This value property displays the search name."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"

        End With
        oSchema.Add(valueProperty5)

        With valueProperty7

            .Name = "City"
            .ColumnName = "City"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "City"
            .Description = "This value property displays the customer's city."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"
            ' Only City and State are marked for advanced search; the other value properties leave
            ' the flag unset.
            .IsAvailableforAdvancedSearch = True

        End With
        oSchema.Add(valueProperty7)
        With valueProperty8

            .Name = "State"
            .ColumnName = "State"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "State"
            .Description = "This value property displays the customer's state."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"
            .IsAvailableforAdvancedSearch = True

        End With
        oSchema.Add(valueProperty8)

        With valueProperty11

            .Name = "PostalCode"
            .ColumnName = "Postal_Code"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Postal Code"
            .Description = "This value property displays the customer's postal code."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"

        End With
        oSchema.Add(valueProperty11)
        With valueProperty16

            .Name = "Team"
            .ColumnName = "Team"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Team"
            .Description = "This value property displays the team."
            .IsValueType = True
            ' Team and TeamRoleCode are the only properties marked required, and Team is the only
            ' string with a length limit below 8000.
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PublicReadOnly
            ' Uses the TEAM_CODE type reference instead of varchar, together with the 24-character
            ' limit above.
            .TypeRef = "TEAM_CODE"

        End With
        oSchema.Add(valueProperty16)

        With valueProperty15

            .Name = "TeamDescription"
            .ColumnName = "Team_Description"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            ' TeamDescription and TeamRoleDescription both use the caption "Description", so only
            ' their Names tell them apart.
            .Caption = "Description"
            .Description = "This value property displays the team description."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"

        End With
        oSchema.Add(valueProperty15)

        With valueProperty20

            .Name = "TeamRoleDescription"
            .ColumnName = "Team_Role_Descr"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Description"
            .Description = "This value property displays the team role's description."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"

        End With
        oSchema.Add(valueProperty20)

        With valueProperty22

            .Name = "BeginDate"
            .ColumnName = "Begin_Date"
            ' The date properties set no MaxLength, unlike every string property here.
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Begin Date"
            .Description = "This value property displays the begin date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"

        End With
        oSchema.Add(valueProperty22)

        With valueProperty24

            .Name = "EndDate"
            .ColumnName = "End_Date"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "End Date"
            .Description = "This value property displays the end date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"

        End With
        oSchema.Add(valueProperty24)

        With Code

            .Name = "TeamRoleCode"
            .ColumnName = "Team_Role_Code"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            ' This is the one code property, typed as AppCode instead of a plain value type, and
            ' it maps to the Team_Role_Code column.
            .Type = GetType(AppCode)
            .Caption = "Team Role"
            .Description = "This code property displays the Team Role code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly

            .Parameters.Add(New CodeParameter("Type", "Team_Role_Code", False))

        End With
        oSchema.Add(Code)


        ' The schema takes effect only once it is added to Schemas; the properties configured
        ' above are not visible to the collection before this call.
        Schemas.Add(oSchema)

    End Sub

#End Region

#Region "Custom Sort Routines"

#End Region

#Region " Code to seralize and deseralize items "

#End Region

#Region "Finder Routines"

#End Region

#Region " Item "
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingSolicitorView
        Get

            ' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0 to
            ' 2 return an item, while 3 or -1 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), IFundRaisingSolicitorView)
            End If

            Return Nothing

        End Get
    End Property
#End Region

#Region " Add "
    Public Shadows Function Add(Item As IFundRaisingSolicitorView) As Integer Implements IFundRaisingSolicitorViewList.Add

        MyBase.Add(Item)

        ' Returns the new item's index by assuming the base appended it at the end. For example,
        ' adding to an empty list makes Count 1 and returns 0.
        Return (Count - 1)

    End Function
#End Region

#Region " AddNew "
    Public Shadows Function AddNew() As IFundRaisingSolicitorView Implements IFundRaisingSolicitorViewList.AddNew
        ' Delegates creation to the base AddNew and only narrows the result to the item interface.
        Return DirectCast(MyBase.AddNew, IFundRaisingSolicitorView)

    End Function

#End Region

#Region " CreateNew "
    Public Shadows Function CreateNew() As IFundRaisingSolicitorView Implements IFundRaisingSolicitorViewList.CreateNew
        Dim Item As IBusinessObject

        ' Builds the item through the base helper. Nothing in this method calls Add, unlike AddNew
        ' above.
        Item = MyBase.BaseCreateNew()

        ' Marks the object as new before returning it, so the framework can tell it apart from a
        ' row loaded from the database.
        Item.IsNewObjectFlag = True

        Return DirectCast(Item, IFundRaisingSolicitorView)

    End Function
#End Region

#Region " Remove "
    Public Shadows Sub Remove(Item As IFundRaisingSolicitorView) Implements IFundRaisingSolicitorViewList.Remove
        MyBase.Remove(Item)
    End Sub
#End Region

#Region "Property Descriptors"
    '*******************************************************************************
    '
    ' PropertyDescriptors shared function -
    ' 	Returns the descriptors for this Object
    '
    '*******************************************************************************
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        Dim APIType As System.Type
        Dim fi As System.Reflection.MethodInfo


        ' Works from the item type, not the list type, so the descriptors describe the columns of
        ' each solicitor view.
        APIType = App.GetAPITypeForInterface(GetType(IFundRaisingSolicitorView))

        ' Looks for a public shared PropertyDescriptors method, and FlattenHierarchy lets the
        ' search also find one declared on a base class.
        fi = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If fi Is Nothing Then
            ' When the item type defines no such method, TypeDescriptor returns all of its
            ' properties in the default order, with no Bindable filter.
            pdc = ComponentModel.TypeDescriptor.GetProperties(APIType)
        Else
            ' Invokes the shared method with no instance and no arguments and casts the result to
            ' a descriptor collection, in the same way the household member view supplies its
            ' ordered list.
            pdc = DirectCast(fi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

        Return pdc

    End Function

#End Region

End Class
End Namespace
