' Defines a serializable business object for one award program file record, reached through the
' IAwardProgramFile interface. Each stored property passes a fixed string key to the inherited
' getter and setter, so the base class holds the values and this class only converts them with
' CType. ContainerType names the collection class for these items. Three calculated read-only
' values come from Friend fields that start empty and can be assigned only by code in the same
' assembly. PropertyDescriptors supplies the bindable properties in a fixed order for data
' binding.
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared

Namespace AwardInfo

	<Serializable()>
	<Description("Award Program File")>
	Public Class AwardProgramFile
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.AwardInfo.IAwardProgramFile

		#Region "Constructors"
		Public Sub New()
			MyBase.New()
			End Sub

		''' <summary>
		''' The typed CType(Nothing, DataRow) makes overload resolution pick the base constructor
		''' that takes a container and a row, with no row given.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container, CType(Nothing, DataRow))
			End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
			End Sub

    ''' <summary>
    ''' The Serializable attribute relies on this constructor to rebuild an instance from its
    ''' serialized data.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
          ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

		#Region "Interface"
		''' <summary>
		''' Returns the collection type from the CALNENIX.API.Generated namespace as the container
		''' for these items.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(CALNENIX.API.Generated.AwardInfo.AwardProgramFiles)
			End Get
		End Property
#Region "Primitives"
		''' <summary>
		''' Each key string matches its property name, and the same names appear in
		''' PropertyDescriptors' order list, so renaming a property means changing the key and that
		''' list together.
		''' </summary>
		Public Overridable Property AwardProgramFileId As Long Implements API.AwardInfo.IAwardProgramFile.AwardProgramFileId
			Get
				Return CType(getter("AwardProgramFileId"), Long)
			End Get
			Set(value As Long)
				setter("AwardProgramFileId", Value)
			End Set
		End Property
		Public Overridable Property AwardId As Long Implements API.AwardInfo.IAwardProgramFile.AwardId
			Get
				Return CType(getter("AwardId"), Long)
			End Get
			Set(value As Long)
				setter("AwardId", Value)
			End Set
		End Property
		Public Overridable Property ResourceId As Long Implements API.AwardInfo.IAwardProgramFile.ResourceId
			Get
				Return CType(getter("ResourceId"), Long)
			End Get
			Set(value As Long)
				setter("ResourceId", Value)
			End Set
		End Property
		Public Overridable Property SortOrder As Integer Implements API.AwardInfo.IAwardProgramFile.SortOrder
			Get
				Return CType(getter("SortOrder"), Integer)
			End Get
			Set(value As Integer)
				setter("SortOrder", Value)
			End Set
		End Property
		Public Overridable Property WebEnabledFlag As Boolean Implements API.AwardInfo.IAwardProgramFile.WebEnabledFlag
			Get
				Return CType(getter("WebEnabledFlag"), Boolean)
			End Get
			Set(value As Boolean)
				setter("WebEnabledFlag", Value)
			End Set
		End Property
		Public Overridable Property AddedBy As String Implements API.AwardInfo.IAwardProgramFile.AddedBy
			Get
				Return CType(getter("AddedBy"), String)
			End Get
			Set(value As String)
				setter("AddedBy", Value)
			End Set
		End Property
		Public Overridable Property AddedOn As Date Implements API.AwardInfo.IAwardProgramFile.AddedOn
			Get
				Return CType(getter("AddedOn"), Date)
			End Get
			Set(value As Date)
				setter("AddedOn", Value)
			End Set
		End Property
		Public Overridable Property ChangedBy As String Implements API.AwardInfo.IAwardProgramFile.ChangedBy
			Get
				Return CType(getter("ChangedBy"), String)
			End Get
			Set(value As String)
				setter("ChangedBy", Value)
			End Set
		End Property
		Public Overridable Property ChangedOn As Date Implements API.AwardInfo.IAwardProgramFile.ChangedOn
			Get
				Return CType(getter("ChangedOn"), Date)
			End Get
			Set(value As Date)
				setter("ChangedOn", Value)
			End Set
		End Property
		Public Overridable Property ConcurrencyId As Long Implements API.AwardInfo.IAwardProgramFile.ConcurrencyId
			Get
				Return CType(getter("ConcurrencyId"), Long)
			End Get
			Set(value As Long)
				setter("ConcurrencyId", Value)
			End Set
		End Property
#End Region
		#Region "References"
		''' <summary>
		''' Read-only, because the getter is asked for the related resource under the "ResourceInfo"
		''' key instead of a settable stored column.
		''' </summary>
		Public Overridable ReadOnly Property ResourceInfo As API.ApplicationInfo.IApplicationResource Implements API.AwardInfo.IAwardProgramFile.ResourceInfo
			Get
				Return CType(getter("ResourceInfo"), API.ApplicationInfo.IApplicationResource)
			End Get
		End Property
		
#End Region
		#Region "Calculated Primitives"
		''' <summary>
		''' The empty-string default means the calculated values return "" rather than Nothing until
		''' friend code assigns them.
		''' </summary>
		Friend _FileDescription AS String = String.Empty 
		Public Overridable ReadOnly Property FileDescription As String Implements API.AwardInfo.IAwardProgramFile.FileDescription
			Get
				Return me._FileDescription
			End Get
		End Property
		Friend _DisplayName AS String = String.Empty 
		Public Overridable ReadOnly Property DisplayName As String Implements API.AwardInfo.IAwardProgramFile.DisplayName
			Get
				Return me._DisplayName
			End Get
		End Property
		Friend _FileName AS String = String.Empty 
		Public Overridable ReadOnly Property FileName As String Implements API.AwardInfo.IAwardProgramFile.FileName
			Get
				Return me._FileName
			End Get
		End Property
#End Region
#End Region


    ''' <summary>
    ''' Asks App for the concrete type behind IAwardProgramFile and keeps only its properties marked
    ''' Bindable(True). Sort then places the ten names listed here first, in this order, and puts
    ''' any other matches after them in the collection's default order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' VB array bounds are inclusive, so New String(9) gives ten slots, indexes 0 through 9, one
      ' for each stored property.
      Dim stringArray As String() = New String(9) {}
      Dim attributes As Attribute() = New Attribute(0) {}
      stringArray(0) = "AwardProgramFileId"
      stringArray(1) = "AwardId"
      stringArray(2) = "ResourceId"
      stringArray(3) = "SortOrder"
      stringArray(4) = "WebEnabledFlag"
      stringArray(5) = "AddedBy"
      stringArray(6) = "AddedOn"
      stringArray(7) = "ChangedBy"
      stringArray(8) = "ChangedOn"
      stringArray(9) = "ConcurrencyId"
      attributes(0) = New BindableAttribute(True)
      Dim descriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgramFile)), attributes)
      ' PropertyDescriptorCollection.Sort returns a new sorted collection and does not reorder
      ' descriptors in place, so its result must be returned.
      Return descriptors.Sort(stringArray)
    End Function

	End Class
End Namespace
