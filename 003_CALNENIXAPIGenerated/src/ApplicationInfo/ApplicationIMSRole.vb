Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared

Namespace ApplicationInfo

  ''' <summary>
  ''' Application IMS Role
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable(), Description("Application IMS Role")> _
  Public Class ApplicationIMSRole : Inherits BusinessObject : Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole

#Region " Private Variables "


    ''' <summary>
    ''' Status is stored in a field rather than through Getter/Setter, matching its schema entry,
    ''' which has no column. It is Friend, so code in this assembly can set it even though the
    ''' public property is read-only. It starts as an empty string, not Nothing.
    ''' </summary>
    Friend _Status As String = String.Empty
    ''' <summary>
    ''' This field defaults to False, matching the schema default.
    ''' </summary>
    Friend _RoleExistsOnServer As Boolean

#End Region

#Region " Public: Initialization "

    ''' <summary>
    ''' Creates a new instance of the class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class.
    ''' </summary>
    ''' <param name="Container">The collection class to which this object will belong.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class.
    ''' </summary>
    ''' <param name="Container">The collection class to which this object will belong.</param>
    ''' <param name="Row">A data row or a data row view containing the initial values for the object’s properties.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class.
    ''' </summary>
    ''' <param name="Schema">The schema object that defines this object.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class from serialized data.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Public: Methods "

    ''' <summary>
    ''' The type of business object collection that contains objects of this type.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' This ties the item to ApplicationIMSRoles as its container type.
        Return GetType(ApplicationIMSRoles)
      End Get
    End Property

#End Region

#Region " Public: Properties "

    ''' <summary>
    ''' Gets or sets the IMSRole property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property IMSRole() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.IMSRole
      Get
        ' The name passed to Getter and Setter must match the schema property Name exactly, or the
        ' value is not found.
        Return CType(Getter("IMSRole"), String)
      End Get
      Set(ByVal Value As String)
        Setter("IMSRole", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Description property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property Description() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.Description
      Get
        Return CType(Getter("Description"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Description", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the ActiveFlag property.
    ''' </summary>
    ''' <value>A Boolean object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.ActiveFlag
      Get
        ' If Getter returns Nothing, CType yields False here, so a missing value reads as
        ' inactive.
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the DisplayOrder property.
    ''' </summary>
    ''' <value>A Integer object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property DisplayOrder() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.DisplayOrder
      Get
        ' If Getter returns Nothing, CType yields 0, which is the schema default.
        Return CType(Getter("DisplayOrder"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("DisplayOrder", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the ImageFileName property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property ImageFileName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.ImageFileName
      Get
        Return CType(Getter("ImageFileName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ImageFileName", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the AlternateText property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property AlternateText() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.AlternateText
      Get
        Return CType(Getter("AlternateText"), String)
      End Get
      Set(ByVal Value As String)
        Setter("AlternateText", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Command property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property Command() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.Command
      Get
        Return CType(Getter("Command"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Command", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the TooltipText property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property TooltipText() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.TooltipText
      Get
        Return CType(Getter("TooltipText"), String)
      End Get
      Set(ByVal Value As String)
        Setter("TooltipText", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets the AddedBy property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.AddedBy
      Get
        ' There is no setter. The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn, and
        ' ConcurrencyId, can only be read through Getter from this class.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' Gets the AddedOn property.
    ''' </summary>
    ''' <value>A Date object.</value>	
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Gets the ChangedBy property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' Gets the ChangedOn property.
    ''' </summary>
    ''' <value>A Date object.</value>	
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Gets the ConcurrencyId property.
    ''' </summary>
    ''' <value>A Long object.</value>	
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' Gets the Status property.
    ''' </summary>
    ''' <value>A String object.</value>	
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property Status() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.Status
      Get
        Return _Status
      End Get
    End Property

    ''' <summary>
    ''' Gets or sets the RoleExistsOnServer property.
    ''' </summary>
    ''' <value>A Boolean object.</value>	
    ''' <remarks></remarks>
    Public Overridable Property RoleExistsOnServer() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.RoleExistsOnServer
      Get
        Return _RoleExistsOnServer
      End Get
      Set(ByVal Value As Boolean)
        ' This setter writes the field directly and bypasses Setter, unlike the column-backed
        ' properties.
        _RoleExistsOnServer = Value
      End Set
    End Property

#End Region

#Region " Public: Methods "

    ''' <summary>
    ''' For IMS Role objects, retrieves ICON object image stored in ImageFileName. Returns an array of bytes containing the object image.  
    ''' </summary>
    ''' <returns>The object image.</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetImageBytes() As Byte() Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.GetImageBytes
      ' This always throws here. An override must supply the image bytes.
      Throw New NotImplementedException(" GetImageBytes is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' For IMS Role objects, sets the ICON object image from the specified file.  
    ''' </summary>
    ''' <returns>True for success/False for failure.</returns>
    ''' <remarks></remarks>
    Public Overridable Function SetImage(ByVal ImagePath As String) As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRole.SetImage
      ' This always throws here. An override must load the image and return the success flag.
      Throw New NotImplementedException(" SetImage is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Returns a list of property definitions. (Bindable read/write properties.)
    ''' </summary>
    ''' <returns>A PropertyDescriptorCollection object.</returns>	
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      ' A VB array declared with upper bound 12 has 13 slots, indexes 0 to 12, one per name below.
      ' Status and RoleExistsOnServer are left out of this order.
      Dim sNames(12) As String
      Dim aAttributes(0) As Attribute
      sNames(0) = "IMSRole"
      sNames(1) = "Description"
      sNames(2) = "ActiveFlag"
      sNames(3) = "DisplayOrder"
      sNames(4) = "ImageFileName"
      sNames(5) = "AlternateText"
      sNames(6) = "Command"
      sNames(7) = "TooltipText"
      sNames(8) = "AddedBy"
      sNames(9) = "AddedOn"
      sNames(10) = "ChangedBy"
      sNames(11) = "ChangedOn"
      sNames(12) = "ConcurrencyId"
      ' Only properties marked Bindable(True) are returned.
      aAttributes(0) = New BindableAttribute(True)
      Dim pdc As ComponentModel.PropertyDescriptorCollection = _
          App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationIMSRole)), aAttributes)
      ' The listed names come first, in the order given, and any remaining descriptors follow in
      ' the collection's default order, which is usually alphabetical.
      Return pdc.Sort(sNames)
    End Function

#End Region


  End Class
End Namespace
