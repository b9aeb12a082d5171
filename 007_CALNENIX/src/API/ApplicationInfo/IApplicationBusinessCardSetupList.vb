' Declares the typed list of business card setups, which offers typed indexing and creation only
' and declares no typed Add or Remove.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationBusinessCardSetupList classes implement.
  ''' </summary>
  Public Interface IApplicationBusinessCardSetupList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup
  End Interface
End Namespace
