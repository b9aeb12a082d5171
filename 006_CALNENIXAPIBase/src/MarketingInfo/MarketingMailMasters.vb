' Extends the generated marketing mail masters collection by hooking its AfterSave event. After a
' save that reports success, each mail master that has processed no records and has both a
' standard letter id and a StandardLetter object runs its own
' UploadBlastEmailStandardLetterTemplate. A failed save triggers nothing.
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MarketingInfo
Namespace MarketingInfo
<Serializable()>
Public Class MarketingMailMasters
  Inherits Generated.MarketingInfo.MarketingMailMasters

#Region " class data "

#End Region

#Region " constructors "

#Region " deserialization "

  ''' <summary>
  ''' Constructor for deserialization
  ''' </summary>
  ''' <param name="info">The SerializationInfo object</param>
  ''' <param name="context">The StreamingContext</param>
  ''' <remarks></remarks>
  Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
  Public Sub New()
  End Sub
#End Region

#Region " object population "

  Public Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub
  Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

#End Region

#End Region
#Region " Public Functions "
#End Region

#Region " private functions "
  ''' <summary>
  ''' Runs after every save attempt on the base collection and acts only when SaveSuccessful is
  ''' True.
  ''' </summary>
  Private Sub MKTMAilMaster_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave
    If SaveSuccessful Then
      ' Upload Standard Letter Template to BulkEmail Wizard Server
      UploadBlastEmailStandardLetterTemplate()
    End If
  End Sub

#End Region

#Region " private Subs "
  'AS-246 - Create template in SF to upload template for mail campagin
  Private Sub UploadBlastEmailStandardLetterTemplate()
    Dim marketingMailMaster As IMarketingMailMaster
    For Each marketingMailMaster In Me
      ' Items that already processed records or lack a standard letter are skipped without notice.
      If marketingMailMaster.RecordsProcessed <= 0 AndAlso
        Not String.IsNullOrEmpty(marketingMailMaster.StandardLetterId) AndAlso
         marketingMailMaster.StandardLetter IsNot Nothing AndAlso
         marketingMailMaster.RecordsProcessed <= 0 Then
        marketingMailMaster.UploadBlastEmailStandardLetterTemplate()
      End If
    Next

  End Sub

#End Region
End Class
End Namespace
