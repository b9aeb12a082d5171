' A read-only business object that exposes advertising ad-page figures for one subscription issue.
' Each property asks the base class Getter for a value by column name and converts it to the
' property's type. The constructors pass straight to the base BusinessObject, whether building an
' empty object, one attached to a collection, one from a DataRow, one from a schema, or one during
' deserialization. ContainerType names the list type that holds these objects, and
' PropertyDescriptors returns the bindable properties in a fixed column order.
Imports System.ComponentModel
Namespace SubscriptionInfo
<System.Serializable(), _
Description("Subscription Issue Advertising Ad Pages View") > _
Public Class SubscriptionIssueAdvertisingAdPagesView : Inherits CALNENIX.API.Core.BusinessObject : Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Attaches to a collection with no row, passing Nothing as the row to the base constructor.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Tells the base class which collection type holds these objects.
            Return GetType(SubscriptionIssueAdvertisingAdPagesViewList)
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
    End Property   
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
    End Property   
    Public Overridable ReadOnly Property MediaCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.MediaCode
        Get
            Return DirectCast(Getter("MediaCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property
    ''' <summary>
    ''' Reads the same MediaCode column as MediaCode but passes True to Getter and returns a String.
    ''' Unlike the other properties, it is not Overridable.
    ''' </summary>
    Public ReadOnly Property MediaCodeString() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.MediaCodeString
        Get
            Return CStr(Getter("MediaCode", True))
        End Get
    End Property   
    Public Overridable ReadOnly Property ProductId() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.ProductId
        Get
            ' The keys such as ProductId, IssueSeq and SupplementSeq are all converted with CLng
            ' from whatever Getter returns.
            Return CLng(Getter("ProductId"))
        End Get
    End Property   
    Public Overridable ReadOnly Property IssueSeq() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.IssueSeq
        Get
            Return CLng(Getter("IssueSeq"))
        End Get
    End Property   
    Public Overridable ReadOnly Property SupplementSeq() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.SupplementSeq
        Get
            Return CLng(Getter("SupplementSeq"))
        End Get
    End Property   
    Public Overridable ReadOnly Property ClassifiedAdPages() As Decimal Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.ClassifiedAdPages
        Get
            ' Page counts are Decimal, so they can hold fractional pages.
            Return CDec(Getter("ClassifiedAdPages"))
        End Get
    End Property   
    Public Overridable ReadOnly Property DisplayAdPages() As Decimal Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView.DisplayAdPages
        Get
            Return CDec(Getter("DisplayAdPages"))
        End Get
    End Property   

    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim result As System.ComponentModel.PropertyDescriptorCollection
        Dim props As String()
        Dim attrs As System.Attribute()

        ' ReDim props(7) makes eight slots, indexes 0 to 7, one for each name below.
        ' MediaCodeString is not among them.
        ReDim props(7)
        ReDim attrs(0)

        props(0) = "OrganizationId"
        props(1) = "OrganizationUnitId"
        props(2) = "MediaCode"
        props(3) = "ProductId"
        props(4) = "IssueSeq"
        props(5) = "SupplementSeq"
        props(6) = "ClassifiedAdPages"
        props(7) = "DisplayAdPages"

        attrs(0) = New System.ComponentModel.BindableAttribute(True)

        ' Only properties marked BindableAttribute(True) are taken from the cache for the API type
        ' mapped to the interface.
        result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView)), attrs)
        ' Sort(props) returns a new collection in the order of the names array, and any remaining
        ' descriptors follow in alphabetical order.
        Return result.Sort(props)

    End Function

End Class
End Namespace
