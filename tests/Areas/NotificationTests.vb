Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.NotificationServiceInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Notifications: an e-mail notification the notification service sends on its interval, saved
  ''' through 006's rules and read back.
  ''' </summary>
  Public Class NotificationTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Notifications() As INotificationserviceNotifications
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.NotificationServiceInfo, "NotificationserviceNotifications"), INotificationserviceNotifications)
    End Function

    ''' <summary>A notification of the given service type, run by the seeded queue and procedure.</summary>
    Private Shared Function AddNotification(list As INotificationserviceNotifications, serviceType As String) As INotificationserviceNotification
      Dim item As INotificationserviceNotification = list.AddNew()
      item.NotificationName = "Renewal reminder"
      item.NotificationDescription = "Reminds members to renew"
      item.Subsystem = item.Subsystem.List("NTS").ToCodeObject()
      item.NotificationServiceTypeCode = item.NotificationServiceTypeCode.List(serviceType).ToCodeObject()
      item.ServiceQueue = item.ServiceQueue.List("NOTICEQ").ToCodeObject()
      item.SpName = item.SpName.List("usp_NTS_NOTIFY_RENEWALS").ToCodeObject()
      Return item
    End Function

    ''' <summary>
    ''' An e-mail notification replies to its sender, runs every six hours and is read back by its
    ''' numbered id.
    ''' </summary>
    <Fact>
    Public Sub EmailNotificationIsSavedAndReadBack()
      Dim list As INotificationserviceNotifications = Notifications()
      Dim item As INotificationserviceNotification = AddNotification(list, "EMAIL")
      item.EmailFromAddress = "renewals@example.org"
      item.EmailSubject = "Time to renew"
      item.EmailTemplateBody = "Dear member, your membership ends soon."
      item.IntervalHours = 6
      Assert.Equal("renewals@example.org", item.EmailReplyToAddress)
      Assert.True(list.Save(), AccountingTests.Issues(item))

      Dim found As INotificationserviceNotifications = Notifications()
      found.Filter.Add("NotificationId", item.NotificationId.ToString())
      found.Fill()
      Dim saved As INotificationserviceNotification = Assert.Single(found.Cast(Of INotificationserviceNotification)())
      Assert.Equal("Time to renew", saved.EmailSubject)
      Assert.Equal("renewals@example.org", saved.EmailReplyToAddress)
      Assert.Equal(6, saved.IntervalHours)
    End Sub

    ''' <summary>
    ''' An interval beyond the service's timer (about 49.7 days) is refused; a mobile notification
    ''' needs its mobile subject and body.
    ''' </summary>
    <Fact>
    Public Sub IntervalAndMobileFieldsAreChecked()
      Dim item As INotificationserviceNotification = AddNotification(Notifications(), "MOBILE")
      item.IntervalDays = 50
      item.Validate()
      Dim issues As String = AccountingTests.Issues(item)
      Assert.Contains("InvalidIntervalDaysIssue", issues)
      Assert.Contains("MobileSubject", issues)
    End Sub

    ''' <summary>
    ''' Of three details, the third moved to second place, the first is deleted: the two left keep
    ''' their places as 1 and 2.
    ''' </summary>
    <Fact>
    Public Sub DeletedDetailLeavesTheOthersInOrder()
      Dim item As INotificationserviceNotification = AddNotification(Notifications(), "EMAIL")
      Dim details As INotificationserviceNotificationDetail() = {item.Details.AddNew(), item.Details.AddNew(), item.Details.AddNew()}
      details(2).TableOrder = 2
      item.Details.Remove(details(0))
      Assert.Equal({2, 1}, {details(1).TableOrder, details(2).TableOrder})
    End Sub
  End Class
End Namespace
