' Business object for one detail row of a marketing map function. Its allowed values and writable
' fields depend on the parent map function: when the parent implements IMarketingMapFunction it
' supplies subsystem, type and function type code, and otherwise all three read as empty strings.
' Subsystem and type filter the application codes behind MappedValueList, which the MappedValue
' setter checks against. The function type code decides whether SourceData or the low/high range
' may be written.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations

Namespace MarketingInfo
<Serializable()> Public Class MarketingMapFunctionDetail
    Inherits CALNENIX.API.Generated.MarketingInfo.MarketingMapFunctionDetail

    ''' <summary>
    ''' Compared with the parent's function type code: RANGE unlocks the low and high values, and
    ''' VALUE unlocks SourceData.
    ''' </summary>
    Protected Const consRANGE As String = "RANGE"
    Protected Const consVALUE As String = "VALUE"


    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
        ' Only this constructor, which creates a new row in a container, draws a fresh id from the
        ' application number sequence keyed by table and column name; the other constructors
        ' assign no id here.
        Me.MarketingMapFunctionDetailId = GenerateNextMapFucntionDetailID()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Private Function GenerateNextMapFucntionDetailID() As String
        Return CStr(App.NextNumber("MKT_MAP_FUNCTION_DETAIL", "MKT_MAP_FUNCTION_DETAIL_ID"))
    End Function

#Region "Properties"

    Private ReadOnly Property Subsystem() As String
        Get
            If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is IMarketingMapFunction Then
                Return CType(Me.ParentObject, IMarketingMapFunction).SubsystemString
            Else
                Return ""
            End If
        End Get
    End Property

    Private ReadOnly Property Type() As String
        Get
            If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is IMarketingMapFunction Then
                Return CType(Me.ParentObject, IMarketingMapFunction).TypeString
            Else
                Return ""
            End If
        End Get
    End Property

    Private ReadOnly Property MapFunctionTypeCode() As String
        Get
            If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is IMarketingMapFunction Then
                Return CType(Me.ParentObject, IMarketingMapFunction).MapFunctionTypeCodeString
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on every read by filling the ApplicationCodes whose Subsystem and Type
    ''' match the parent's and whose ActiveFlag is Y, then copying each code and its description.
    ''' </summary>
    Public Overrides ReadOnly Property MappedValueList() As ICodeList
        Get
            Dim apl As CALNENIX.API.ApplicationInfo.IApplicationCode
            Dim appc As CALNENIX.API.ApplicationInfo.IApplicationCodes
            Dim appcl As ICodeList
            appcl = New CALNENIX.API.Core.CodeList
            appc = CType(GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCodes"), CALNENIX.API.ApplicationInfo.IApplicationCodes)
            With appc
                .FillMode = CollectionFillModeEnum.ActiveOnly
                'Defect-3599 Products available for Value substitution rule for Sales Rebates
                .Filter.Add("Subsystem", Subsystem)
                .Filter.Add("Type", Type)
                .Filter.Add("ActiveFlag", "Y")
                'Defect-3599 end
                .Fill()
            End With

            For Each apl In appc
                Call appcl.Add(apl.Code, apl.Description)
            Next

            Return appcl
        End Get
    End Property

#End Region

#Region "Validation"

    Public Overrides Property MappedValue() As String
        Get
            Return MyBase.MappedValue
        End Get
        Set(ByVal value As String)
            MyBase.MappedValue = value
            ' The value is stored first, and then InvalidMappedValueIssue is raised if the value
            ' is missing from MappedValueList, so a bad value stays on the object but is flagged;
            ' each set runs the code query again.
            ValidationIssues.Assert(Not MappedValueList.Contains(value), New InvalidMappedValueIssue(Me))
        End Set
    End Property

    Public Overrides Property SourceData() As String
        Get
            Return MyBase.SourceData
        End Get
        Set(ByVal value As String)
            ' Clearing is always accepted, but other text is stored only under a VALUE function.
            ' Otherwise the old value stays and WritableForValueInfo is raised; for example,
            ' setting "ABC" under a RANGE function leaves SourceData unchanged.
            If value = "" Or MapFunctionTypeCode = consVALUE Then
                MyBase.SourceData = value
                ValidationIssues.Remove(New WritableForValueInfo(Me))
            Else
                ValidationIssues.Add(New WritableForValueInfo(Me))
            End If
        End Set
    End Property

    Public Overrides Property SourceHighValue() As Decimal
        Get
            Return MyBase.SourceHighValue
        End Get
        Set(ByVal value As Decimal)
            ' This follows the same pattern for RANGE: zero always goes through, and a non-zero
            ' value is kept only under RANGE. The low and high setters share WritableForRangeInfo,
            ' so a later accepted write to either one removes it.
            If value = 0 Or MapFunctionTypeCode = consRANGE Then
                MyBase.SourceHighValue = value
                ValidationIssues.Remove(New WritableForRangeInfo(Me))
            Else
                ValidationIssues.Add(New WritableForRangeInfo(Me))
            End If
        End Set
    End Property

    Public Overrides Property SourceLowValue() As Decimal
        Get
            Return MyBase.SourceLowValue
        End Get
        Set(ByVal value As Decimal)
            If value = 0 Or MapFunctionTypeCode = consRANGE Then
                MyBase.SourceLowValue = value
                ValidationIssues.Remove(New WritableForRangeInfo(Me))
            Else
                ValidationIssues.Add(New WritableForRangeInfo(Me))
            End If
        End Set
    End Property

    Public Overrides Sub Validate()
        MyBase.Validate()
        ' Flagged only for RANGE functions when low exceeds high, for example low 10 and high 5;
        ' equal bounds pass.
        Me.ValidationIssues.Assert(MapFunctionTypeCode = consRANGE AndAlso SourceLowValue > SourceHighValue,
                                   New SourceLowMustNotBeGreaterThanSourceHighIssue(Me))

    End Sub

#End Region

End Class
End Namespace
