Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.API.VolunteerInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' The back office's programs (abstracts, awards, certification, transcripts, committees,
  ''' volunteers): the main record of each area got through Global as the program gets it, so
  ''' part 006's rules run; added, validated, saved and read back by a filtered Fill.
  ''' </summary>
  Public Class ProgramTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Friend Shared Function Area(ns As NamespaceEnum, name As String) As IBusinessObjectCollection
      Return [Global].GetCollection("CALNENIX", "CALNENIX", ns, name)
    End Function

    Private Shared Function NewCode() As String
      Return "T" & Guid.NewGuid().ToString("N").Substring(0, 7).ToUpperInvariant()
    End Function

    ''' <summary>Validates the item, which must raise no issue, and saves its collection.</summary>
    Private Shared Sub Saves(items As IBusinessObjectCollection, item As IBusinessObject)
      item.Validate()
      Assert.True(item.ValidationIssues.Count = 0, AccountingTests.Issues(item))
      Assert.True(items.Save(), AccountingTests.Issues(item))
    End Sub

    <Fact>
    Public Sub AbstractCallIsSavedAndReadBack()
      Dim calls As IAbstractCalls = CType(Area(NamespaceEnum.AbstractInfo, "AbstractCalls"), IAbstractCalls)
      Dim c As IAbstractCall = calls.AddNew()
      Dim code As String = NewCode()
      c.AbstractCallCode = code
      c.Title = "Annual meeting"
      c.Description = "Papers"
      c.CallStartDate = New Date(2030, 1, 1)
      c.CallEndDate = New Date(2030, 3, 1)
      c.CallTypeCode = New Code("PAPER")
      Saves(calls, c)
      Dim found As IAbstractCalls = CType(Area(NamespaceEnum.AbstractInfo, "AbstractCalls"), IAbstractCalls)
      found.Filter.Add("AbstractCallCode", code)
      found.Fill()
      Assert.Equal("Annual meeting", Assert.Single(found.Cast(Of IAbstractCall)()).Title)
    End Sub

    ''' <summary>
    ''' A call whose end comes before its start raises InvalidCallDateIssue and is not saved; with
    ''' the end moved after the start, validation clears the issue.
    ''' </summary>
    <Fact>
    Public Sub AbstractCallEndingBeforeItsStartIsRefused()
      Dim calls As IAbstractCalls = CType(Area(NamespaceEnum.AbstractInfo, "AbstractCalls"), IAbstractCalls)
      Dim c As IAbstractCall = calls.AddNew()
      c.AbstractCallCode = NewCode()
      c.Title = "Late call"
      c.Description = "Posters"
      c.CallTypeCode = New Code("PAPER")
      c.CallStartDate = New Date(2030, 3, 1)
      c.CallEndDate = New Date(2030, 1, 1)
      Assert.False(calls.Save())
      Dim issue As IIssue = Assert.Single(c.ValidationIssues.Cast(Of IIssue)())
      Assert.IsType(Of API.Base.AbstractInfo.InvalidCallDateIssue)(issue)
      Assert.Equal("Call Start Date must be less than or euqal to Call End Date.", issue.Message)
      c.CallEndDate = New Date(2030, 3, 1)
      Saves(calls, c)
    End Sub

    ''' <summary>A saved reviewer (db/seed.sql) edited but not its status keeps its status date.</summary>
    <Fact>
    Public Sub ReviewerEditedWithoutStatusChangeKeepsItsStatusDate()
      Dim reviewers As IAbstractCallSubmissionTypeReviewers = CType(Area(NamespaceEnum.AbstractInfo, "AbstractCallSubmissionTypeReviewers"), IAbstractCallSubmissionTypeReviewers)
      reviewers.Filter.Add("AbstractCallSubmissionTypeReviewerId", "900001")
      reviewers.Fill()
      Dim reviewer As IAbstractCallSubmissionTypeReviewer = Assert.Single(reviewers.Cast(Of IAbstractCallSubmissionTypeReviewer)())
      reviewer.Comments = "Prefers posters"
      reviewer.Validate()
      Assert.Equal(New Date(2020, 1, 2), reviewer.ParticipationStatusDate)
    End Sub

    ''' <summary>
    ''' A program master with one award: the award takes the master's keys and is saved with it
    ''' (the master refuses to save without details).
    ''' </summary>
    <Fact>
    Public Sub AwardProgramIsSavedAndReadBack()
      Dim programs As IAwardProgramMasters = CType(Area(NamespaceEnum.AwardInfo, "AwardProgramMasters"), IAwardProgramMasters)
      Dim program As IAwardProgramMaster = programs.AddNew()
      Dim code As String = NewCode()
      program.AwardsProgramCode = code
      program.AwardsProgramName = "Service awards"
      program.AwardProgramTypeCode = New Code("SERVICE")
      Dim award As IAwardProgram = program.Details.AddNew()
      award.AwardCode = code
      award.AwardName = "Volunteer of the year"
      award.NominationBeginDate = New Date(2030, 1, 1)
      award.NominationEndDate = New Date(2030, 2, 1)
      award.WebDisplayBeginDate = New Date(2030, 1, 1)
      Saves(programs, program)
      Dim found As IAwardProgramMasters = CType(Area(NamespaceEnum.AwardInfo, "AwardProgramMasters"), IAwardProgramMasters)
      found.Filter.Add("AwardsProgramCode", code)
      found.Fill()
      Dim saved As IAwardProgramMaster = Assert.Single(found.Cast(Of IAwardProgramMaster)())
      Assert.Equal("Volunteer of the year", Assert.Single(saved.Details.Cast(Of IAwardProgram)()).AwardName)
    End Sub

    ''' <summary>A new transcript program is numbered TRN and five digits.</summary>
    <Fact>
    Public Sub TranscriptProgramIsNumberedSavedAndReadBack()
      Dim programs As ITranscriptPrograms = CType(Area(NamespaceEnum.TranscriptInfo, "TranscriptPrograms"), ITranscriptPrograms)
      Dim program As ITranscriptProgram = programs.AddNew()
      Assert.Matches("^TRN[0-9]{5,}$", program.ProgramId)
      program.ProgramTitle = "Ethics seminar"
      Saves(programs, program)
      Dim found As ITranscriptPrograms = CType(Area(NamespaceEnum.TranscriptInfo, "TranscriptPrograms"), ITranscriptPrograms)
      found.Filter.Add("ProgramId", program.ProgramId)
      found.Fill()
      Assert.Equal("Ethics seminar", Assert.Single(found.Cast(Of ITranscriptProgram)()).ProgramTitle)
    End Sub

    ''' <summary>
    ''' A course takes back an inventory product it let go (inventory, meeting, subscription and
    ''' miscellaneous products may be a course's), but not a membership product.
    ''' </summary>
    <Fact>
    Public Sub CourseTakesBackOnlyAProductOfItsSubsystems()
      Dim courses As ITranscriptCourses = CType(Area(NamespaceEnum.TranscriptInfo, "TranscriptCourses"), ITranscriptCourses)
      Dim course As API.Base.TranscriptInfo.TranscriptCourse = CType(courses.AddNew(), API.Base.TranscriptInfo.TranscriptCourse)
      course.CourseCode = NewCode()
      For Each product As Long In {90001L, 90010L}
        Assert.True(course.AssociateProduct(product))
        Assert.True(course.DisassociateProduct(product))
      Next
      Assert.True(course.AssociateProduct(90001L))
      Assert.Contains(course.ProductEducationInfo.Cast(Of API.ProductInfo.IProductEducation)(), Function(e) e.ProductId = 90001L AndAlso e.CourseCode = course.CourseCode)
      Assert.False(course.AssociateProduct(90010L))
    End Sub

    ''' <summary>
    ''' A member joins the seed's committee (both active customers) in a position of the
    ''' committee's position list; the member's primary address is taken as the member address.
    ''' </summary>
    <Fact>
    Public Sub CommitteeMemberIsSavedAndReadBack()
      Dim earlier As ICommitteeMembers = CType(Area(NamespaceEnum.CommitteeInfo, "CommitteeMembers"), ICommitteeMembers)
      earlier.Filter.Add("MemberMasterCustomer", "000000000902")
      earlier.Fill()
      While earlier.Count > 0
        earlier.Remove(earlier(0))
      End While
      Assert.True(earlier.Save())
      Dim members As ICommitteeMembers = CType(Area(NamespaceEnum.CommitteeInfo, "CommitteeMembers"), ICommitteeMembers)
      Dim member As ICommitteeMember = members.AddNew()
      member.CommitteeMasterCustomer = "000000000901"
      member.CommitteeSubCustomer = 0
      member.MemberMasterCustomer = "000000000902"
      member.MemberSubCustomer = 0
      member.PositionCode = New Code("CHAIR")
      member.ParticipationStatusCode = New Code("ACTIVE")
      member.VotingStatusCode = New Code("VOTING")
      Saves(members, member)
      Dim found As ICommitteeMembers = CType(Area(NamespaceEnum.CommitteeInfo, "CommitteeMembers"), ICommitteeMembers)
      found.Filter.Add("CommitteeMemberId", member.CommitteeMemberId.ToString())
      found.Fill()
      Dim saved As ICommitteeMember = Assert.Single(found.Cast(Of ICommitteeMember)())
      Assert.Equal("000000000902", saved.MemberMasterCustomer)
      Assert.Equal("CHAIR", saved.PositionCode.Code)
      Assert.Equal(900001L, saved.MemberAddressId)
    End Sub

    <Fact>
    Public Sub VolunteerEventIsSavedAndReadBack()
      Dim events As IVolunteerEvents = CType(Area(NamespaceEnum.VolunteerInfo, "VolunteerEvents"), IVolunteerEvents)
      Dim e As IVolunteerEvent = events.AddNew()
      Dim code As String = NewCode()
      e.EventCode = code
      e.EventDescription = "Park clean-up"
      e.EventStartDate = New Date(2030, 4, 1)
      e.EventEndDate = New Date(2030, 4, 2)
      e.EventStatusCode = New Code("OPEN")
      e.EventCategoryCode = New Code("COMMUNITY")
      Saves(events, e)
      Dim found As IVolunteerEvents = CType(Area(NamespaceEnum.VolunteerInfo, "VolunteerEvents"), IVolunteerEvents)
      found.Filter.Add("EventCode", code)
      found.Fill()
      Assert.Equal("Park clean-up", Assert.Single(found.Cast(Of IVolunteerEvent)()).EventDescription)
    End Sub

    ''' <summary>An event with no job assignments is deleted: it leaves its collection.</summary>
    <Fact>
    Public Sub VolunteerEventWithoutAssignmentsIsDeleted()
      Dim events As IVolunteerEvents = CType(Area(NamespaceEnum.VolunteerInfo, "VolunteerEvents"), IVolunteerEvents)
      Assert.True(events.AddNew().DeleteEvent())
      Assert.Empty(events)
    End Sub

    ''' <summary>
    ''' A submission to a saved call's submission type, added through the type's submissions (its
    ''' call and type keys are read-only on the submission and come from the type), with two
    ''' authors: the first, the corresponding author, a customer with an e-mail address.
    ''' </summary>
    <Fact>
    Public Sub AbstractSubmissionWithTwoAuthorsIsSavedAndReadBack()
      Dim calls As IAbstractCalls = CType(Area(NamespaceEnum.AbstractInfo, "AbstractCalls"), IAbstractCalls)
      Dim c As IAbstractCall = calls.AddNew()
      c.AbstractCallCode = NewCode()
      c.Title = "Annual meeting"
      c.Description = "Papers"
      c.CallStartDate = New Date(2030, 1, 1)
      c.CallEndDate = New Date(2030, 3, 1)
      c.CallTypeCode = New Code("PAPER")
      Dim type As IAbstractCallSubmissionType = c.AbstractCallSubmissionTypes.AddNew()
      type.SubmissionTypeCode = New Code("ABSTRACT")
      type.ContributorDesignationCode = New Code("AUTHOR")
      type.Description = "Abstracts"
      type.UseTopicsFlag = False
      Assert.True(calls.Save(), AccountingTests.Issues(type))
      Dim submission As IAbstractSubmission = type.AbstractSubmissions.AddNew()
      submission.Title = "On compilers"
      submission.ExternalStatusCode = New Code("SUBMITTED")
      For Each name As String In {"Hopper", "Lovelace"}
        Dim author As IAbstractSubmissionAuthor = submission.AbstractSubmissionAuthors.AddNew()
        author.FirstName = "Ada"
        author.LastName = name
        author.AuthorRoleCode = New Code("AUTHOR")
      Next
      submission.AbstractSubmissionAuthors(0).MasterCustomerId = "000000000902"
      submission.AbstractSubmissionAuthors(0).EmailAddress = "grace@example.org"
      Saves(calls, submission)
      Dim found As IAbstractSubmissions = CType(Area(NamespaceEnum.AbstractInfo, "AbstractSubmissions"), IAbstractSubmissions)
      found.Filter.Add("AbstractSubmissionId", submission.AbstractSubmissionId.ToString())
      found.Fill()
      Dim saved As IAbstractSubmission = Assert.Single(found.Cast(Of IAbstractSubmission)())
      Assert.Equal({c.AbstractCallCode, "ABSTRACT", "On compilers"}, {saved.AbstractCallCode, saved.SubmissionTypeCode, saved.Title})
      Assert.Equal({"Hopper", "Lovelace"}, saved.AbstractSubmissionAuthors.Cast(Of IAbstractSubmissionAuthor)().OrderBy(Function(a) a.AuthorSequence).Select(Function(a) a.LastName))
    End Sub
  End Class
End Namespace
