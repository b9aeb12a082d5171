' Represents one award program reviewer as a business object whose values are held by the
' BusinessObject base, mostly in a data row. Most properties pass a column name to the base Getter
' and Setter, so reads and writes go straight through to that stored value. The two code
' properties each have a string twin whose setter looks the text up in the current code's List.
' The five contact and name values are Friend fields that this class only reads, so they stay
' String.Empty unless other code in the assembly assigns them. PropertyDescriptors supplies the
' bindable properties in a fixed order.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports System.Data

Namespace AwardInfo

    ''' <summary>
    '''Base data object class for IAwardProgramReviewer interface.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Award Program Reviewer")> _
    Public Class AwardProgramReviewer
        Inherits BusinessObject
        Implements IAwardProgramReviewer

        '=================================================================
        'Backs properties with the same name and no underscore
        '=================================================================
        Friend _ReviewerPrimaryEmail As String = String.Empty
        ''' <summary>
        ''' Like the field above it, this field starts as String.Empty rather than Nothing, so a
        ''' caller reading the property never gets Nothing before the field is assigned.
        ''' </summary>
        Friend _ReviewerPrimaryPhone As String = String.Empty
        Friend _ReviewerLastFirstName As String = String.Empty
        Friend _ReviewerLabelName As String = String.Empty
        ''' <summary>
        ''' Nothing in this class assigns this field; only code in the same assembly can, because it
        ''' is Friend.
        ''' </summary>
        Friend _PrimaryEmployerName As String = String.Empty
#Region " Constructors "
        ''' <summary>
        ''' Initializes a new instance of the AwardProgramReviewer class. This constructor is for client side code.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' No container, row or schema is passed, so the instance starts detached and all setup
            ' is left to the parameterless base constructor.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the AwardProgramReviewer class in the specified container. If Row is nothing a new row will be added to the Table of the container collection this object will belong to.
        ''' </summary>
        ''' <param name="Container">The collection this object will belong to.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Typing Nothing as DataRow makes the compiler pick the base constructor that takes a
            ' container and a row, instead of resolving the call with an untyped Nothing.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the AwardProgramReviewer class in the specified container using the specified DataRow.
        ''' </summary>
        ''' <param name="Container">The collection that this object will belong to.</param>
        ''' <param name="Row">The data row to read values from. If values are empty or missing the default values will be loaded into this instance. If values are not valid an exception will be thrown.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' Any check on the row's values happens in the base constructor; this class adds no
            ' checks of its own.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of an unattached AwardProgramReviewer class based on the specified schema.
        ''' </summary>
        ''' <param name="Schema">A schema object that contains the table strucure for this instance.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Schema As ISchema)
            ' Passes the schema to the base as the only source of table structure; no container is
            ' involved.
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Creates and initializes an instance from serialized data
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Everything is restored by the base from info and context. The five Friend fields are
            ' not read from info, so they end up as String.Empty after deserialization.
            MyBase.New(info, context)
        End Sub
#End Region
        ''' <summary>
        ''' Overrides the base member so that this class reports which collection type holds its
        ''' instances.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(AwardProgramReviewers)
            End Get
        End Property

#Region " Public Get/Set "
        Public Overridable Property OrganizationId As String Implements IAwardProgramReviewer.OrganizationId
            Get
                ' Getter returns Object, and CType converts it to String. If the value is Nothing,
                ' the property also returns Nothing.
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        Public Overridable Property OrganizationUnitId As String Implements IAwardProgramReviewer.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        Public Overridable Property AwardReviewerId As Long Implements IAwardProgramReviewer.AwardReviewerId
            Get
                ' If Getter returns Nothing, CType yields 0 for a Long, so a missing value reads
                ' as 0 and not as an error.
                Return CType(Getter("AwardReviewerId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("AwardReviewerId", Value)
            End Set
        End Property
        Public Overridable Property AwardId As Long Implements IAwardProgramReviewer.AwardId
            Get
                Return CType(Getter("AwardId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("AwardId", Value)
            End Set
        End Property
        Public Overridable Property MasterCustomerId As String Implements IAwardProgramReviewer.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property
        ''' <summary>
        ''' This is the only numeric ID stored as Integer; the other IDs here are Long, so values
        ''' outside the Integer range cannot round-trip.
        ''' </summary>
        Public Overridable Property SubCustomerId As Integer Implements IAwardProgramReviewer.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property
        Public Overridable Property ReviewerStatusCode As ICode Implements IAwardProgramReviewer.ReviewerStatusCode
            Get
                Return CType(Getter("ReviewerStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ReviewerStatusCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Declared Overloads rather than Overridable, so unlike the ICode property, subclasses
        ''' cannot override this string form.
        ''' </summary>
        Public Overloads Property ReviewerStatusCodeString As String Implements IAwardProgramReviewer.ReviewerStatusCodeString
            Get
                ' Reads the same column as ReviewerStatusCode but passes True as the extra Getter
                ' argument, then converts the result to String.
                Return CType(Getter("ReviewerStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' The lookup goes through the current ReviewerStatusCode's List, so a code object
                ' must already be present before this setter is used. The result is then stored
                ' through the ICode property, which means it takes the same Setter path.
                ReviewerStatusCode = ReviewerStatusCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property ReviewStageCode As ICode Implements IAwardProgramReviewer.ReviewStageCode
            Get
                Return CType(Getter("ReviewStageCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ReviewStageCode", Value)
            End Set
        End Property
        Public Overloads Property ReviewStageCodeString As String Implements IAwardProgramReviewer.ReviewStageCodeString
            Get
                ' Like ReviewerStatusCodeString, this reads the ReviewStageCode column with the
                ' extra True argument and returns the value as text.
                Return CType(Getter("ReviewStageCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up in the List of the current ReviewStageCode, so the stage code
                ' must not be Nothing when this setter runs.
                ReviewStageCode = ReviewStageCode.List(Value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' The audit values from here through ConcurrencyId have no setter, so callers can only
        ''' read them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IAwardProgramReviewer.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn As Date Implements IAwardProgramReviewer.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy As String Implements IAwardProgramReviewer.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn As Date Implements IAwardProgramReviewer.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAwardProgramReviewer.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property
        ''' <summary>
        ''' The reviewer customer, review process and award objects are all fetched by name through
        ''' Getter. None of them is in the list built by PropertyDescriptors.
        ''' </summary>
        Public Overridable ReadOnly Property Reviewer As API.CustomerInfo.ICustomer Implements IAwardProgramReviewer.Reviewer
            Get
                Return CType(Getter("Reviewer"), API.CustomerInfo.ICustomer)
            End Get
        End Property
        ''' <summary>
        ''' This property returns the Friend field, not the row, so a Setter call never changes its
        ''' value.
        ''' </summary>
        Public Overridable ReadOnly Property ReviewerPrimaryEmail As String Implements IAwardProgramReviewer.ReviewerPrimaryEmail
            Get
                Return _ReviewerPrimaryEmail
            End Get
        End Property
        Public Overridable ReadOnly Property ReviewerPrimaryPhone As String Implements IAwardProgramReviewer.ReviewerPrimaryPhone
            Get
                Return _ReviewerPrimaryPhone
            End Get
        End Property
        Public Overridable ReadOnly Property ReviewerLastFirstName As String Implements IAwardProgramReviewer.ReviewerLastFirstName
            Get
                Return _ReviewerLastFirstName
            End Get
        End Property
        Public Overridable ReadOnly Property ReviewerLabelName As String Implements IAwardProgramReviewer.ReviewerLabelName
            Get
                Return _ReviewerLabelName
            End Get
        End Property
        Public Overridable Property AwardProgramAwardReviewProcessId As Long Implements IAwardProgramReviewer.AwardProgramAwardReviewProcessId
            Get
                Return CType(Getter("AwardProgramAwardReviewProcessId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("AwardProgramAwardReviewProcessId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Read-only. It comes back as whatever Getter returns under this name, cast to the process
        ''' interface.
        ''' </summary>
        Public Overridable ReadOnly Property ReviewProcessInfo As IAwardProgramAwardReviewProcess Implements IAwardProgramReviewer.ReviewProcessInfo
            Get
                Return CType(Getter("ReviewProcessInfo"), IAwardProgramAwardReviewProcess)
            End Get
        End Property
        Public Overridable ReadOnly Property AwardInfo As IAwardProgram Implements IAwardProgramReviewer.AwardInfo
            Get
                Return CType(Getter("AwardInfo"), IAwardProgram)
            End Get
        End Property
        ''' <summary>
        ''' Like the other field-backed reviewer values, this stays String.Empty unless code in the
        ''' assembly sets the Friend field.
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryEmployerName As String Implements IAwardProgramReviewer.PrimaryEmployerName
            Get
                Return _PrimaryEmployerName
            End Get
        End Property
#End Region

#Region " Property Schema "
        ''' <summary>
        ''' Shadows hides any base member with the same name, so calls made through this type return
        ''' this class's ordered list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The order of this array sets the order of the result. Properties not named here,
            ' such as the string twins, are not placed by it.
            Dim Props() As String = New String() {"OrganizationId", "OrganizationUnitId", "AwardReviewerId", "AwardId", "MasterCustomerId", "SubCustomerId", "ReviewerStatusCode", "ReviewStageCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "AwardProgramAwardReviewProcessId"}
            ' Attr(0) declares an array with upper bound 0, which holds exactly one element: the
            ' Bindable(True) filter passed to GetProperties.
            Dim Attr(0) As Attribute : Attr(0) = New System.ComponentModel.BindableAttribute(True)
            ' Gets the properties of the API type resolved for IAwardProgramReviewer that match
            ' the filter. PropertyDescriptorCollection.Sort then puts the names from Props first,
            ' in array order, and sorts any others after them by name.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAwardProgramReviewer)), Attr).Sort(Props)
        End Function
#End Region
    End Class

End Namespace
