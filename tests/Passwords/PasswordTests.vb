Imports Xunit
Imports CALNENIX.API.Base.PersonaSecurityInfo

Namespace Passwords
  ''' <summary>
  ''' Random passwords as a persona security user gets them: from a template, one character per
  ''' template character ("a" a letter, "n" a digit, "s" a special character, in either case; any
  ''' other character from all three pools).
  ''' </summary>
  Public Class PasswordTests
    <Fact>
    Public Sub RandomPasswordFollowsItsTemplate()
      Assert.Matches("^[A-Za-z][0-9][_@#$%&][A-Za-z0-9_@#$%&][A-Za-z]$", PersonaSecurityUser.GetRandomPassword("aNsxA"))
      ' The default template: a letter first, a digit fourth, a special character seventh, 8 long.
      Assert.Matches("^[A-Za-z][A-Za-z0-9_@#$%&]{2}[0-9][A-Za-z0-9_@#$%&]{2}[_@#$%&][A-Za-z0-9_@#$%&]$", PersonaSecurityUser.GetRandomPassword())
      ' Every character of a pool can be drawn, the last ones included.
      Assert.Equal("0123456789", String.Concat(PersonaSecurityUser.GetRandomPassword(New String("n"c, 1000)).Distinct().OrderBy(Function(c) c)))
      Assert.Equal(6, PersonaSecurityUser.GetRandomPassword(New String("S"c, 1000)).Distinct().Count())
    End Sub
  End Class
End Namespace
