' Exposes one customer segment control record as a serializable business object whose typed
' properties all read their values from the base class by column name, with the rule code also
' available as a plain string. The constructors only forward to the base, so how the backing row,
' schema or stream is used is decided there. One property writes back through Setter.
' ContainerType ties the record to its list type, and PropertyDescriptors gives data binding a
' fixed column order.
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo

Namespace WebInfo
<Serializable> _
<[Description]("Web Customer Segment Control View")>
Public Class WebCustomerSegmentControlView
      Inherits CALNENIX.API.Core.BusinessObject
      Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView
      ''' <summary>
      ''' Calls the base constructor without a container, row or schema, so where the values come
      ''' from is left to the base class.
      ''' </summary>
      Public Sub New()
         MyBase.New()
      End Sub
      ''' <summary>
      ''' Forwards the container with Nothing as the row, so no DataRow is attached here.
      ''' </summary>
      Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
         MyBase.New(Container, Nothing)
      End Sub
      ''' <summary>
      ''' Passes the container and its DataRow straight to the base class, which the getters below
      ''' read through.
      ''' </summary>
      Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
         MyBase.New(Container, Row)
      End Sub
      Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
         MyBase.New(Schema)
      End Sub
      ''' <summary>
      ''' Deserialization constructor that hands the SerializationInfo and StreamingContext to the
      ''' base class to rebuild state.
      ''' </summary>
      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub
   Public Overrides ReadOnly Property ContainerType As System.Type
      Get
         ' Names the list type that owns instances of this record.
         Return GetType(WebCustomerSegmentControlViewList)
      End Get
   End Property 
   Public Overridable ReadOnly Property [OrganizationId] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[OrganizationId]
      Get
         Return CStr(Getter("OrganizationId"))
      End Get
   End Property
   Public Overridable ReadOnly Property [OrganizationUnitId] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[OrganizationUnitId]
      Get
         Return CStr(Getter("OrganizationUnitId"))
      End Get
   End Property
   Public Overridable ReadOnly Property [SegmentRuleCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[SegmentRuleCode]
      Get
         ' Returns the stored value cast to ICode, so a stored value of any other type makes CType
         ' throw InvalidCastException.
         Return CType(Getter("SegmentRuleCode"), ICode)
      End Get
   End Property
	''' <summary>
	''' Not Overridable and not part of the interface, and absent from the column order in
	''' PropertyDescriptors.
	''' </summary>
	Public ReadOnly Property [SegmentRuleCodeString] As String
		Get
			' Differs from SegmentRuleCode only by passing True to Getter, and returns a String
			' instead of an ICode.
			Return CStr(Getter("SegmentRuleCode", True))
		End Get
	End Property
   Public Overridable ReadOnly Property [SegmentQualifier1] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[SegmentQualifier1]
      Get
         Return CStr(Getter("SegmentQualifier1"))
      End Get
   End Property
   Public Overridable ReadOnly Property [SegmentQualifier2] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[SegmentQualifier2]
      Get
         Return CStr(Getter("SegmentQualifier2"))
      End Get
   End Property
   Public Overridable ReadOnly Property [SegmentDescription] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[SegmentDescription]
      Get
         Return CStr(Getter("SegmentDescription"))
      End Get
   End Property
   Public Overridable ReadOnly Property [SegmentActualDescription] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[SegmentActualDescription]
      Get
         Return CStr(Getter("SegmentActualDescription"))
      End Get
   End Property
   Public Overridable ReadOnly Property [Subsystem] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[Subsystem]
      Get
         Return CStr(Getter("Subsystem"))
      End Get
   End Property
   Public Overridable ReadOnly Property [SegmentOwnerMasterCustomerId] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[SegmentOwnerMasterCustomerId]
      Get
         Return CStr(Getter("SegmentOwnerMasterCustomerId"))
      End Get
   End Property
   Public Overridable ReadOnly Property [SegmentOwnerSubCustomerId] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[SegmentOwnerSubCustomerId]
      Get
         Return CStr(Getter("SegmentOwnerSubCustomerId"))
      End Get
   End Property
   Public Overridable ReadOnly Property [ReadOnlyFlag] As Boolean Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[ReadOnlyFlag]
      Get
         ' If Getter returns Nothing, CBool gives False, while a DBNull value makes the conversion
         ' throw; the other Boolean flags behave the same way.
         Return CBool(Getter("ReadOnlyFlag"))
      End Get
   End Property
   Public Overridable ReadOnly Property [CanAddMemberFlag] As Boolean Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[CanAddMemberFlag]
      Get
         Return CBool(Getter("CanAddMemberFlag"))
      End Get
   End Property
   Public Overridable ReadOnly Property [CanRemoveMemberFlag] As Boolean Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[CanRemoveMemberFlag]
      Get
         Return CBool(Getter("CanRemoveMemberFlag"))
      End Get
   End Property
   Public Overridable ReadOnly Property [CanPlaceOrderFlag] As Boolean Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[CanPlaceOrderFlag]
      Get
         Return CBool(Getter("CanPlaceOrderFlag"))
      End Get
   End Property
   Public Overridable ReadOnly Property [MasterCustomerId] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[MasterCustomerId]
      Get
         Return CStr(Getter("MasterCustomerId"))
      End Get
   End Property
   ''' <summary>
   ''' Typed Integer and read with CInt, whereas SegmentOwnerSubCustomerId is a String.
   ''' </summary>
   Public Overridable ReadOnly Property [SubCustomerId] As Integer Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[SubCustomerId]
      Get
         Return CInt(Getter("SubCustomerId"))
      End Get
   End Property
   ''' <summary>
   ''' The only property with a setter, and typed String while the other flags are Boolean.
   ''' </summary>
   Public Overridable Property [CanEditSegmentOwnerFlag] As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[CanEditSegmentOwnerFlag]
      Get
         Return CStr(Getter("CanEditSegmentOwnerFlag"))
      End Get
      Set(ByVal Value As String)
       ' Writes under the same column name the getter reads, so a later get returns whatever the
       ' base class stores for it.
       Setter("CanEditSegmentOwnerFlag", Value)
      End Set
   End Property
   Public Overridable ReadOnly Property [CanAssignGroupManagerFlag] As Boolean Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[CanAssignGroupManagerFlag]
      Get
         Return CBool(Getter("CanAssignGroupManagerFlag"))
      End Get
   End Property
   Public Overridable ReadOnly Property [CusSegmentControlId] As Long Implements CALNENIX.API.WebInfo.IWebCustomerSegmentControlView.[CusSegmentControlId]
      Get
         ' CLng gives 0 when Getter returns Nothing.
         Return CLng(Getter("CusSegmentControlId"))
      End Get
   End Property

   ''' <summary>
   ''' Shared, so binding code can get the column layout without an instance.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection 
      ' Maps the interface to its API type, keeps only properties marked Bindable(True), then
      ' sorts them. Sort places the 19 listed names first, in the given order that mirrors the
      ' interface, and places any remaining descriptors after them alphabetically.
      Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IWebCustomerSegmentControlView)), {New System.ComponentModel.BindableAttribute(True)}).Sort( _
       {"OrganizationId","OrganizationUnitId","SegmentRuleCode","SegmentQualifier1","SegmentQualifier2","SegmentDescription","SegmentActualDescription","Subsystem","SegmentOwnerMasterCustomerId","SegmentOwnerSubCustomerId","ReadOnlyFlag","CanAddMemberFlag","CanRemoveMemberFlag","CanPlaceOrderFlag","MasterCustomerId","SubCustomerId","CanEditSegmentOwnerFlag","CanAssignGroupManagerFlag","CusSegmentControlId"}) 
   End Function
   End Class
End Namespace
