Namespace FundRaisingInfo
  ''' <summary>
  ''' Recognition structures; saving invalidates their cached codes.
  ''' </summary>
  <Serializable()> _
  Public Class FundRaisingRecognitionStructures
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingRecognitionStructures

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
    ''' Runs after every save, whether it succeeded or not, and clears the cached recognition
    ''' structure codes so code lists reread them.
    ''' </summary>
    Private Sub FundRaisingRecognitionStructures_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave
      App.CodeCache.Clear("(FndRecognitionStructure)")
    End Sub

  End Class
End Namespace
