' Defines a bindable list of geographic lookup rows and the row object itself, both mapped to the
' APP_GEO_INFO table. The list sets its name, namespace and interface-to-type mapping in
' InitializeClass. It then builds a schema in InitializeSchema that maps each property name to a
' column, with Zipcode and City as the two key columns. Callers load rows with Fill(zipcode,
' city), which replaces the list's filter before the base fill runs, and read them back through
' the index-checked Item property. Each ApplicationGeoInfo stores its ten fields as strings
' through the base Getter and Setter, keyed by the same names the schema declares.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace ApplicationInfo

  ''' <summary>
  ''' ListBindable(True) lets data-binding consumers treat the collection itself as a list source.
  ''' </summary>
  <Serializable(),
  System.ComponentModel.Bindable(True),
  System.ComponentModel.ListBindable(True),
  System.ComponentModel.Description("A collection of Application Geo Info objects")>
  Public Class ApplicationGeoInfoList

    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfoList

#Region " New "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Organisation and organisation unit ids go to the base collection unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Serialization "
    ''' <summary>
    ''' Deserialization constructor; the base class restores the collection's state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " InitializeClass "

    ''' <summary>
    ''' Sets the list and item types before they are used; _ListInterface must be assigned here
    ''' because InitializeSchema reads its FullName as the schema name.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' A name that is already non-empty is kept; only an empty name receives the default.
      If Me.Name.Length = 0 Then
        Me.Name = "ApplicationGeoInfoList"
      End If
      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
      _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGeoInfoList)
      ' The concrete list and item types come from App's mapping for each interface rather than
      ' being fixed here, so the list works with whatever class App maps IApplicationGeoInfo to.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGeoInfo)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Get Item "

    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfoList.Item
      Get
        ' Bounds are checked first, so an index outside 0 to Count-1 returns Nothing instead of
        ' throwing: with three items, indexes 0 to 2 return items, while 3 or -1 return Nothing.
        If (nIndex >= 0) And (nIndex < Items.Count()) Then
          Return DirectCast(Me(nIndex), CALNENIX.API.ApplicationInfo.IApplicationGeoInfo)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region " Fill "

    Public Overridable Overloads Sub Fill(ByVal Zipcode As String, ByVal City As String)

      ' Resetting first stops criteria from an earlier Fill from narrowing this one. The two
      ' criteria are the schema's key columns, Zipcode and City.
      Me.Filter.Reset()
      Me.Filter.Add("Zipcode", Zipcode)
      Me.Filter.Add("City", City)
      ' The parameterless Fill loads rows using the current filter, so it must run after both Add
      ' calls.
      Me.Fill()

    End Sub

#End Region

#Region " Add "

    Public Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfoList.Add

      ' The reported index is Count - 1 after the base add. This is the new item's position when
      ' the base appends at the end: adding to a list of 4 makes Count 5 and returns 4.
      MyBase.Add(Item)
      Return (Me.Count - 1)

    End Function

#End Region

#Region " Add New "

    Public Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfoList.AddNew

      ' Delegates to the base AddNew and returns its result typed as the item interface.
      Return MyBase.AddNew()

    End Function

#End Region

#Region " Create New "

    Public Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfoList.CreateNew

      ' Builds an object through BaseCreateNew and marks it new with IsNewObjectFlag before
      ' returning it. Unlike AddNew, nothing in this method adds it to the list.
      Dim bo As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
      bo.IsNewObjectFlag = True
      Return bo

    End Function

#End Region

#Region " Remove "

    Public Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGeoInfo) Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfoList.Remove

      ' Removal is left entirely to the base collection.
      MyBase.Remove(Item)

    End Sub

#End Region

#Region " InitializeSchema "

    Protected Overrides Sub InitializeSchema()

      ' The schema tells the base collection which table to use and how each property maps to a
      ' column. Its Name comes from _ListInterface, so InitializeClass must have run before this.
      Dim iSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
      iSchema.Name = _ListInterface.FullName
      iSchema.ItemCaption = "Application Geo Info"
      iSchema.TableName = "APP_GEO_INFO"
      iSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      '****************************************
      '** KEY Columns
      '****************************************
      Dim zipcodeInfo As New StringValuePropertyInfo
      ' Each Name must match the key that ApplicationGeoInfo passes to Getter and Setter.
      ' KeyPosition 1 and 2 make Zipcode then City the ordered composite key, and both are marked
      ' required.
      With zipcodeInfo
        .Name = "Zipcode"
        .ColumnName = "ZIPCODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "Zipcode"
        .Description = "This value property displays the zipcode."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "nvarchar"
      End With
      iSchema.Add(zipcodeInfo)

      Dim cityInfo As New StringValuePropertyInfo
      With cityInfo
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "City"
        .Description = "This value property displays the city."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "nvarchar"
      End With
      iSchema.Add(cityInfo)

      '****************************************
      '** Text Columns
      '****************************************
      Dim stateInfo As New StringValuePropertyInfo
      ' Columns from here on have no KeyPosition and are not marked required.
      With stateInfo
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "State"
        .Description = "This value property displays the state."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "nvarchar"
      End With
      iSchema.Add(stateInfo)

      Dim latitudeInfo As New StringValuePropertyInfo
      ' The seven remaining columns are declared with TypeRef float and MaxLength 8 but a .NET
      ' type of String, so values reach callers as text, and any arithmetic on them needs an
      ' explicit conversion by the caller.
      With latitudeInfo
        .Name = "Latitude"
        .ColumnName = "LATITUDE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "Latitude"
        .Description = "This value property displays the latitude."
        .IsValueType = True
        .MaxLength = 8
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "float"
      End With
      iSchema.Add(latitudeInfo)

      Dim longitudeInfo As New StringValuePropertyInfo
      With longitudeInfo
        .Name = "Longitude"
        .ColumnName = "LONGITUDE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "Longitude"
        .Description = "This value property displays the longitude."
        .IsValueType = True
        .MaxLength = 8
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "float"
      End With
      iSchema.Add(longitudeInfo)

      Dim latRadInfo As New StringValuePropertyInfo
      With latRadInfo
        .Name = "LatRad"
        .ColumnName = "LAT_RAD"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "Lat Rad"
        .Description = "Lat Rad"
        .IsValueType = True
        .MaxLength = 8
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "float"
      End With
      iSchema.Add(latRadInfo)

      Dim longRadInfo As New StringValuePropertyInfo
      With longRadInfo
        .Name = "LongRad"
        .ColumnName = "LONG_RAD"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "Long Rad"
        .Description = "Long Rad"
        .IsValueType = True
        .MaxLength = 8
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "float"
      End With
      iSchema.Add(longRadInfo)

      Dim cosineLatitudeInfo As New StringValuePropertyInfo
      With cosineLatitudeInfo
        .Name = "CosineLatitude"
        .ColumnName = "COSINE_LATITUDE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "Cosine Latitude"
        .Description = "Cosine Latitude"
        .IsValueType = True
        .MaxLength = 8
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "float"
      End With
      iSchema.Add(cosineLatitudeInfo)

      Dim lat691Info As New StringValuePropertyInfo
      With lat691Info
        .Name = "Lat691"
        .ColumnName = "LAT_691"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "Lat 691"
        .Description = "Lat 691"
        .IsValueType = True
        .MaxLength = 8
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "float"
      End With
      iSchema.Add(lat691Info)

      Dim long691Div2Info As New StringValuePropertyInfo
      With long691Div2Info
        .Name = "Long691DIV2"
        .ColumnName = "LONG_691DIV2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Text
        .Caption = "Long 691DIV2"
        .Description = "Long 691DIV2"
        .IsValueType = True
        .MaxLength = 8
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "float"
      End With
      iSchema.Add(long691Div2Info)

      '*****************
      '* Add the schema to _Schemas
      '*****************
      Me.Schemas.Add(iSchema)

    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Resolves the item type through App, then uses reflection to find a public shared
    ''' PropertyDescriptors method (FlattenHierarchy includes inherited ones) and invokes it with no
    ''' instance. Column order is thereby set by the item class, for example
    ''' ApplicationGeoInfo.PropertyDescriptors below when App maps the interface to it.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim myType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGeoInfo))
      Dim MyMethod As System.Reflection.MethodInfo = myType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' If the resolved type has no such method, this falls back to the standard TypeDescriptor
      ' list, which applies no Bindable filter and no custom order.
      If MyMethod Is Nothing Then
        Return TypeDescriptor.GetProperties(myType)
      End If
      Return DirectCast(MyMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

  End Class
End Namespace

Namespace ApplicationInfo

  <Serializable()> <Description("Application Geo Info")>
  Public Class ApplicationGeoInfo
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passing Nothing as the row gives an object tied to a list but with no backing DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#Region " Serialization "
    ''' <summary>
    ''' Deserialization constructor; state is restored by the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Links each row object back to ApplicationGeoInfoList as its collection type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(CALNENIX.API.Generated.ApplicationInfo.ApplicationGeoInfoList)
      End Get
    End Property

    Public Overridable Property Zipcode As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.Zipcode
      Get
        ' Each key matches a Name declared in ApplicationGeoInfoList.InitializeSchema and in the
        ' PropertyDescriptors array below, so a rename must change all three places.
        Return CStr(Me.Getter("Zipcode"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Zipcode", Value)
      End Set
    End Property

    Public Overridable Property City As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.City
      Get
        Return CStr(Me.Getter("City"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("City", Value)
      End Set
    End Property

    Public Overridable Property State As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.State
      Get
        Return CStr(Me.Getter("State"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("State", Value)
      End Set
    End Property

    Public Overridable Property Latitude As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.Latitude
      Get
        ' Although the schema gives this column TypeRef float, the value is exposed as String via
        ' CStr, matching the schema's declared .NET type.
        Return CStr(Me.Getter("Latitude"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Latitude", Value)
      End Set
    End Property

    Public Overridable Property Longitude As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.Longitude
      Get
        Return CStr(Me.Getter("Longitude"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Longitude", Value)
      End Set
    End Property

    Public Overridable Property LatRad As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.LatRad
      Get
        Return CStr(Me.Getter("LatRad"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("LatRad", Value)
      End Set
    End Property

    Public Overridable Property LongRad As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.LongRad
      Get
        Return CStr(Me.Getter("LongRad"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("LongRad", Value)
      End Set
    End Property

    Public Overridable Property CosineLatitude As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.CosineLatitude
      Get
        Return CStr(Me.Getter("CosineLatitude"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("CosineLatitude", Value)
      End Set
    End Property

    Public Overridable Property Lat691 As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.Lat691
      Get
        Return CStr(Me.Getter("Lat691"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Lat691", Value)
      End Set
    End Property

    Public Overridable Property Long691DIV2 As String Implements CALNENIX.API.ApplicationInfo.IApplicationGeoInfo.Long691DIV2
      Get
        Return CStr(Me.Getter("Long691DIV2"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("Long691DIV2", Value)
      End Set
    End Property

    ''' <summary>
    ''' Keeps only the Bindable(True) properties of the mapped type. Sort then puts these ten names
    ''' first in the given order, with any other bindable properties sorted alphabetically after
    ''' them.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim properties() As String = {"Zipcode", "City", "State", "Latitude", "Longitude", "LatRad", "LongRad", "CosineLatitude", "Lat691", "Long691DIV2"}
      Dim attributes() As System.Attribute = {New BindableAttribute(True)}
      Dim descriptors As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGeoInfo)), attributes)
      Return descriptors.Sort(properties)
    End Function

  End Class

End Namespace
