Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Utilities.Updates
Imports CALNENIX.API.ProductInfo


Namespace ProductInfo
''' <summary>
''' Schedule detail rows, each covering a band of units from the basis date. Validation expects each
''' row to end one unit before the following row begins.
''' </summary>
<Serializable()>
Public Class ProductCancelFeeScheduleDetails
    Inherits CALNENIX.API.Generated.ProductInfo.ProductCancelFeeScheduleDetails

    'VALIDATION************************************************************************************************************************************
#Region "Validation"
#Region "Constructors"

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks>
    ''' This constructor is used when unserializing this object.
    ''' </remarks>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo,
                   ByVal context As Runtime.Serialization.StreamingContext)

        'This constructor is necessary so that child collections automatically get serialized and unserialized
        'as perspectives are passed between client and server code. See comment in generated constructor
        'in the generated code for why this doesn't always happen automatically.

        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'Just call the generated default constructor.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        'Just call the generated constructor.
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks>
    ''' This constructor must be public. It is used when creating a child collection.
    ''' </remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        'Just call the generated default constructor.
        MyBase.New(Name, ParentObject)

    End Sub

#End Region
    ''' <summary>
    ''' Fills any zero maximum with the following row's minimum minus one. Take rows with minimums
    ''' 0, 10 and 30 and all maximums zero: they become 0 to 9, 10 to 29, and 30 with its maximum
    ''' left unchanged. A nonzero maximum is kept. Nothing is filled when the following row's
    ''' minimum is zero.
    ''' </summary>
    Private Sub SetMaxUnitsFromBasisDate()
        Dim pPreviousMin As Integer = 0

        'start with the last and work your way up so that you can
        'set the max units from basis date
        For pIndex As Integer = Me.Count - 1 To 0 Step -1
            Dim pCurDetail As IProductCancelFeeScheduleDetail = Me(pIndex)

            If pPreviousMin <> 0 AndAlso pCurDetail.MaximumUnitsToBasisDate = 0 Then
                pCurDetail.MaximumUnitsToBasisDate = pPreviousMin - 1
            End If
            pPreviousMin = CInt(pCurDetail.MinimumUnitsFromBasisDate)

        Next

    End Sub

    ''' <summary>
    ''' Walking from the last row, this reports the first row whose maximum is not the following
    ''' row's minimum minus one. The loop stops there, so one pass raises at most one such issue.
    ''' The position passed to the issue is one-based.
    ''' </summary>
    Private Sub ValidateMinMaxValue()
        Dim pPrevMin As Integer = 0
        Dim pValidate As Boolean = False
        ' Runs first so that rows still holding a zero maximum get filled before they are checked.
        SetMaxUnitsFromBasisDate()
        For pInd As Integer = Me.Count - 1 To 0 Step -1
            Dim pCurDetail As IProductCancelFeeScheduleDetail = Me(pInd)
            ' The last row is never checked, and neither is a row whose following row has a
            ' minimum of zero.
            If pPrevMin <> 0 Then
                pValidate = pCurDetail.MaximumUnitsToBasisDate <> pPrevMin - 1
                InvalidMinimumUnitsFromBasisDateIssue.Assert(pValidate, Me(pInd), pInd + 1)
                If pValidate Then Exit For
            End If
            pPrevMin = CInt(pCurDetail.MinimumUnitsFromBasisDate)
        Next

    End Sub

    ''' <summary>
    ''' Base validation runs before the unit band check.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
        MyBase.Validate()
        ValidateMinMaxValue()
        Return Me.IsValid
    End Function


#End Region


End Class
End Namespace
