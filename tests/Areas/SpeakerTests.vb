' Saves a speaker profile for one fixed customer, then an appearance of that speaker, and reads
' the appearance back by its title. The profile is reused when it already exists, so a rerun
' updates it instead of adding a second one. The appearance gets a fresh title on each run, so the
' read-back matches only this run's row.
Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.SpeakerInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Speakers: a customer kept as a speaker with an honorarium, and an appearance of the speaker,
  ''' saved through 006's rules (which look the customer up) and read back with its customer.
  ''' </summary>
  Public Class SpeakerTests
    Private Const Speaker As String = "000000900001"

    Public Sub New()
      ' Starts the shared API before any collection is fetched, since GetCollection relies on it.
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Collection(name As String) As IBusinessObjectCollection
      Return [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.SpeakerInfo, name)
    End Function

    <Fact>
    Public Sub SpeakerAndAnAppearanceAreSaved()
      Dim speakers As ISpeakerCustomers = CType(Collection("SpeakerCustomers"), ISpeakerCustomers)
      speakers.Filter.Add("MasterCustomerId", Speaker)
      speakers.Fill()
      ' An empty fill means no profile exists yet, so a new one is added; otherwise the first
      ' match is edited.
      Dim profile As ISpeakerCustomer = If(speakers.Count = 0, speakers.AddNew(), CType(speakers(0), ISpeakerCustomer))
      profile.MasterCustomerId = Speaker
      profile.SubCustomerId = 0
      profile.StandardHonorarium = 500D
      profile.AllowRecordFlag = True
      Assert.True(speakers.Save(), AccountingTests.Issues(profile))

      Dim appearances As ISpeakerAppearances = CType(Collection("SpeakerAppearances"), ISpeakerAppearances)
      Dim appearance As ISpeakerAppearance = appearances.AddNew()
      appearance.MasterCustomerId = Speaker
      appearance.SubCustomerId = 0
      appearance.AppearanceDate = Date.Today.AddDays(30)
      appearance.GroupEvent = "Annual meeting"
      appearance.Location = "Hall A"
      ' The GUID keeps titles unique across runs; Assert.Single below would fail if an earlier
      ' run's title matched.
      appearance.Title = "Keynote " & Guid.NewGuid().ToString("N")
      Assert.True(appearances.Save(), AccountingTests.Issues(appearance))

      Dim found As ISpeakerAppearances = CType(Collection("SpeakerAppearances"), ISpeakerAppearances)
      found.Filter.Add("Title", appearance.Title)
      found.Fill()
      Dim saved As ISpeakerAppearance = CType(Assert.Single(found), ISpeakerAppearance)
      Assert.Equal(Speaker, saved.MasterCustomerId)
      Assert.Equal("Speaker", saved.Customer.LastName)
    End Sub
  End Class
End Namespace
