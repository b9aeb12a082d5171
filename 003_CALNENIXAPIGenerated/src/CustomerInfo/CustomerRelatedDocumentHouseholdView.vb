' Exposes a read-only, serializable view that pairs one customer-related document with a household
' member, each property returning the base business object's value for the field of the same name
' through Getter. Instances can be created empty, from a schema, inside a container collection
' with or without a data row, or from serialization data, and every constructor simply forwards to
' the base class. The shared PropertyDescriptors function returns the bindable properties of the
' API type mapped to the interface, arranged in a fixed field order.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.Shared
Imports System.ComponentModel


Namespace CustomerInfo
<Serializable, Global.System.ComponentModel.Description("Customer Related Document Household View")>
Public Class CustomerRelatedDocumentHouseholdView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView
    #Region "Constructors"

    Public Sub New()
        MyBase.New
    End Sub


    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Row is passed as Nothing, so the object is attached to Container with no data row
        ' supplied.
        MyBase.New(Container, Nothing)
    End Sub


    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub


    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' Deserialization constructor that hands the saved state to the base class, which lets the
    ''' Serializable object be rebuilt.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    #End Region

    ''' <summary>
    ''' Reports CustomerRelatedDocumentHouseholdViewList as the collection type that holds these
    ''' objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CustomerRelatedDocumentHouseholdViewList)
        End Get
    End Property

    ''' <summary>
    ''' Each property below has a getter only, and Getter's type argument fixes the returned type
    ''' for the named field.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.CustomerHouseholdMemberId
    		Get
    		    Return Getter(Of Long)("CustomerHouseholdMemberId")
    		End Get
    	End Property

    Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.CustomerHouseholdId
    		Get
    		    Return Getter(Of String)("CustomerHouseholdId")
    		End Get
    	End Property

    Public Overridable ReadOnly Property LastFirstName() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.LastFirstName
    		Get
    		    Return Getter(Of String)("LastFirstName")
    		End Get
    	End Property

    Public Overridable ReadOnly Property CustomerRelatedDocumentId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.CustomerRelatedDocumentId
    		Get
    		    Return Getter(Of Long)("CustomerRelatedDocumentId")
    		End Get
    	End Property

    Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.MasterCustomerId
    		Get
    		    Return Getter(Of String)("MasterCustomerId")
    		End Get
    	End Property

    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.SubCustomerId
    		Get
    		    Return Getter(Of Integer)("SubCustomerId")
    		End Get
    	End Property

    Public Overridable ReadOnly Property RelatedDocumentCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.RelatedDocumentCode
    		Get
    		    ' Getter is asked for the concrete Code type, while the property exposes it as the
    		    ' ICode interface.
    		    Return Getter(Of Code)("RelatedDocumentCode")
    		End Get
    	End Property
        ''' <summary>
        ''' Reads the same RelatedDocumentCode field as a String, passing True as Getter's second
        ''' argument. It is not part of the interface, so callers reach it only through this class.
        ''' </summary>
        Public ReadOnly Property RelatedDocumentCodeString() As String 
        		Get
        		    Return Getter(Of String)("RelatedDocumentCode", True)
        		End Get
        	End Property

    Public Overridable ReadOnly Property RelatedDocumentSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.RelatedDocumentSubcode
    		Get
    		    Return Getter(Of Code)("RelatedDocumentSubcode")
    		End Get
    	End Property
        ''' <summary>
        ''' String form of RelatedDocumentSubcode, read the same way as RelatedDocumentCodeString.
        ''' </summary>
        Public ReadOnly Property RelatedDocumentSubcodeString() As String 
        		Get
        		    Return Getter(Of String)("RelatedDocumentSubcode", True)
        		End Get
        	End Property

    Public Overridable ReadOnly Property RelatedDocumentDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.RelatedDocumentDescription
    		Get
    		    Return Getter(Of String)("RelatedDocumentDescription")
    		End Get
    	End Property

    Public Overridable ReadOnly Property RelatedDocumentPath() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.RelatedDocumentPath
    		Get
    		    Return Getter(Of String)("RelatedDocumentPath")
    		End Get
    	End Property

    Public Overridable ReadOnly Property RelatedDocumentDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.RelatedDocumentDate
    		Get
    		    Return Getter(Of Date)("RelatedDocumentDate")
    		End Get
    	End Property

    Public Overridable ReadOnly Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.Comments
    		Get
    		    Return Getter(Of String)("Comments")
    		End Get
    	End Property

    Public Overridable ReadOnly Property RelatedDocumentYear() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView.RelatedDocumentYear
    		Get
    		    Return Getter(Of Integer)("RelatedDocumentYear")
    		End Get
    	End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Field names in the order the returned descriptors should follow. Keep this list in step
        ' with the properties when fields are added or renamed.
        Dim Properties() As String = { "CustomerHouseholdMemberId", "CustomerHouseholdId", "LastFirstName", "CustomerRelatedDocumentId", "MasterCustomerId", "SubCustomerId", "RelatedDocumentCode", "RelatedDocumentSubcode", "RelatedDocumentDescription", "RelatedDocumentPath", "RelatedDocumentDate", "Comments", "RelatedDocumentYear" }
        ' Only properties carrying Bindable(True) are requested.
        Dim Attributes() As Attribute = {
                        New Global.System.ComponentModel.BindableAttribute(True)
        }
        ' PropertyDescriptorCollection.Sort with a name array places the named descriptors first,
        ' in the array's order, and sorts any others alphabetically after them. For example,
        ' CustomerHouseholdMemberId comes first and RelatedDocumentYear comes last among the named
        ' ones.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView)), Attributes).Sort(Properties)
    End Function

End Class
End Namespace
