Namespace WMPLib
' Summary:
'     The IWMPMedia3 interface extends IWMPMedia2 and provides additional information
'     about audio and video files.
<System.Runtime.InteropServices.ComImportAttribute()>
<System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual Or System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)>
<System.Runtime.InteropServices.Guid("F118EFC7-F03A-4FB4-99C9-1C02A5C1065B")>
Public Interface IWMPMedia3
    Inherits IWMPMedia2
    ' Summary:
    '     The isIdentical method compares the status of two IWMPMedia instances and returns
    '     success or failure.
    '
    ' Parameters:
    '   pIWMPMedia:
    '     Location of the IWMPMedia interface to compare to the object.
    '
    ' Returns:
    '     true if the IWMPMedia instances are identical.
    <System.Runtime.InteropServices.DispIdAttribute(763)>
    ReadOnly Property isIdentical(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal pIWMPMedia As IWMPMedia) As Boolean
    ' Summary:
    '     The sourceURL property provides a URL indicating the source of the media.
    '
    ' Returns:
    '     A string containing the source URL.
    <System.Runtime.InteropServices.DispIdAttribute(751)>
    ReadOnly Property sourceURL() As String
    ' Summary:
    '     The name property changes or retrieves the name or title of the object.
    '
    ' Returns:
    '     Name or title of media stream.
    <System.Runtime.InteropServices.DispIdAttribute(764)>
    Property name() As String
    ' Summary:
    '     The imageSourceWidth property represents the horizontal size of the original
    '     media.
    '
    ' Returns:
    '     Original width, in pixels, of the media.
    <System.Runtime.InteropServices.DispIdAttribute(752)>
    ReadOnly Property imageSourceWidth() As Integer
    ' Summary:
    '     The imageSourceHeight property represents the vertical size of the original media.
    '
    ' Returns:
    '     Original height, in pixels, of the media.
    <System.Runtime.InteropServices.DispIdAttribute(753)>
    ReadOnly Property imageSourceHeight() As Integer
    ' Summary:
    '     The markerCount property returns the number of markers in the media.
    '
    ' Returns:
    '     Number of markers in media.
    <System.Runtime.InteropServices.DispIdAttribute(754)>
    ReadOnly Property markerCount() As Integer
    ' Summary:
    '     The getMarkerTime method returns the time of the marker at the index provided.
    '
    ' Parameters:
    '   MarkerNum:
    '     Index of the marker within the media object.
    '
    ' Returns:
    '     Time, in seconds, at which this marker is located.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(755)>
    Function getMarkerTime(<System.Runtime.InteropServices.InAttribute()> ByVal MarkerNum As Integer) As Double
    ' Summary:
    '     The getMarkerName method returns the name of the marker at the specified index.
    '
    ' Parameters:
    '   MarkerNum:
    '     Index of marker within media.
    '
    ' Returns:
    '     Name of specified marker.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(756)>
    Function getMarkerName(<System.Runtime.InteropServices.InAttribute()> ByVal MarkerNum As Integer) As String
    ' Summary:
    '     The duration property returns the total duration of the media file in seconds.
    <System.Runtime.InteropServices.DispIdAttribute(757)>
    ReadOnly Property duration() As Double
    ' Summary:
    '     The durationString property retrieves the duration of the media as a string.
    <System.Runtime.InteropServices.DispIdAttribute(758)>
    ReadOnly Property durationString() As String
    ' Summary:
    '     The attributeCount property returns the number of metadata attributes for the
    '     object handled by the interface.
    '
    ' Returns:
    '     Number of item attributes available.
    <System.Runtime.InteropServices.DispIdAttribute(759)>
    ReadOnly Property attributeCount() As Integer
    ' Summary:
    '     The getAttributeName method returns the name of a particular attribute on the
    '     media object.
    '
    ' Parameters:
    '   lIndex:
    '     Index to an attribute on the media object.
    '
    ' Returns:
    '     Name of the parameter of the media object.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(760)>
    Function getAttributeName(<System.Runtime.InteropServices.InAttribute()> ByVal lIndex As Integer) As String
    ' Summary:
    '     The getItemInfo method returns the value of a parameter contained in the media
    '     object.
    '
    ' Parameters:
    '   bstrItemName:
    '     Name of parameter.
    '
    ' Returns:
    '     Value of the item.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(761)>
    Function getItemInfo(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrItemName As String) As String
    ' Summary:
    '     The setItemInfo method accepts a string name and an item value, and writes the
    '     information contained in the value to the specified object.
    '
    ' Parameters:
    '   bstrItemName:
    '     Name of object.
    '
    '   bstrVal:
    '     Value to populate the object.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(762)>
    Sub setItemInfo(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrItemName As String, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrVal As String)
    ' Summary:
    '     The getItemInfoByAtom method gets the value of a given parameter by direct
    '     reference to an atom.
    '
    ' Parameters:
    '   lAtom:
    '     Value of the atom in question.
    '
    ' Returns:
    '     BSTR that represents the desired atom's value.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(765)>
    Function getItemInfoByAtom(<System.Runtime.InteropServices.InAttribute()> ByVal lAtom As Integer) As String
    ' Summary:
    '     The isMemberOf method is designed to determine whether the object is a member
    '     of a specified playlist.
    '
    ' Parameters:
    '   pPlaylist:
    '     Location of the playlist object.
    '
    ' Returns:
    '     true if the object is a member of this playlist.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(766)>
    Function isMemberOf(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal pPlaylist As IWMPPlaylist) As Boolean
    ' Summary:
    '     The isReadOnlyItem method accepts a string name and returns whether the specified
    '     object is read-only.
    '
    ' Parameters:
    '   bstrItemName:
    '     Name of object.
    '
    ' Returns:
    '     true if object is read-only.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(767)>
    Function isReadOnlyItem(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrItemName As String) As Boolean
    ' Summary:
    '     The error property returns an IWMPErrorItem interface to the initialized media
    '     item.
    <System.Runtime.InteropServices.DispIdAttribute(768)>
    ReadOnly Property [Error]() As IWMPErrorItem
    ' Summary:
    '     The getAttributeCountByType method retrieves the current attribute count for
    '     a specific metadata attribute type on a media item.
    '
    ' Parameters:
    '   bstrType:
    '     Type of attribute.
    '
    '   bstrLanguage:
    '     Language for attribute values.
    '
    ' Returns:
    '     Number of the specified attribute.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(769)>
    Function getAttributeCountByType(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrType As String, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrLanguage As String) As Integer
    ' Summary:
    '     The getItemInfoByType method retrieves information about a specific metadata
    '     attribute on a media item based on a specified type and the attribute's index.
    '
    ' Parameters:
    '   bstrType:
    '     Type of attribute.
    '
    '   bstrLanguage:
    '     Language for attribute values.
    '
    '   lIndex:
    '     Index of attribute.
    '
    ' Returns:
    '     Specified value of attribute.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(770)>
    Function getItemInfoByType(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrType As String, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrLanguage As String, <System.Runtime.InteropServices.InAttribute()> ByVal lIndex As Integer) As Object
End Interface
' Summary:
'     The IWMPMediaCollection interface is used to add, remove, list, and obtain sets
'     of media clips that the user can then create a playlist from.
<System.Runtime.InteropServices.ComImportAttribute()>
<System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual Or System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)>
<System.Runtime.InteropServices.Guid("8363BC22-B4B4-4B19-989D-1CD765749DD1")>
Public Interface IWMPMediaCollection
    ' Summary:
    '     The add method obtains then adds the media object specified by the URL to the
    '     media library.
    '
    ' Parameters:
    '   bstrURL:
    '     URL of the object to add.
    '
    ' Returns:
    '     Media object describing the referenced object.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(452)>
    Function add(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrURL As String) As IWMPMedia
    ' Summary:
    '     The getAll method gets a current list of all of the media files in the user's
    '     media library.
    '
    ' Returns:
    '     Playlist containing all referenced objects.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(453)>
    Function getAll() As IWMPPlaylist
    ' Summary:
    '     The getByName method is used to get a list of media files in the user's media
    '     library whose name contains the provided value.
    '
    ' Parameters:
    '   bstrName:
    '     Name of the object.
    '
    ' Returns:
    '     Playlist containing the referenced objects.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(454)>
    Function getByName(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrName As String) As IWMPPlaylist
    ' Summary:
    '     The getByGenre method is used to obtain a playlist containing all of the media
    '     files in the user's media library with the specified genre.
    '
    ' Parameters:
    '   bstrGenre:
    '     Genre of the object.
    '
    ' Returns:
    '     Playlist containing referenced objects.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(455)>
    Function getByGenre(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrGenre As String) As IWMPPlaylist
    ' Summary:
    '     The getByAuthor method obtains a playlist containing all of the media files in
    '     the user's media library attributed to a certain author.
    '
    ' Parameters:
    '   bstrAuthor:
    '     Name of the author.
    '
    ' Returns:
    '     Playlist containing referenced objects.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(456)>
    Function getByAuthor(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrAuthor As String) As IWMPPlaylist
    ' Summary:
    '     The getByAlbum method obtains a playlist of media files matching the specified
    '     album.
    '
    ' Parameters:
    '   bstrAlbum:
    '     Name of album.
    '
    ' Returns:
    '     Playlist containing referenced objects.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(457)>
    Function getByAlbum(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrAlbum As String) As IWMPPlaylist
    ' Summary:
    '     The getByAttribute method obtains lists filtered on another declared attribute
    '     or unique ID.
    '
    ' Parameters:
    '   bstrAttribute:
    '     Name of attribute.
    '
    '   bstrValue:
    '     Value of attribute.
    '
    ' Returns:
    '     Playlist containing referenced objects.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(458)>
    Function getByAttribute(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrAttribute As String, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrValue As String) As IWMPPlaylist
    ' Summary:
    '     The remove method removes a media object from the media library. It can also
    '     delete the file by setting the varfDeleteFile parameter to true.
    '
    ' Parameters:
    '   pItem:
    '     Location of the IWMPMedia interface.
    '
    '   varfDeleteFile:
    '     Flag indicating whether file should be physically deleted from disk.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(459)>
    Sub remove(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal pItem As IWMPMedia, <System.Runtime.InteropServices.InAttribute()> ByVal varfDeleteFile As Boolean)
    ' Summary:
    '     The getAttributeStringCollection method returns a WMPStringCollection containing
    '     the set of values available for a given attribute.
    '
    ' Parameters:
    '   bstrAttribute:
    '     Name of Attribute.
    '
    '   bstrMediaType:
    '     Type of media.
    '
    ' Returns:
    '     WMPStringCollection containing the set of values.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(461)>
    Function getAttributeStringCollection(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrAttribute As String, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrMediaType As String) As IWMPStringCollection
    ' Summary:
    '     The getMediaAtom method returns a unique atom for use in building lists of attributes.
    '
    ' Parameters:
    '   bstrItemName:
    '     Name of the parameter.
    '
    ' Returns:
    '     Specified atom.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(470)>
    Function getMediaAtom(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrItemName As String) As Integer
    ' Summary:
    '     The setDeleted method is used to mark the media item as deleted or not deleted.
    '
    ' Parameters:
    '   pItem:
    '     Location of the IWMPMedia interface.
    '
    '   varfIsDeleted:
    '     Flag indicating the deleted state.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(471)>
    Sub setDeleted(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal pItem As IWMPMedia, <System.Runtime.InteropServices.InAttribute()> ByVal varfIsDeleted As Boolean)
    ' Summary:
    '     The isDeleted method determines whether the media item is marked as deleted or
    '     not deleted.
    '
    ' Parameters:
    '   pItem:
    '     Location of the IWMPMedia interface.
    '
    ' Returns:
    '     true if item is marked as deleted.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(472)>
    Function isDeleted(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal pItem As IWMPMedia) As Boolean
End Interface
' Summary:
'     The IWMPMenuCtrl interface is used to build and show a plug-in pop-up menu.
<System.Runtime.InteropServices.ComImportAttribute()>
<System.Runtime.InteropServices.Guid("158A7ADC-33DA-4039-A553-BDDBBE389F5C")>
<System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual Or System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)>
Public Interface IWMPMenuCtrl
    ' Summary:
    '     The deleteAllItems method removes the add-on program's contribution of menu items
    '     from the plug-in menu.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(6301)>
    Sub deleteAllItems()
    ' Summary:
    '     The appendItem method adds a new item to the add-on program's personal contribution
    '     to the plug-in menu.
    '
    ' Parameters:
    '   nID:
    '     Identifier of the menu item.
    '
    '   bstrItem:
    '     Label of the menu item.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(6302)>
    Sub appendItem(<System.Runtime.InteropServices.InAttribute()> ByVal nID As Integer, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrItem As String)
    ' Summary:
    '     The appendSeparator method adds a separator to the add-on program's personal
    '     contribution of menu items to the plug-in menu.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(6303)>
    Sub appendSeparator()
    ' Summary:
    '     The enableItem method is used to change the enabled state of a menu item in the
    '     add-on program's personal contribution of menu items to the plug-in menu. The
    '     menu item is referenced, by the nID parameter, using the value specified at insertion.
    '
    ' Parameters:
    '   nID:
    '     Identifier of the menu item.
    '
    '   newVal:
    '     New enabled state.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(6304)>
    Sub enableItem(<System.Runtime.InteropServices.InAttribute()> ByVal nID As Integer, <System.Runtime.InteropServices.InAttribute()> ByVal newVal As Boolean)
    ' Summary:
    '     The checkItem method is used to change the checked state of a menu item in the
    '     add-on program's personal contribution to the plug-in menu. The menu item is referenced,
    '     by the nID parameter, using the value specified at insertion.
    '
    ' Parameters:
    '   nID:
    '     Identifier of the menu item.
    '
    '   newVal:
    '     New checked state.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(6305)>
    Sub checkItem(<System.Runtime.InteropServices.InAttribute()> ByVal nID As Integer, <System.Runtime.InteropServices.InAttribute()> ByVal newVal As Boolean)
    ' Summary:
    '     The checkRadioItem method is used to change the checked state of a set of radio
    '     items. The menu item is referenced, by the nID parameter, using the value specified
    '     at insertion.
    '
    ' Parameters:
    '   nID:
    '     Identifier of the menu item.
    '
    '   newVal:
    '     New checked state.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(6306)>
    Sub checkRadioItem(<System.Runtime.InteropServices.InAttribute()> ByVal nID As Integer, <System.Runtime.InteropServices.InAttribute()> ByVal newVal As Boolean)
    ' Summary:
    '     The showFlags property is used to modify or retrieve the flags that affect the
    '     appearance of the pop-up menu.
    '
    ' Remarks:
    '     You should only set this property before calling the show or showEx methods.
    <System.Runtime.InteropServices.DispIdAttribute(6307)>
    Property showFlags() As Integer
    ' Summary:
    '     The show method forces the appearance of the pop-up menu.
    '
    ' Returns:
    '     The identifier of the selected item on the pop-up menu, as defined when inserted.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(6308)>
    Function show() As Integer
    ' Summary:
    '     The showEx method forces the appearance of the pop-up menu.
    <System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)>
    <System.Runtime.InteropServices.DispIdAttribute(6309)>
    Sub showEx(<System.Runtime.InteropServices.InAttribute()> ByVal nID As Integer)
End Interface
' Summary:
'     The IWMPMetadataPicture interface provides access to the embedded artwork or pictures
'     in a media file and includes such information as the type of media and an optional
'     URL to a source of information about the work.
<System.Runtime.InteropServices.ComImportAttribute()>
<System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual Or System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)>
<System.Runtime.InteropServices.Guid("5C29BBE0-F87D-4C45-AA28-A70F0230FFA9")>
Public Interface IWMPMetadataPicture
    ' Summary:
    '     The mimeType property identifies the media type that is appropriate for the contained
    '     data. This specifies the exact type of image or other file contained in the picture.
    '
    ' Returns:
    '     Type of media.
    <System.Runtime.InteropServices.DispIdAttribute(1051)>
    ReadOnly Property mimeType() As String
    ' Summary:
    '     The pictureType property allows the author to specify the type of picture embedded
    '     in the file.
    '
    ' Returns:
    '     Artwork type.
    <System.Runtime.InteropServices.DispIdAttribute(1052)>
    ReadOnly Property pictureType() As String
    ' Summary:
    '     The Description property retrieves a description of the picture. It holds the
    '     interface slot between pictureType and URL.
    '
    ' Returns:
    '     Description of the picture.
    <System.Runtime.InteropServices.DispIdAttribute(1053)>
    ReadOnly Property Description() As String
    ' Summary:
    '     The URL property allows the creator of the work to specify a location at which
    '     users can seek more information about the work. This is not necessarily a link
    '     to the source of the image.
    '
    ' Returns:
    '     URL of artwork.
    <System.Runtime.InteropServices.DispIdAttribute(1054)>
    ReadOnly Property URL() As String

End Interface
' Summary:
'     The IWMPMetadataText interface provides access to the textual metadata of a credit.
<System.Runtime.InteropServices.ComImportAttribute()>
<System.Runtime.InteropServices.Guid("769A72DB-13D2-45E2-9C48-53CA9D5B7450")>
<System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual Or System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)>
Public Interface IWMPMetadataText
    ' Summary:
    '     The Description property retrieves additional comments about the written metadata
    '     item.
    '
    ' Returns:
    '     Description of item.
    <System.Runtime.InteropServices.DispIdAttribute(1056)>
    ReadOnly Property Description() As String
    ' Summary:
    '     The text property provides access to the actual credit text.
    '
    ' Returns:
    '     Credit in question.
    <System.Runtime.InteropServices.DispIdAttribute(1055)>
    ReadOnly Property text() As String
End Interface
End Namespace
