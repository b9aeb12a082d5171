' Describes one field of a marketing list import map, located according to the parent map master's
' file format code. A fixed-width file ("f") uses start and end positions, a delimited file ("d")
' uses a source field order, and a fixed value can stand in for either. The position and order
' setters ignore values that don't fit the parent's format. Validate first zeroes the other
' format's locator, runs base validation, then raises issues for a missing locator, a reversed
' position range, and a fixed value combined with positions, order or a map function. Datatype
' reports the target column's type from the parent's prospect schema.
Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.Validation


Namespace MarketingInfo

  <Serializable()>
  Public Class MarketingListMapDetail
    Inherits Generated.MarketingInfo.MarketingListMapDetail

    ''' <summary>
    ''' Format codes compared with the parent's FileFormatCodeString; only the SourceFieldOrder
    ''' setter lower-cases the code before comparing.
    ''' </summary>
    Protected Const consFIXED As String = "f"
    Protected Const consDELIMITED As String = "d"
    Private _MarketingProspects As API.MarketingInfo.IMarketingProspects

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region "Properties"

#Region "FileFormatCode"

    ''' <summary>
    ''' Empty when the parent isn't a map master, which leaves the format-dependent setters and
    ''' checks below inert.
    ''' </summary>
    Private ReadOnly Property FileFormatCode() As String
      Get

        If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is API.MarketingInfo.IMarketingListMapMaster Then
          Return CType(ParentObject, API.MarketingInfo.IMarketingListMapMaster).FileFormatCodeString
        Else
          Return ""
        End If
      End Get
    End Property

#End Region

#End Region

#Region "Validate"

    ''' <summary>
    ''' Each Assert raises its issue when its condition is true. A fixed-format field needs either a
    ''' fixed value or a nonzero start or end position, and a delimited field needs either a fixed
    ''' value or a nonzero source order.
    ''' </summary>
    Private Sub ValidateRequiredFields()
      ' For Fixed format files
      ValidationIssues.Assert(FileFormatCode = consFIXED AndAlso ((FixedValue = "") And (FixedStartPosition = 0 And FixedEndPosition = 0)), New ListMapDetailRequiredFieldsForFixedIssue(Me))
      ' For Delimited format files
      ValidationIssues.Assert(FileFormatCode = consDELIMITED AndAlso ((FixedValue = "") And (SourceFieldOrder = 0)), New ListMapDetailRequiredFieldsForDelimitedIssue(Me))
    End Sub

    ''' <summary>
    ''' Writes through MyBase because the overriding setters ignore values for the format not in
    ''' use, so they couldn't zero it.
    ''' </summary>
    Private Sub ClearValues()
      If FileFormatCode = consFIXED Then
        MyBase.SourceFieldOrder = 0
      ElseIf FileFormatCode = consDELIMITED Then
        MyBase.FixedStartPosition = 0
        MyBase.FixedEndPosition = 0
      End If

    End Sub

    Private Sub ValidateFieldStartAndEndPosition()
      ' Flags a fixed-format field whose start exceeds its end, such as start 10 with end 5; equal
      ' positions pass.
      ValidationIssues.Assert(FileFormatCode = consFIXED And FixedStartPosition > FixedEndPosition, New FieldStartPositionGreaterThanEndPositionIssue(Me))
    End Sub

    Private Sub ValidateFieldPositionAndFixedValue()
      ' A fixed value takes the place of file positions, so any positive start or end alongside it
      ' is an issue.
      ValidationIssues.Assert(FixedValue <> "" AndAlso (FixedStartPosition > 0 OrElse FixedEndPosition > 0), New FieldStartAndEndPositionCanNotCoexistWithFixedValueIssue(Me))
    End Sub

    Private Sub ValidateSourceFieldOrderAndFixedValue()
      ValidationIssues.Assert(FixedValue <> "" AndAlso SourceFieldOrder > 0, New SourceFieldOrderCanNotCoexistWithFixedValueIssue(Me))
    End Sub

    Private Sub ValidateMapFunctionAndFixedValue()
      ValidationIssues.Assert(FixedValue <> "" AndAlso MarketingMapFunctionIdString <> "", New MapFunctionCanNotCoexistWithFixedValueIssue(Me))
    End Sub

    Public Overrides Property FixedEndPosition() As Integer
      Get
        Return MyBase.FixedEndPosition
      End Get
      Set(value As Integer)
        If FileFormatCode = consFIXED Then
          MyBase.FixedEndPosition = value
        End If
      End Set
    End Property

    Public Overrides Property FixedStartPosition() As Integer
      Get
        Return MyBase.FixedStartPosition
      End Get
      Set(value As Integer)
        If FileFormatCode = consFIXED Then
          MyBase.FixedStartPosition = value
        End If
      End Set
    End Property

    Public Overrides Property SourceFieldOrder() As Integer
      Get
        Return MyBase.SourceFieldOrder
      End Get
      Set(value As Integer)
        If FileFormatCode.ToLower() = consDELIMITED Then
          MyBase.SourceFieldOrder = value
        End If

      End Set
    End Property

    Public Overrides Property TargetAPIPropertyName() As ICode
      Get
        Return MyBase.TargetAPIPropertyName
      End Get
      Set(value As ICode)
        MyBase.TargetAPIPropertyName = value
        ' Clearing the API property resets the target column to the list entry for an empty
        ' string; otherwise the target column takes the chosen property's description.
        If TargetAPIPropertyName.Code = "" Then
          MyBase.TargetColumn = MyBase.TargetColumn.List(String.Empty).ToCodeObject
        Else
          MyBase.TargetColumn.Description = Me.TargetAPIPropertyName.Description
        End If
      End Set
    End Property


    Public Overrides Sub Validate()

      ' Must run first so the later checks see only the current format's locator; for example, a
      ' fixed-format row holding source order 3 is zeroed before
      ' ValidateSourceFieldOrderAndFixedValue runs.
      ClearValues()

      MyBase.Validate()

      ValidateRequiredFields()

      ValidateFieldStartAndEndPosition()

      ValidateFieldPositionAndFixedValue()

      ValidateSourceFieldOrderAndFixedValue()

      ValidateMapFunctionAndFixedValue()
    End Sub

#End Region

    Public Overrides ReadOnly Property Datatype() As String
      Get
        Dim strDatatype As String = String.Empty
        Dim objMarketingListMaster As API.MarketingInfo.IMarketingListMapMaster

        If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is API.MarketingInfo.IMarketingListMapMaster Then
          objMarketingListMaster = CType(ParentObject, API.MarketingInfo.IMarketingListMapMaster)
          If Not String.IsNullOrEmpty(TargetColumnString) Then
            ' Takes the target column's type from the parent's prospect schema and strips the
            ' "System." prefix, so a name like System.String becomes String; an empty target
            ' column yields an empty string.
            strDatatype = objMarketingListMaster.MarketingProspectSchema.Schema.Column(TargetColumnString).Type.ToString
            strDatatype = strDatatype.Replace("System.", "")
          End If
        Else
          Return ""
        End If

        Return strDatatype
      End Get
    End Property

  End Class

End Namespace
