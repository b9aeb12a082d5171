Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace RoleBasedSecurityInfo

''' <summary>
''' Represents an <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType">Role Based Security Object Type</see> object.
''' </summary>
<Serializable(), System.ComponentModel.Description("Role Based Security Object Type")>  _
Public Class RoleBasedSecurityObjectType
    Inherits BusinessObject
	Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType 

#Region " Factory "
	
#End Region

#Region " Private "
	
#End Region

#Region " Constructors "

	''' <summary>
	''' Creates a new instance.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Creates a new instance.
	''' </summary>
	''' <param name="Container">A reference to the containing collection</param>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Builds the object inside its collection but without a data row.
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Creates a new instance.
	''' </summary>
	''' <param name="Container">A reference to the containing collection</param>
	''' <param name="Row">The data row used to create the object.</param>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		' Builds the object from an existing data row in the collection.
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Creates a new instance.
	''' </summary>
	''' <param name="Schema">The Schema to use to create the object.</param>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Creates a new instance.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Initialization "
	
#End Region

#Region " Object "
	
#End Region

#Region " Properties "
	
	''' <summary>
	''' Gets the containing collection.
	''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Ties this item to its collection class, which holds the schema for these properties.
            Return GetType(RoleBasedSecurityObjectTypes)
        End Get
    End Property

    ''' <summary>
	''' Gets or sets the Type Id.
	''' </summary>
	''' <value>A string value.</value>
	Public Overridable Property TypeId() As String Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.TypeId
		Get
			Return CType(Getter("TypeId"), String)
		End Get
		Set(Value As String)
			Setter("TypeId", Value)
		End Set
	End Property
			
	''' <summary>
	''' Gets or sets the Description.
	''' </summary>
	''' <value>A string value.</value>
	Public Overridable Property Description() As String Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.Description
		Get
			Return CType(Getter("Description"), String)
		End Get
		Set(Value As String)
			Setter("Description", Value)
		End Set
	End Property
			
	''' <summary>
	''' Gets or sets the Active Flag.
	''' </summary>
	''' <value>A string value.</value>
	Public Overridable Property ActiveFlag() As String Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.ActiveFlag
		Get
			Return CType(Getter("ActiveFlag"), String)
		End Get
		Set(Value As String)
			Setter("ActiveFlag", Value)
		End Set
	End Property
			
	''' <summary>
	''' Gets the Added By.
	''' </summary>
	''' <value>A string value.</value>
	Public Overridable ReadOnly Property AddedBy() As String Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.AddedBy
		Get
			' The audit fields and ConcurrencyId have only getters, so this class gives no way to
			' set them.
			Return CType(Getter("AddedBy"), String)
		End Get		
	End Property
			
	''' <summary>
	''' Gets the Added On.
	''' </summary>
	''' <value>A Date value.</value>
	Public Overridable ReadOnly Property AddedOn() As Date Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.AddedOn
		Get
			Return CType(Getter("AddedOn"), Date)
		End Get		
	End Property
			
	''' <summary>
	''' Gets the Changed By.
	''' </summary>
	''' <value>A string value.</value>
	Public Overridable ReadOnly Property ChangedBy() As String Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get		
	End Property
			
	''' <summary>
	''' Gets the Changed On.
	''' </summary>
	''' <value>A Date value.</value>
	Public Overridable ReadOnly Property ChangedOn() As Date Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get		
	End Property
			
	''' <summary>
	''' Gets the Concurrency Id.
	''' </summary>
	''' <value>A decimal number.</value>
	Public Overridable ReadOnly Property ConcurrencyId() As Decimal Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.ConcurrencyId
		Get
			' Decimal matches the DecimalValuePropertyInfo declared for this property in the
			' collection schema.
			Return CType(Getter("ConcurrencyId"), Decimal)
		End Get
	End Property
		
	''' <summary>
	''' Gets the <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects">objects</see> object.
	''' </summary>
	''' <value>A <see cref="CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects">objects</see> object reference.</value>
    Public Overridable ReadOnly Property Objects() As API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects Implements API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType.Objects
        Get
            ' The child list comes from the ParentChild relationship in the collection schema,
            ' keyed by TypeId.
            Return CType(Getter("Objects"), API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects)
        End Get
    End Property
	
#End Region

#Region " Methods "
		
#End Region

#Region " Schema "
	
	''' <summary>
	''' Returns a property descriptor for each property value.
	''' </summary>
	''' <returns>A property descriptor for each property value.</returns>
	''' <remarks>Overload this method to show/hide and control the behaviour of each property descriptor.</remarks>
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection          
						 
	   ' VB array bounds are inclusive, so (7) holds 8 names. Adding a property to the ordering
	   ' means raising this bound.
	   Dim saPropertyOrdering(7) As String
		Dim saAttributeList(0) As Attribute
		
		saPropertyOrdering(0) = "TypeId"
		saPropertyOrdering(1) = "Description"
		saPropertyOrdering(2) = "ActiveFlag"
		saPropertyOrdering(3) = "AddedBy"
		saPropertyOrdering(4) = "AddedOn"
		saPropertyOrdering(5) = "ChangedBy"
		saPropertyOrdering(6) = "ChangedOn"
		' Objects is not in this ordering list.
		saPropertyOrdering(7) = "ConcurrencyId"
	
		' Define Class Attributes
		saAttributeList(0) = New System.ComponentModel.BindableAttribute(True)
									         
		' Properties come from the concrete type registered for the interface and are then sorted
		' into the order listed above.
		Return Global.App.TypeCache.GetProperties( _
					Global.App.GetAPITypeForInterface(GetType(API.RoleBasedSecurityInfo.IRoleBasedSecurityObjectType)), saAttributeList).Sort(saPropertyOrdering)
		 
	End Function

#End Region

End Class

End Namespace
