Imports System
Imports API = CALNENIX.API
Imports Core = CALNENIX.API.Core
Imports System.ComponentModel
Imports Enums = CALNENIX.Enumerations

Namespace CustomerInfo

''' <summary>
''' A collection of <see cref="CustomerFacilityHotelRoomType"></see> objects
''' </summary>
<Serializable(), Bindable(True), ListBindable(True), Description("A collection of Customer Facility Hotel Room Type objects")> _
Partial Public Class CustomerFacilityHotelRoomTypes
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes

#Region "Constructors"
    Sub New()
    End Sub

    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
          ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes the class with default values
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then
            Name = "CustomerFacilityHotelRoomTypes"
        End If
        CALNENIXNamespace = Enums.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes)
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' The array of <see cref="API.CustomerInfo.ICustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> objects
    ''' that are held in this collection.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType _
        Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(Items(nIndex), CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Populates the collection using the specified parameters
    ''' </summary>
    ''' <param name="FacilityMasterCustomer">The FacilityMasterCustomer.
    ''' </param>
    ''' <param name="FacilitySubCustomer">The FacilitySubCustomer.
    ''' </param>
    ''' <param name="HotelRoomType">The HotelRoomType.
    ''' </param>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer, ByVal HotelRoomType As String)
        Filter.Reset()

        Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
        Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
        Filter.Add("HotelRoomType", HotelRoomType)

        Fill()
    End Sub

    ''' <summary>
    ''' Adds the specified <see cref="API.CustomerInfo.ICustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> object to this collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="API.CustomerInfo.ICustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> object to add.</param>
    ''' <returns>The index of the object in the collection.</returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType) _
        As Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes.Add

        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds a new <see cref="API.CustomerInfo.ICustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> object
    ''' to the collection.
    ''' </summary>
    ''' <returns>The newly created <see cref="API.CustomerInfo.ICustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> object.</returns>
    ''' <remarks></remarks>
    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType _
                Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes.AddNew
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Creates a new <see cref="CustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> object 
    ''' </summary>
    ''' <returns>CustomerFacilityHotelRoomType</returns>
    ''' <remarks>Object is not inserted into the collection</remarks>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType
        Dim Item As CALNENIX.API.Core.IBusinessObject
        Item = MyBase.BaseCreateNew()
        Item.IsNewObjectFlag = True
        Return Item
    End Function

    ''' <summary>
    ''' Removes the specified <see cref="API.CustomerInfo.ICustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> object from the collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="API.CustomerInfo.ICustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> object to remove</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType) _
        Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes.Remove

        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Initializes the schema for the <see cref="API.CustomerInfo.ICustomerFacilityHotelRoomType">CustomerFacilityHotelRoomType</see> object.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()

        Dim Schema As Core.ISchema = New Core.Schema

        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Customer Facility Hotel Room Type"
        Schema.TableName = "CUS_FACILITY_HOTEL_ROOM_TYPE"
        Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.TABLE

        Dim FacilityMasterCustomerProperty As New Core.StringValuePropertyInfo
        With FacilityMasterCustomerProperty
            .Name = "FacilityMasterCustomer"
            .ColumnName = "FACILITY_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Facility ID"
            .Description = "This value property displays the facility ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enums.CapitalizationRuleEnum.uppercase
            .PaddingDirection = Enums.StringPaddingDirectionEnum.left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(FacilityMasterCustomerProperty)

        Dim FacilitySubCustomerProperty As New Core.IntegerValuePropertyInfo
        With FacilitySubCustomerProperty
            .Name = "FacilitySubCustomer"
            .ColumnName = "FACILITY_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the sub ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(FacilitySubCustomerProperty)

        Dim DescriptionProperty As New Core.StringValuePropertyInfo
        With DescriptionProperty
            .Name = "Description"
            .ColumnName = "DESCR"
            .Type = GetType(String)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Description"
            .Description = "This value property displays the facility description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(DescriptionProperty)

        Dim CommentsProperty As New Core.StringValuePropertyInfo
        With CommentsProperty
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "This value property displays any facility comments."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "COMMENTS_LONG"
        End With
        Schema.Add(CommentsProperty)

        Dim AddedByProperty As New Core.StringValuePropertyInfo
        With AddedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enums.CapitalizationRuleEnum.uppercase
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "USER_ID"
        End With
        Schema.Add(AddedByProperty)

        Dim AddedOnProperty As New Core.DateValuePropertyInfo
        With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "datetime"
        End With
        Schema.Add(AddedOnProperty)

        Dim ChangedByProperty As New Core.StringValuePropertyInfo
        With ChangedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enums.CapitalizationRuleEnum.uppercase
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ChangedByProperty)

        Dim ChangedOnProperty As New Core.DateValuePropertyInfo
        With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "datetime"
        End With
        Schema.Add(ChangedOnProperty)

        Dim ConcurrencyIdProperty As New Core.LongValuePropertyInfo
        With ConcurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(ConcurrencyIdProperty)

        Dim HotelRoomTypeProperty As New Core.StringValuePropertyInfo
        With HotelRoomTypeProperty
            .Name = "HotelRoomType"
            .ColumnName = "HOTEL_ROOM_TYPE"
            .Type = GetType(String)
            .PropertyType = Enums.PropertyTypeEnum.ValueProperty
            .Caption = "Room Type"
            .Description = "This value property displays the hotel room type."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .Capitalization = Enums.CapitalizationRuleEnum.uppercase
            .AccessModifier = Enums.AccessModifiers.PUBLIC
            .TypeRef = "CODE_CODE"
        End With
        Schema.Add(HotelRoomTypeProperty)

        Schemas.Add(Schema)

    End Sub

#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Returns a PropertyDescriptorCollection that represents the properties of this object.  This method
    ''' may be overridden in partial classes that inherit from this class in order to leverage design-time binding with
    ''' the Microsoft Visual Studio data binding technology.
    ''' </summary>
    ''' <returns>PropertyDescriptorCollection</returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim IType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType))
        Dim mi As System.Reflection.MethodInfo = IType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(IType)
        Else
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

#End Region

End Class
End Namespace
