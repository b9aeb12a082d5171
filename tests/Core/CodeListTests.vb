Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations

Namespace Core
  ''' <summary>
  ''' Code lists as the code classes use them: a list looked up by code or description, and a Code
  ''' on a row that reads its code, default and description through the list its FillList caches.
  ''' </summary>
  Public Class CodeListTests
    ''' <summary>
    ''' A code class whose FillList caches a fixed list where the core's classes cache the rows of
    ''' their table.
    ''' </summary>
    Private Class StatusCode
      Inherits Code

      Public Sub New(row As DataRow, columnName As String)
        MyBase.New(row, columnName)
      End Sub

      Protected Overrides Sub FillList()
        Dim list As New CodeList With {.DefaultCode = "A"}
        list.Add("A", "Active")
        list.Add("I", "Inactive")
        [Global].App.CodeCache.Store(HashKey, list)
      End Sub
    End Class

    <Fact>
    Public Sub ListFindsEntriesByCodeOrDescriptionIgnoringCase()
      Dim list As New CodeList
      list.Add("USA", "United States")
      list.Add("CAN", "Canada")
      list.Add("usa", "united states")
      Assert.Equal(2, list.Count)
      Assert.Equal("CAN", list.GetCode("canada"))
      Assert.Equal("Canada", list.GetDescription("can"))
      Assert.Equal("", list.GetCode("MEX"))
      Assert.Equal("CAN", Assert.Single(list.GetMatchingCodes("ca")).Code)
    End Sub

    <Fact>
    Public Sub CodeOnARowReadsItsDefaultAndDescriptionFromTheList()
      Dim table As New DataTable("CUSTOMER")
      table.Columns.Add("STATUS", GetType(String))
      Dim row As DataRow = table.NewRow()
      Dim status As New StatusCode(row, "STATUS")
      Assert.Equal("A", status.Code)
      Assert.Equal("Active", status.Description)

      row("STATUS") = "I"
      Assert.Equal("Inactive", status.ToString())
      row("STATUS") = "X"
      Assert.Equal("X", status.Description)
      Assert.True(status.IsValid("I"))
    End Sub
    Private Shared Function CallTypes() As String()
      Dim calls As IAbstractCalls = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.AbstractInfo, "AbstractCalls"), IAbstractCalls)
      Return CType(calls.AddNew().CallTypeCode.List, ICodeList).Cast(Of ICodeEntry)().Select(Function(e) e.Code).ToArray()
    End Function

    ''' <summary>
    ''' A code property's list and the application data cache's codes are read from the database
    ''' once: a code added afterwards (through ApplicationCodes) is not seen until
    ''' ClearCachedApplicationData empties the caches.
    ''' </summary>
    <Fact>
    Public Sub CodesAreServedFromTheCacheUntilItIsCleared()
      DataAccessTests.Connect()
      Assert.Contains("PAPER", CallTypes())
      Assert.NotNull(API.CachedApplicationData.ApplicationDataCache.ApplicationCode("ABS", "CALL_TYPE", "PAPER"))

      Dim code As String = "C" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
      Dim codes As IApplicationCodes = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ApplicationInfo, "ApplicationCodes"), IApplicationCodes)
      Dim added As IApplicationCode = codes.AddNew()
      added.SubsystemString = "ABS"
      added.Type = "CALL_TYPE"
      added.Code = code
      added.Description = "Poster"
      added.ActiveFlag = True
      Assert.True(codes.Save())
      Assert.DoesNotContain(code, CallTypes())
      Assert.Null(API.CachedApplicationData.ApplicationDataCache.ApplicationCode("ABS", "CALL_TYPE", code))

      [Global].ClearCachedApplicationData()
      Assert.Contains(code, CallTypes())
      Assert.Equal("Poster", API.CachedApplicationData.ApplicationDataCache.ApplicationCode("ABS", "CALL_TYPE", code).Description)
      codes.Remove(added)
      Assert.True(codes.Save())
    End Sub

    ''' <summary>SetNull clears a code property as an empty code does.</summary>
    <Fact>
    Public Sub SetNullClearsACode()
      DataAccessTests.Connect()
      Dim abstractCall As IAbstractCall = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.AbstractInfo, "AbstractCalls"), IAbstractCalls).AddNew()
      abstractCall.CallTypeCode = abstractCall.CallTypeCode.List("PAPER").ToCodeObject
      Assert.True(abstractCall.SetNull("CallTypeCode"))
      Assert.Equal("", abstractCall.CallTypeCode.Code)
    End Sub

    ''' <summary>
    ''' A cached table expired by its name in lower case is read again from the database on the next
    ''' call, as it is after an expiry by the upper-case name.
    ''' </summary>
    <Fact>
    Public Sub CodesExpiredByALowerCaseTableNameAreReadAgain()
      DataAccessTests.Connect()
      [Global].ClearCachedApplicationData()
      Assert.NotNull(API.CachedApplicationData.ApplicationDataCache.ApplicationCode("COM", "POSITION", "CHAIR"))
      API.CachedApplicationData.ApplicationDataCache.Expire("app_code")
      Assert.NotNull(API.CachedApplicationData.ApplicationDataCache.ApplicationCode("COM", "POSITION", "CHAIR"))
    End Sub

    ''' <summary>An entity of the data model in CachedModelServiceInformation.xml.</summary>
    Private Class Currency
      Implements Milerel.DataServices.Common.Interfaces.BusinessEntity
      Public Property CurrencyCode As String = "none"
    End Class

    ''' <summary>
    ''' A new entity of a model entity that the data services fetch from the cache is made from a
    ''' new business object of its collection.
    ''' </summary>
    <Fact>
    Public Sub NewEntityOfACachedModelEntityIsMade()
      DataAccessTests.Connect()
      Dim created As Milerel.DataServices.Common.MilerelAPIIntegration.CreateEntityReturnType = BusinessObjectCollection.CreateNewDataServicesEntity(New Currency(), GetType(Currency).Namespace)
      Assert.IsAssignableFrom(Of IApplicationCurrencies)(created.BusinessObjectCollection)
      Assert.Equal("", CType(created.Entity, Currency).CurrencyCode)
    End Sub

    ''' <summary>
    ''' A new advertising media's code lists, fetched again in one batch once the caches are
    ''' cleared, leave the code that asked at its own list's default: the media type stays
    ''' STANDALONE_ADV and takes no other code's default (db/seed.sql: ADV app types).
    ''' </summary>
    <Fact>
    Public Sub BatchedCodeListsLeaveOtherCodesDefaultsOutOfTheRow()
      DataAccessTests.Connect()
      Dim medias As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.AdvertisingInfo, "AdvertisingMediaList")
      medias.AddNew()
      Dim media As API.AdvertisingInfo.IAdvertisingMedia = CType(medias.AddNew(), API.AdvertisingInfo.IAdvertisingMedia)
      [Global].ClearCachedApplicationData()
      Assert.NotEmpty(media.MediaTypeCode.List)
      Assert.Equal("STANDALONE_ADV", media.MediaTypeCode.Code)
    End Sub
  End Class
End Namespace
