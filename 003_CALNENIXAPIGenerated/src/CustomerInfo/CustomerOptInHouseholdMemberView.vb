' Read-only business object for one household member's opt-in record, where each data property
' reads a named field through the inherited Getter and returns it as its declared type. The
' constructors only forward to Core.BusinessObject, so an instance can start empty, belong to a
' collection with or without a DataRow, be built from a schema, or be rebuilt from serialization
' data. ContainerType links instances to CustomerOptInHouseholdMemberViewList. PropertyDescriptors
' gives data binding a fixed column order for the interface's properties.
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

''' <summary>
''' Serializable together with the SerializationInfo constructor lets instances travel through .NET
''' serialization, with the base class restoring the state.
''' </summary>
<Serializable>
<System.ComponentModel.Description("Customer Opt In Household Member View")>
Public Class CustomerOptInHouseholdMemberView
    Inherits Core.BusinessObject
    Implements ICustomerOptInHouseholdMemberView

#Region "constructors"

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(Container As Core.IBusinessObjectCollection)
        ' Nothing is passed as the row, so the object is attached to the collection without any
        ' backing data at construction.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As Core.IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New( Schema As Core.ISchema )
        MyBase.New( Schema )
    End Sub

    ''' <summary>
    ''' Used when deserializing; the stored info and context go straight to the base constructor, so
    ''' no fields are restored here.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "framework methods"
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' The list type that holds instances of this view.
            Return GetType(CustomerOptInHouseholdMemberViewList)
        End Get
    End Property
#End Region

#Region "properties"

    Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements ICustomerOptInHouseholdMemberView.CustomerHouseholdMemberId
        Get
            ' No conversion or check happens here; the stored field value is handed back as Long,
            ' so any failure to convert surfaces on this read.
            Return Getter("CustomerHouseholdMemberId")
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements ICustomerOptInHouseholdMemberView.CustomerHouseholdId
        Get
            Return Getter("CustomerHouseholdId")
        End Get
    End Property

    Public Overridable ReadOnly Property LastFirstName() As String Implements ICustomerOptInHouseholdMemberView.LastFirstName
        Get
            Return Getter("LastFirstName")
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId() As String Implements ICustomerOptInHouseholdMemberView.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements ICustomerOptInHouseholdMemberView.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
    End Property

    Public Overridable ReadOnly Property MasterCustomerId() As String Implements ICustomerOptInHouseholdMemberView.MasterCustomerId
        Get
            Return Getter("MasterCustomerId")
        End Get
    End Property

    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements ICustomerOptInHouseholdMemberView.SubCustomerId
        Get
            Return Getter("SubCustomerId")
        End Get
    End Property

    Public Overridable ReadOnly Property OptionTypeCode() As Core.ICode Implements ICustomerOptInHouseholdMemberView.OptionTypeCode
        Get
            ' CType throws an InvalidCastException if the stored value is not Nothing and does not
            ' implement Core.ICode.
            Return CType(Getter("OptionTypeCode"), Core.ICode)
        End Get
    End Property

    ''' <summary>
    ''' Not Overridable and not on the interface, so it is left out of the descriptor order set in
    ''' PropertyDescriptors.
    ''' </summary>
    Public ReadOnly Property OptionTypeCodeString() As String
        Get
            ' Reads the same OptionTypeCode field as above but passes True as the second argument
            ' and returns a String instead of casting to ICode.
            Return Getter("OptionTypeCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property OptionShortName() As String Implements ICustomerOptInHouseholdMemberView.OptionShortName
        Get
            Return Getter("OptionShortName")
        End Get
    End Property

    Public Overridable ReadOnly Property OptionShortSubname() As String Implements ICustomerOptInHouseholdMemberView.OptionShortSubname
        Get
            Return Getter("OptionShortSubname")
        End Get
    End Property

    Public Overridable ReadOnly Property OptionDescription() As String Implements ICustomerOptInHouseholdMemberView.OptionDescription
        Get
            Return Getter("OptionDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property OptedInFlag() As Boolean Implements ICustomerOptInHouseholdMemberView.OptedInFlag
        Get
            Return Getter("OptedInFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property OptedInDate() As Date Implements ICustomerOptInHouseholdMemberView.OptedInDate
        Get
            Return Getter("OptedInDate")
        End Get
    End Property

    Public Overridable ReadOnly Property OptInExpirationDate() As Date Implements ICustomerOptInHouseholdMemberView.OptInExpirationDate
        Get
            Return Getter("OptInExpirationDate")
        End Get
    End Property

    Public Overridable ReadOnly Property OptedOutDate() As Date Implements ICustomerOptInHouseholdMemberView.OptedOutDate
        Get
            Return Getter("OptedOutDate")
        End Get
    End Property

    Public Overridable ReadOnly Property OptOutReasonCode() As Core.ICode Implements ICustomerOptInHouseholdMemberView.OptOutReasonCode
        Get
            ' Same cast as OptionTypeCode: a stored value that is not Nothing and not an ICode
            ' throws on this read.
            Return CType(Getter("OptOutReasonCode"), Core.ICode)
        End Get
    End Property

    Public ReadOnly Property OptOutReasonCodeString() As String
        Get
            ' String counterpart of OptOutReasonCode, read with the same True flag as
            ' OptionTypeCodeString.
            Return Getter("OptOutReasonCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property Comments() As String Implements ICustomerOptInHouseholdMemberView.Comments
        Get
            Return Getter("Comments")
        End Get
    End Property

    Public Overridable ReadOnly Property DeliveryMethodCode() As String Implements ICustomerOptInHouseholdMemberView.DeliveryMethodCode
        Get
            Return Getter("DeliveryMethodCode")
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerOptInId() As Long Implements ICustomerOptInHouseholdMemberView.CustomerOptInId
        Get
            Return Getter("CustomerOptInId")
        End Get
    End Property

    Public Overridable ReadOnly Property DeliveryMethodCodeDesc() As String Implements ICustomerOptInHouseholdMemberView.DeliveryMethodCodeDesc
        Get
            Return Getter("DeliveryMethodCodeDesc")
        End Get
    End Property

#End Region

#Region "property descriptors"

    ''' <summary>
    ''' Asks App.TypeCache for the bindable properties of the API type mapped from
    ''' ICustomerOptInHouseholdMemberView, then reorders them to match the name list below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' In VB the number is the upper bound, so this is a one-element array.
        Dim attributes(0) As Attribute
        ' Upper bound 19 gives 20 slots, indexes 0 to 19. Adding a property to the interface means
        ' raising this bound and adding its name, or it is not placed in the fixed order.
        Dim properties(19) As String

        properties(0) = "CustomerHouseholdMemberId"
        properties(1) = "CustomerHouseholdId"
        properties(2) = "LastFirstName"
        properties(3) = "OrganizationId"
        properties(4) = "OrganizationUnitId"
        properties(5) = "MasterCustomerId"
        properties(6) = "SubCustomerId"
        properties(7) = "OptionTypeCode"
        properties(8) = "OptionShortName"
        properties(9) = "OptionShortSubname"
        properties(10) = "OptionDescription"
        properties(11) = "OptedInFlag"
        properties(12) = "OptedInDate"
        properties(13) = "OptInExpirationDate"
        properties(14) = "OptedOutDate"
        properties(15) = "OptOutReasonCode"
        properties(16) = "Comments"
        properties(17) = "DeliveryMethodCode"
        properties(18) = "CustomerOptInId"
        properties(19) = "DeliveryMethodCodeDesc"

        ' Only properties marked Bindable(True) pass the filter passed to GetProperties.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        Dim result As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(ICustomerOptInHouseholdMemberView)), attributes)
        ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
        ' first in array order, followed by any others in the default sort. For example,
        ' CustomerHouseholdMemberId comes first and DeliveryMethodCodeDesc twentieth.
        Return result.Sort(properties)
    End Function

#End Region


End Class

End Namespace
