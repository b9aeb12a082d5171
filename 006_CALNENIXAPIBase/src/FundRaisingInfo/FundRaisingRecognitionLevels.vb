' Recomputes recognition level maximum amounts on validation, so that within each recognition
' structure and customer type every level's range ends just below the minimum of the next higher
' level.
Namespace FundRaisingInfo
  <Serializable()> _
  Public Class FundRaisingRecognitionLevels
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingRecognitionLevels

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      'Add your event handlers here, e.g.
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    '''  A version of the constructor that allows the OrgId and OrgUnitId to be passed in to allow
    ''' direct instantiation from the Data Services layer.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String,
                   ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

      'Add your initialization code here

    End Sub

    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Recalculates maximums after base validation whatever its outcome, and returns only the base
    ''' result.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
      Dim result As Boolean = MyBase.Validate()

      CalculateMaximumAmount()

      Return result
    End Function

    ''' <summary>
    ''' Sorts by structure, customer type and minimum ascending, then walks from the highest minimum
    ''' down while maxAmount carries the previous level's minimum less 0.01. For minima 100, 500 and
    ''' 1000 in one group, 1000 keeps its own maximum, 500 gets 999.99 and 100 gets 499.99.
    ''' </summary>
    Private Sub CalculateMaximumAmount()
      Dim maxAmount As Decimal
      Dim RecognitionLevel As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel
      Dim sortList As List(Of CALNENIX.API.Core.IBusinessObject)

      Dim oSortList(2) As CALNENIX.ISortPropertyInfo
      oSortList(0) = New CALNENIX.SortPropertyInfo("RecognitionStructure", CALNENIX.Enumerations.SortDirection.Ascending)
      oSortList(1) = New CALNENIX.SortPropertyInfo("CustomerTypeCode", CALNENIX.Enumerations.SortDirection.Ascending)
      oSortList(2) = New CALNENIX.SortPropertyInfo("MinimumAmount", CALNENIX.Enumerations.SortDirection.Ascending)
      sortList = GetSortedList(oSortList)
      Dim [structure] As String
      Dim customerType As String

      If sortList.Count > 0 Then
        [structure] = ""
        customerType = ""
        RecognitionLevel = CType(sortList(sortList.Count - 1), CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel)

        For x As Integer = sortList.Count - 1 To 0 Step -1
          RecognitionLevel = CType(sortList(x), CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel)

          ' A new structure or customer type starts a new group, so that group's highest level
          ' gets no computed maximum.
          If customerType <> RecognitionLevel.CustomerTypeCodeString OrElse [structure] <> RecognitionLevel.RecognitionStructure Then
            maxAmount = 0
          End If

          ' Zero means there is no higher level in the group, so MaximumAmount is left unchanged;
          ' a higher minimum of exactly 0.01 also yields 0 and skips the assignment.
          If maxAmount <> 0 Then
            RecognitionLevel.MaximumAmount = maxAmount
          End If

          maxAmount = RecognitionLevel.MinimumAmount - 0.01
          [structure] = RecognitionLevel.RecognitionStructure
          customerType = RecognitionLevel.CustomerTypeCodeString
        Next
      End If

    End Sub

  End Class
End Namespace
