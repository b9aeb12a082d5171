#If DESKTOP = 1 Then

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' A collection of Customer Segments View objects
''' </summary>
<Serializable>
<System.ComponentModel.Description("A collection of Customer Segments View objects")>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Bindable(True)>
Public Class CustomerSegmentsViewList
    Inherits BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerSegmentsViewList

#Region " Constructors "
    ''' <summary>
    ''' Initializes a new instance of this collection class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Initializes a new instance of this collection class.
    ''' </summary>
    ''' <param name="OrgId">The organization id</param>
    ''' <param name="OrgUnitId">The organization unit id</param>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of this collection class.
    ''' </summary>
    ''' <param name="Name">The Name property</param>
    ''' <param name="ParentObject">A reference to a parent object</param>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' This constructor is required for deserialization of the Serializable list.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Class Methods "

    Protected Overrides Sub InitializeClass()
        ' A name passed to the Name/ParentObject constructor is kept. Only an empty name falls
        ' back to the class name.
        If Me.Name.Length = 0 Then
            Me.Name = "CustomerSegmentsViewList"
        End If

        CALNENIXNamespace = NamespaceEnum.CustomerInfo
        ' The list and item types are looked up from their interfaces, so the application can swap
        ' in other implementations without changing this class.
        _ListInterface = GetType(API.CustomerInfo.ICustomerSegmentsViewList)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.CustomerInfo.ICustomerSegmentsView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Properties and Methods "

    ''' <summary>
    ''' Indexer for specific item.
    ''' </summary>
    ''' <param name="nIndex">The item index number</param>
    ''' <value>A reference to the indicated item</value>
    ''' <remarks>This property allows an intuitive method of enumerating
    ''' the value items of a collection.</remarks>
    Default ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerSegmentsView
        Get
            ' An index that is negative or past the end returns Nothing instead of throwing, so
            ' callers must check for Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), API.CustomerInfo.ICustomerSegmentsView)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Add new Customer Segments View to the collection.
    ''' </summary>
    ''' <param name="Item">A reference to the object being added.</param>
    ''' <returns>The add method returns the integer position of the newly added
    ''' object within the collection.  Since collection position is zero based,
    ''' the value of count minus one returned by .Count property can be used.</returns>
    ''' <remarks>The add method provides a way to add a new object to a
    ''' collection.  Since we are required to implement only strongly typed
    ''' methods in the API, we must specify the return type of this method to be
    ''' the strongly typed interface of the object being contained.  This method
    ''' takes the interface prototype of the object as input.</remarks>
    Public Function Add(Item As API.CustomerInfo.ICustomerSegmentsView) As Integer Implements API.CustomerInfo.ICustomerSegmentsViewList.Add

        ' Count - 1 is the added item's position only while the base Add appends at the end of the
        ' list.
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Creates a new Customer Segments View and adds it to the collection.
    ''' </summary>
    ''' <returns>Newly created Customer Segments View item</returns>
    Public Shadows Function AddNew() As API.CustomerInfo.ICustomerSegmentsView Implements API.CustomerInfo.ICustomerSegmentsViewList.AddNew
        ' Shadows hides the base AddNew so callers get the typed interface. A call made through a
        ' base-class reference still reaches the untyped version.
        Return DirectCast(MyBase.AddNew(), API.CustomerInfo.ICustomerSegmentsView)
    End Function

    ''' <summary>
    ''' Creates and return a new Customer Segments View. The item is not 
    ''' actually added to the collection until the Add method is called.
    ''' </summary>
    ''' <returns>The new CustomerSegmentsView item.</returns>
    ''' <remarks>This method creates a new item but does not actually add
    ''' it to the collection.  After setting properties, the Add method must
    ''' be called to add the object.</remarks>
    Public Function CreateNew() As API.CustomerInfo.ICustomerSegmentsView Implements API.CustomerInfo.ICustomerSegmentsViewList.CreateNew
        Dim Obj As IBusinessObject

        ' The object is flagged as new but is not in the collection until Add is called.
        ' Discarding it leaves the list unchanged.
        Obj = MyBase.BaseCreateNew()
        Obj.IsNewObjectFlag = True

        Return DirectCast(Obj, API.CustomerInfo.ICustomerSegmentsView)
    End Function

    ''' <summary>
    ''' Remove the specified Customer Segments View from the list.
    ''' </summary>
    ''' <param name="Item">A reference to the Customer Segments View being removed.</param>
    ''' <remarks>This method must be part of the collection API because the
    ''' signature requires a strongly-typed interface rather than a 
    ''' weakly-typed interface from our base class.  Therefore this method
    ''' overloads (Shadows) the base class's signature for the base method passing
    ''' the Item along.</remarks>
    Public Overloads Sub Remove(Item As API.CustomerInfo.ICustomerSegmentsView) Implements API.CustomerInfo.ICustomerSegmentsViewList.Remove

        MyBase.Remove(CType(Item, IBusinessObject))

    End Sub
    Protected Overrides Sub InitializeSchema()
        Dim sp As StringValuePropertyInfo

        Dim oSchema As ISchema = New Schema()
        ' The schema is keyed by the list interface's full name, so it depends on InitializeClass
        ' having set _ListInterface first.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Customer Segments View"
        oSchema.TableName = "CUS_SEGMENTS_VW"
        ' The source is a database view, and every property below is ReadOnly to match.
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

        sp = New StringValuePropertyInfo
        With sp
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Text
            .Caption = "Organization"
            .Description = "This value property displays the name of the organization."
            .IsValueType = True
            ' The schema limits this value to 8 characters.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCaseFirstCharWord
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        oSchema.Add(sp)

        sp = New StringValuePropertyInfo
        With sp
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Text
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit."
            .IsValueType = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCaseFirstCharWord
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        oSchema.Add(sp)

        sp = New StringValuePropertyInfo
        With sp
            .Name = "SegmentQualifier1"
            .ColumnName = "SEGMENT_QUALIFIER1"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Text
            .Caption = "Qualifier 1"
            .Description = "This value property displays Qualifier 1."
            .IsValueType = True
            ' Both qualifiers are limited to 50 characters and have no capitalization rule, so
            ' their text is kept as stored.
            .MaxLength = 50
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(sp)

        sp = New StringValuePropertyInfo
        With sp
            .Name = "SegmentQualifier2"
            .ColumnName = "SEGMENT_QUALIFIER2"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Text
            .Caption = "Qualifier 2"
            .Description = "This value property displays Qualifier 2."
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(sp)

        sp = New StringValuePropertyInfo
        With sp
            .Name = "SegmentDescription"
            .ColumnName = "SEGMENT_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Text
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "LONG_DESCRIPTION"
        End With
        oSchema.Add(sp)

        Dim cp As CodePropertyInfo
        cp = New CodePropertyInfo
        With cp
            .Name = "SegmentRuleCode"
            .ColumnName = "SEGMENT_RULE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeLookup
            .Type = GetType(AppCode)
            .Caption = "Segment Rule"
            .Description = "This code property displays the Segment Rule code."
            .AccessModifier = AccessModifiers.ReadOnly
            ' The code is resolved only against codes of type SEGMENT_RULE in subsystem CUS.
            .Parameters.Add(New CodeParameter("Type", "SEGMENT_RULE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        End With
        oSchema.Add(cp)

        ' The schema is registered only after all of its properties have been added.
        Me.Schemas.Add(oSchema)
    End Sub
#End Region

#Region " Shared Methods "
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim objectType As Type
        Dim descriptorMethod As System.Reflection.MethodInfo
        objectType = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerSegmentsView))
        ' The item type is found at run time, so a substituted item type can supply its own
        ' ordered descriptors. FlattenHierarchy also picks up a public shared PropertyDescriptors
        ' declared on a base class.
        descriptorMethod = objectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        ' Without such a method, TypeDescriptor returns every public property in its default
        ' order, with no Bindable filtering or fixed ordering.
        If descriptorMethod Is Nothing Then
            Return ComponentModel.TypeDescriptor.GetProperties(objectType)
        Else
            Return DirectCast(descriptorMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

#End Region

End Class

''' <summary>
''' Customer Segments View
''' </summary>
<Serializable>
<System.ComponentModel.Description("Customer Segments View")>
Public Class CustomerSegmentsView
    Inherits BusinessObject
    Implements API.CustomerInfo.ICustomerSegmentsView
#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(Container As API.Core.IBusinessObjectCollection)
        ' No DataRow is passed, so the item starts without backing row data.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Properties and Methods "

    ''' <summary>
    ''' Define the Collection type available for this object.
    ''' </summary>
    ''' <remarks>The ContainerType property defines the strongly typed
    ''' collection type for this object.</remarks>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' This links each item back to its strongly typed list class.
            Return GetType(CustomerSegmentsViewList)
        End Get
    End Property

    ''' <summary>
    ''' OrganizationId Property
    ''' </summary>
    ''' <value>ORG_ID Property </value>
    ''' <remarks>Corresponds to the ORG_ID column of the CUS_SEGMENTS_VW table.</remarks>
    Public Overridable ReadOnly Property OrganizationId As String Implements API.CustomerInfo.ICustomerSegmentsView.OrganizationId
        Get
            ' The Getter key is the schema Name set in InitializeSchema, not the column name.
            ' Renaming either side alone breaks the lookup.
            Return CType(Getter("OrganizationId"), String)
        End Get
    End Property

    ''' <summary>
    ''' OrganizationUnitId Property
    ''' </summary>
    ''' <value>ORG_UNIT_ID Property </value>
    ''' <remarks>Corresponds to the ORG_UNIT_ID column of the CUS_SEGMENTS_VW table.</remarks>
    Public Overridable ReadOnly Property OrganizationUnitId As String Implements API.CustomerInfo.ICustomerSegmentsView.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
    End Property

    ''' <summary>
    ''' SegmentRuleCode Property
    ''' </summary>
    ''' <value>SEGMENT_RULE_CODE Property </value>
    ''' <remarks>Corresponds to the SEGMENT_RULE_CODE column of the CUS_SEGMENTS_VW table.</remarks>
    Public Overridable ReadOnly Property SegmentRuleCode As API.Core.ICode Implements API.CustomerInfo.ICustomerSegmentsView.SegmentRuleCode
        Get
            Return CType(Getter("SegmentRuleCode"), API.Core.ICode)
        End Get
    End Property

    ''' <summary>
    ''' SegmentRuleCode Property Code String
    ''' </summary>
    Public ReadOnly Property SegmentRuleCodeString As String Implements API.CustomerInfo.ICustomerSegmentsView.SegmentRuleCodeString
        Get
            ' This reads the same schema entry as SegmentRuleCode, but through the overload taking
            ' True, and casts to String instead of ICode.
            Return CType(Getter("SegmentRuleCode", True), String)
        End Get
    End Property
    ''' <summary>
    ''' SegmentQualifier1 Property
    ''' </summary>
    ''' <value>SEGMENT_QUALIFIER1 Property </value>
    ''' <remarks>Corresponds to the SEGMENT_QUALIFIER1 column of the CUS_SEGMENTS_VW table.</remarks>
    Public Overridable ReadOnly Property SegmentQualifier1 As String Implements API.CustomerInfo.ICustomerSegmentsView.SegmentQualifier1
        Get
            Return CType(Getter("SegmentQualifier1"), String)
        End Get
    End Property

    ''' <summary>
    ''' SegmentQualifier2 Property
    ''' </summary>
    ''' <value>SEGMENT_QUALIFIER2 Property </value>
    ''' <remarks>Corresponds to the SEGMENT_QUALIFIER2 column of the CUS_SEGMENTS_VW table.</remarks>
    Public Overridable ReadOnly Property SegmentQualifier2 As String Implements API.CustomerInfo.ICustomerSegmentsView.SegmentQualifier2
        Get
            Return CType(Getter("SegmentQualifier2"), String)
        End Get
    End Property

    ''' <summary>
    ''' SegmentDescription Property
    ''' </summary>
    ''' <value>SEGMENT_DESCR Property </value>
    ''' <remarks>Corresponds to the SEGMENT_DESCR column of the CUS_SEGMENTS_VW table.</remarks>
    Public Overridable ReadOnly Property SegmentDescription As String Implements API.CustomerInfo.ICustomerSegmentsView.SegmentDescription
        Get
            Return CType(Getter("SegmentDescription"), String)
        End Get
    End Property

#End Region

#Region " SHared Methods "
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim attributes() As Attribute
        Dim props As ComponentModel.PropertyDescriptorCollection
        ' In VB the bound 5 is the upper index, so this array holds six names, 0 to 5. Adding a
        ' property to the order means raising this bound, or the next assignment falls outside the
        ' array.
        Dim propertyOrder(5) As String

        ReDim attributes(0)

        ' These strings must match the property names exactly, since Sort matches descriptors by
        ' name.
        propertyOrder(0) = "OrganizationId"
        propertyOrder(1) = "OrganizationUnitId"
        propertyOrder(2) = "SegmentRuleCode"
        propertyOrder(3) = "SegmentQualifier1"
        propertyOrder(4) = "SegmentQualifier2"
        propertyOrder(5) = "SegmentDescription"
        attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Only descriptors matching the Bindable(True) attribute are requested. The type comes
        ' from the interface, so a replacement item type is described here, not necessarily this
        ' class.
        props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerSegmentsView)), attributes)
        ' Sort applies the names in propertyOrder first and puts any remaining descriptors after
        ' them, such as SegmentRuleCodeString, which is not listed. A misspelt name is ignored
        ' rather than reported, so that property silently loses its place.
        Return props.Sort(propertyOrder)
    End Function
#End Region

End Class
End Namespace
#End If
