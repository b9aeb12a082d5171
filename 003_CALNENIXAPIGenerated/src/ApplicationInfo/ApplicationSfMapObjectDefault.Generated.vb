Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

''' <summary>
'''   Application Sf Map Object Default object.
''' </summary>
 
<Serializable()>
<System.ComponentModel.Description("Application Sf Map Object Default")>
Public Class ApplicationSfMapObjectDefault
	Inherits BusinessObject
	Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault

#Region "Construction"

	''' <summary>
	''' Public Get method to return Property Descriptors
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' The names listed here set the order of the returned descriptors.
		' PropertyDescriptorCollection.Sort puts these names first, in this order, and sorts any
		' other properties alphabetically after them. A name must match a property name exactly,
		' or it has no effect on the order.
		Dim list As New List(Of String)
		' This array is declared with upper bound 0, so it holds exactly one attribute, the
		' BindableAttribute set below. Passing a second attribute needs a larger array.
		Dim propertyAttributes(0) As Attribute
		list.Add("ApplicationSfMapObjectDefaultId")
		list.Add("ApplicationSfMapObjectId")
		list.Add("ObjectLocationTypeCode")
		list.Add("ObjectFieldName")
		list.Add("ObjectFieldValue")
		list.Add("AddedBy")
		list.Add("AddedOn")
		list.Add("ChangedBy")
		list.Add("ChangedOn")
		list.Add("ConcurrencyId")
		list.Add("DisplayOrder")
		list.Add("ObjectFieldTypeCode")
		list.Add("SystemFlag")


		propertyAttributes(0) = New System.ComponentModel.BindableAttribute(True)
		' The type comes from GetAPITypeForInterface rather than from this class. The descriptors
		' therefore describe whatever type the application maps to IApplicationSfMapObjectDefault.
		' Sort returns a new collection and leaves the one from GetProperties in its own order.
		Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault)), propertyAttributes).Sort(list.ToArray)
	End Function

	''' <summary>
	''' Instantiates an <see cref="ApplicationSfMapObjectDefault"/> object and sets its data Properties.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>  Parameterzed constructor, Initializes the object with a parent object.
	''' <para>To be called from DerivedBusinessObjects.CreateNew() and DerivedBusinessObjects.Add(Code)</para></summary>
	''' <param name="Container">The Parent object reference.</param>
	''' <remarks>
	''' </remarks>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	''' <summary>
	''' Instantiates New <see cref="ApplicationSfMapObjectDefault"/> object and fills the public Properties with the stored Code values.
	''' </summary>
	''' <param name="Container">The Parent object reference.</param>
	''' <param name="Row">A DataRow taken from a Table object to extract the Code Column Values From</param>
	''' <remarks>
	''' Called from DerivedBusinessObjects.Fill().
	''' </remarks>
	Public Sub New(ByVal Container As IBusinessObjectCollection,
				   ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Instantiates New Application Sf Map Object Default object and fills with the Schema defaults.
	''' </summary>
	''' <param name="Schema"></param>
	''' <remarks>
	''' Called from DerivedBusinessObjects.CreateSchema().
	''' </remarks>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

#End Region

	''' <summary>
	''' Required New constructor must be implemented in Serializable classes.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		'Implement this constructor in each class where additional business object level class scoped variables are defined.
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' If the Code object has a Data object property (inherited from BusinessObject),
	''' each class must have a ContainerType property that returns the same class
	''' as the collection type of it's container.  
	''' For Standard examples, see Project.Project and Project.Projects.
	''' </summary>
	''' <value>
	''' </value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' This must name the collection class that holds these objects. Renaming
			' ApplicationSfMapObjectDefaults means changing this line too.
			Return GetType(ApplicationSfMapObjectDefaults)
		End Get
	End Property

#Region "Properties"

	''' <summary>  Gets or sets the Application Sf Map Object Default Id column value.</summary>
	''' <value>  Application Sf Map Object Default Id is a Long data type.  And in an auto numbered Primary and Key type value.
	''' </value>
	''' <returns>Long</returns>
	''' <remarks>
	''' Column Properties:
	''' NotNull
	''' PrimaryKey
	''' Numeric
	''' </remarks>
	<System.ComponentModel.Description("Application Sf Map Object Default Id")>
	Public Overridable Property ApplicationSfMapObjectDefaultId As Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ApplicationSfMapObjectDefaultId
		Get
			' Option Strict is not on in this file, so the value from Getter is converted to Long
			' at run time. A stored value that cannot convert throws InvalidCastException.
			Return MyBase.Getter("ApplicationSfMapObjectDefaultId")
		End Get
		Set(ByVal Value As Long)
			MyBase.Setter("ApplicationSfMapObjectDefaultId", Value)
		End Set
	End Property

	''' <summary>  Gets or sets the Application Sf Map Object Id column value.</summary>
	''' <value>  Application Sf Map Object Id is a Long data type.  
	''' </value>
	''' <returns>Long</returns>
	''' <remarks>
	''' Column Properties:
	''' NotNull
	''' PrimaryKey
	''' Numeric
	''' </remarks>
	<System.ComponentModel.Description("Application Sf Map Object Default Id")>
	Public Overridable Property ApplicationSfMapObjectId As Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ApplicationSfMapObjectId
		Get
			Return MyBase.Getter("ApplicationSfMapObjectId")
		End Get
		Set(ByVal Value As Long)
			MyBase.Setter("ApplicationSfMapObjectId", Value)
		End Set
	End Property

	''' <summary>  Gets or sets the Object Location Type column value.</summary>
	''' <value> Object Location Type data type is a AppCode.  
	''' </value>
	''' <returns>AppCode</returns>
	''' <remarks>
	''' Column Properties:
	''' 
	''' </remarks>
	<System.ComponentModel.Description("Object Location Type")>
	Public Overridable Property ObjectLocationTypeCode As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ObjectLocationTypeCode
		Get
			Return MyBase.Getter("ObjectLocationTypeCode")
		End Get
		Set(ByVal Value As ICode)
			MyBase.Setter("ObjectLocationTypeCode", Value)
		End Set
	End Property

	' Loads the Code value into the Code Property.
	<System.ComponentModel.Browsable(True),
	System.ComponentModel.Description("Object Location Type")>
	Public Property ObjectLocationTypeCodeString As String
		Get
			' This reads the same column as ObjectLocationTypeCode through the two-argument
			' Getter, so both properties show one stored value.
			Return MyBase.Getter("ObjectLocationTypeCode", True)
		End Get
		Set(value As String)
			' The string is resolved with List on the current ObjectLocationTypeCode and converted
			' by ToCodeObject. It is then assigned through the ICode property, so that property's
			' Setter is what stores it.
			ObjectLocationTypeCode = ObjectLocationTypeCode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>  Gets or sets the Object Field Name column value.</summary>
	''' <value>  Object Field Name is a String data type.
	''' </value>
	''' <returns>String</returns>
	''' <remarks>
	''' Column Properties:
	''' ColumnSize defined by LimitCode in App.config is 50
	''' 
	''' </remarks>
	<System.ComponentModel.Description("Object Field Name")>
	Public Overridable Property ObjectFieldName As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ObjectFieldName
		Get
			Return MyBase.Getter("ObjectFieldName")
		End Get
		Set(ByVal Value As String)
			MyBase.Setter("ObjectFieldName", Value)
		End Set
	End Property

	''' <summary>  Gets or sets the Object Field Value column value.</summary>
	''' <value>  Object Field Value is a String data type.
	''' </value>
	''' <returns>String</returns>
	''' <remarks>
	''' Column Properties:
	''' ColumnSize defined by LimitCode in App.config is 50
	''' 
	''' </remarks>
	<System.ComponentModel.Description("Object Field Value")>
	Public Overridable Property ObjectFieldValue As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ObjectFieldValue
		Get
			Return MyBase.Getter("ObjectFieldValue")
		End Get
		Set(ByVal Value As String)
			MyBase.Setter("ObjectFieldValue", Value)
		End Set
	End Property

	''' <summary>
	''' The audit and concurrency properties below have no setter. A ReadOnly property can implement
	''' only a ReadOnly interface member, so these values cannot be assigned through the interface
	''' either.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.AddedBy
		Get
			Return MyBase.Getter("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.AddedOn
		Get
			Return MyBase.Getter("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ChangedBy
		Get
			Return MyBase.Getter("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ChangedOn
		Get
			Return MyBase.Getter("ChangedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ConcurrencyId
		Get
			Return MyBase.Getter("ConcurrencyId")
		End Get
	End Property

	''' <summary>  Gets or sets the Display Order column value.</summary>
	''' <value>  Display Order is a Integer data type.  
	''' </value>
	''' <returns>Integer</returns>
	''' <remarks>
	''' Column Properties:
	''' 
	''' </remarks>
	<System.ComponentModel.Description("Display Order")>
	Public Overridable Property DisplayOrder As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.DisplayOrder
		Get
			Return MyBase.Getter("DisplayOrder")
		End Get
		Set(ByVal Value As Integer)
			MyBase.Setter("DisplayOrder", Value)
		End Set
	End Property

	''' <summary>  Gets or sets the Object Field Type column value.</summary>
	''' <value> Object Field Type data type is a AppCode.  
	''' </value>
	''' <returns>AppCode</returns>
	''' <remarks>
	''' Column Properties:
	''' 
	''' </remarks>
	<System.ComponentModel.Description("Object Field Type")>
	Public Overridable Property ObjectFieldTypeCode As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.ObjectFieldTypeCode
		Get
			Return MyBase.Getter("ObjectFieldTypeCode")
		End Get
		Set(ByVal Value As ICode)
			MyBase.Setter("ObjectFieldTypeCode", Value)
		End Set
	End Property

	' Loads the Code value into the Code Property.
	<System.ComponentModel.Browsable(True),
	System.ComponentModel.Description("Object Field Type")>
	Public Property ObjectFieldTypeCodeString As String
		Get
			' This reads the same column as ObjectFieldTypeCode, like ObjectLocationTypeCodeString
			' does for its code.
			Return MyBase.Getter("ObjectFieldTypeCode", True)
		End Get
		Set(value As String)
			' The assignment goes through ObjectFieldTypeCode, so its Setter stores the resolved
			' code.
			ObjectFieldTypeCode = ObjectFieldTypeCode.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>  Gets or sets the System column value.</summary>
	''' <value> System is a Boolean data type.  
	''' </value>
	''' <returns>Boolean</returns>
	''' <remarks>
	''' Column Properties:
	''' Default value = false
	''' 
	''' </remarks>
	<System.ComponentModel.Description("System")>
	Public Overridable Property SystemFlag As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.SystemFlag
		Get
			Return MyBase.Getter("SystemFlag")
		End Get
		Set(ByVal Value As Boolean)
			MyBase.Setter("SystemFlag", Value)
		End Set
	End Property

#End Region

#Region "Methods"

	Public Overridable Sub MoveSortOrderUp() Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.MoveSortOrderUp
		' This always throws in this class. Only a derived class that overrides it gives it
		' behaviour. Calling it through the interface on a plain instance of this class raises
		' NotImplementedException.
		Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	Public Overridable Sub MoveSortOrderDown() Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault.MoveSortOrderDown
		' The same rule applies as for MoveSortOrderUp.
		Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

#End Region

End Class

End Namespace
