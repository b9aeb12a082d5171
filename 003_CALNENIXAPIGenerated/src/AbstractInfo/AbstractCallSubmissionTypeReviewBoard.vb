' A review-board record is tied to an organization, organization unit, abstract call code and
' submission type, and is held as a business object on the BusinessObject base. Every property
' passes its own name to the base Getter or Setter and converts the result to its declared type.
' Audit fields, the concurrency id and two related objects are exposed read-only. The shared
' PropertyDescriptors function gives data binding the bindable properties in a fixed column order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AbstractInfo
''' <summary>
''' Abstract Call Submission Type Review Board
''' </summary>
<Serializable()>
<System.ComponentModel.Description("Abstract Call Submission Type Review Board")>
Public Class AbstractCallSubmissionTypeReviewBoard
	Inherits BusinessObject
	Implements IAbstractCallSubmissionTypeReviewBoard

#Region "Constructors"
    ''' <summary>
    ''' Builds the object through the base parameterless constructor, with no container, row or
    ''' schema supplied.
    ''' </summary>
    Public Sub New()
		MyBase.New()
    End Sub

	''' <summary>
	''' Passes Nothing for the row, so only the owning collection is supplied.
	''' </summary>
	Public Sub New(Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
    End Sub

	''' <summary>
	''' Links the object to its owning collection and to the DataRow that is passed in.
	''' </summary>
	Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
		MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, without a container or row.
    ''' </summary>
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

''' <summary>
''' This (SerializationInfo, StreamingContext) signature is the one .NET deserialization calls for
''' ISerializable types, so keep it unchanged.
''' </summary>
Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

#Region "Children"

    ''' <summary>
    ''' Names the collection class that holds instances of this type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type 
		Get
			Return GetType(AbstractCallSubmissionTypeReviewBoards)
		End Get
	End Property

#End Region

    ''' <summary>
    ''' Each property key must match its property name, and the string in PropertyDescriptors,
    ''' exactly; renaming a property means changing all three. CLng turns Nothing into 0.
    ''' </summary>
    Public Overridable Property AbstractCallSubmissionTypeReviewBoardId() As Long Implements IAbstractCallSubmissionTypeReviewBoard.AbstractCallSubmissionTypeReviewBoardId
        Get
            Return CLng(Getter("AbstractCallSubmissionTypeReviewBoardId"))
        End Get
        Set(Value As Long)
            Setter("AbstractCallSubmissionTypeReviewBoardId", Value)
        End Set
    End Property

    ''' <summary>
    ''' CStr returns Nothing when Getter returns Nothing, so callers must allow for a missing string
    ''' value.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements IAbstractCallSubmissionTypeReviewBoard.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements IAbstractCallSubmissionTypeReviewBoard.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property AbstractCallCode() As String Implements IAbstractCallSubmissionTypeReviewBoard.AbstractCallCode
        Get
            Return CStr(Getter("AbstractCallCode"))
        End Get
        Set(Value As String)
            Setter("AbstractCallCode", Value)
        End Set
    End Property

    Public Overridable Property SubmissionTypeCode() As String Implements IAbstractCallSubmissionTypeReviewBoard.SubmissionTypeCode
        Get
            Return CStr(Getter("SubmissionTypeCode"))
        End Get
        Set(Value As String)
            Setter("SubmissionTypeCode", Value)
        End Set
    End Property

    Public Overridable Property ReviewBoard() As String Implements IAbstractCallSubmissionTypeReviewBoard.ReviewBoard
        Get
            Return CStr(Getter("ReviewBoard"))
        End Get
        Set(Value As String)
            Setter("ReviewBoard", Value)
        End Set
    End Property

    Public Overridable Property Description() As String Implements IAbstractCallSubmissionTypeReviewBoard.Description
        Get
            Return CStr(Getter("Description"))
        End Get
        Set(Value As String)
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements IAbstractCallSubmissionTypeReviewBoard.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields have no setter, so callers cannot change them through this class. CDate
    ''' turns Nothing into the default Date value.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements IAbstractCallSubmissionTypeReviewBoard.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedBy() As String Implements IAbstractCallSubmissionTypeReviewBoard.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IAbstractCallSubmissionTypeReviewBoard.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IAbstractCallSubmissionTypeReviewBoard.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    ''' ConcurrencyId is read-only, so it can only change through code outside this class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAbstractCallSubmissionTypeReviewBoard.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' The child collection comes from the same named Getter. DirectCast passes Nothing through but
    ''' throws InvalidCastException if the value has another type.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewBoardMembers() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMembers Implements IAbstractCallSubmissionTypeReviewBoard.AbstractCallSubmissionTypeReviewBoardMembers
        Get
            Return DirectCast(Getter("AbstractCallSubmissionTypeReviewBoardMembers"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMembers)
        End Get
    End Property

    ''' <summary>
    ''' The related submission type record is fetched by name in the same way and is cast to its
    ''' interface.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType Implements IAbstractCallSubmissionTypeReviewBoard.AbstractCallSubmissionTypeInfo
        Get
            Return DirectCast(Getter("AbstractCallSubmissionTypeInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
        End Get
    End Property

    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' New String(12) gives an upper bound of 12, so the array holds 13 names; their order sets
        ' the column order.
        Dim props() As String = New String(12) {"AbstractCallSubmissionTypeReviewBoardId", "OrganizationId", "OrganizationUnitId", "AbstractCallCode", "SubmissionTypeCode", "ReviewBoard", "Description", "Comments", "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId"}
        Dim _b As System.ComponentModel.PropertyDescriptorCollection = Nothing
        ' A one-element filter array ensures only properties marked Bindable(True) are returned.
        Dim atts(0) As System.Attribute
        atts(0) = New System.ComponentModel.BindableAttribute(True)
        ' Resolves the concrete API type that implements the interface, then asks the type cache
        ' for its properties that match the filter.
        _b = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard)), atts)
        ' Sort puts the listed names first, in array order. Any other returned property, such as
        ' either navigation property if it is bindable, follows in alphabetical order.
        Return _b.Sort(props)
    End Function

End Class
End Namespace
