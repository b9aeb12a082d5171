' Typed collection contract for IApplicationImage items. It is filled by image id.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationImages classes implement.
  ''' </summary>
  Public Interface IApplicationImages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Int32 is the same type as the Integer used by sibling collections.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Int32) As CALNENIX.API.ApplicationInfo.IApplicationImage
    ''' <summary>
    ''' Fill takes an Int64, matching the ImageId type.
    ''' </summary>
    Overloads Sub Fill(ImageId As Int64)
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationImage) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationImage
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationImage
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationImage)
  End Interface
End Namespace
